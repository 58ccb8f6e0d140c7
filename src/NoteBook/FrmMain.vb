' Implements the main editor window: Text1 holds one document, StrPath holds its file, and
' BlnChanged records whether it has unsaved edits. Opening and saving pick between plain text and
' password-protected handling by the file name's last four letters, and protected files go through
' FileData and CodeModule. Edits set BlnChanged, and successful loads and saves clear it. Closing,
' New and Open check it to offer a save first. Autosave through Timer1 needs a saved path, and the
' Edit menu items follow the selection and the clipboard.
Imports System.IO
Namespace NoteBook
Public Class FrmMain
    Dim StrPath As String
    Public BlnChanged As Boolean
    Dim intmsg As Int32
    ''' <summary>
    ''' Created by StartNew when the form loads, so protected saves always have an object to fill
    ''' and encrypt.
    ''' </summary>
    Public FileData As DataObject
    ''' <summary>
    ''' Used by both the Exit menu and FormClosing; every path ends the process with End, after an
    ''' optional save if there are edits.
    ''' </summary>
    Private Sub Unload()
        If (BlnChanged = True) Then
            SavePrompt(True)
        Else
            End
        End If
    End Sub
    Private Sub OpenDocument()
        Try
            OpenFileDlg.Title = "Open"
            OpenFileDlg.Filter = "Password Protected Text Files(*.PPTF)|*.PPTF|Simple Text Files(*.txt)|*.txt"
            OpenFileDlg.FileName = String.Empty
            Dim DRes As DialogResult
            DRes = OpenFileDlg.ShowDialog()
            If (DRes = Windows.Forms.DialogResult.OK) Then
                ' Clearing the box raises TextChanged, which sets BlnChanged; the successful
                ' branches below reset it afterwards.
                Text1.Text = Nothing
                ' The box no longer holds the previous document, so its path and title go with it.
                StrPath = String.Empty
                Me.Text = "Document Untitled - Notebook"
                ' Mid(name, Len-3, 4) takes the last four characters, so "C:\a.pptf" gives "pptf",
                ' and UCase makes the match case-insensitive.
                If (UCase(Mid(OpenFileDlg.FileName, Len(OpenFileDlg.FileName) - 3, 4)) = "PPTF") Then
                    ' The file is read before the password dialog, and decryption runs only on OK.
                    ' On cancel the box stays cleared and untitled.
                    FileData = CodeModule.OpenEncryptedFile(OpenFileDlg.FileName)
                    Dim DResult As DialogResult
                    DResult = FrmEntPass.ShowDialog()
                    If (DResult = Windows.Forms.DialogResult.OK) Then
                        FileData.DecryptData()
                        ' Assigning the text raises TextChanged, which is why BlnChanged is
                        ' cleared only after this line.
                        Text1.Text = FileData.Data
                        BlnChanged = False
                        StrPath = OpenFileDlg.FileName
                        Me.Text = OpenFileDlg.FileName + " - Notebook"
                    End If
                Else
                    Dim SReader As StreamReader
                    SReader = New StreamReader(OpenFileDlg.FileName)
                    Text1.Text = SReader.ReadToEnd()
                    SReader.Close()
                    SReader.Dispose()
                    BlnChanged = False
                    StrPath = OpenFileDlg.FileName
                    Me.Text = OpenFileDlg.FileName + " - Notebook"
                End If

            End If
        Catch ex As Exception
            ' Any failure while reading or decrypting is logged and reported; the box is left
            ' editable and marked unchanged.
            CodeModule.LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", MsgBoxStyle.Critical, "Error")
            Text1.ReadOnly = False
            BlnChanged = False
        End Try
    End Sub
    ''' <summary>
    ''' An empty StrP means no known file (Save As, or a document never saved), so the Save dialog
    ''' asks for one first.
    ''' </summary>
    Public Sub SaveDocument(ByVal StrP As String)
        Try
            Dim FNumber As Integer
            Dim StrFile As String
            ' FreeFile is taken before the branch but is only used for plain-text output.
            FNumber = FreeFile()
            StrFile = StrP
            If (StrFile = "") Then
                SaveFileDlg.Title = "Save"
                SaveFileDlg.OverwritePrompt = True
                SaveFileDlg.Filter = "Password Protected Text Files(*.PPTF)|*.PPTF|Simple Text Files(*.txt)|*.txt"
                Dim DRes As DialogResult
                DRes = SaveFileDlg.ShowDialog()
                ' On cancel StrFile stays empty, so nothing is written and BlnChanged keeps its
                ' value.
                If (DRes = Windows.Forms.DialogResult.OK) Then
                    StrFile = SaveFileDlg.FileName
                    StrPath = StrFile
                    Me.Text = SaveFileDlg.FileName + " - Notebook"
                End If
            End If
            If (StrFile <> "") Then
                If (UCase(Mid(StrFile, Len(StrFile) - 3, 4)) = "PPTF") Then
                    ' The current text is copied into FileData, marked protected and encrypted in
                    ' place before CodeModule writes it.
                    FileData.Data = Text1.Text
                    FileData.IsProtected = True
                    FileData.EncryptData()
                    CodeModule.SaveEncryptedFile(StrFile, FileData)
                Else
                    ' Output mode replaces any existing content of the file.
                    FileOpen(FNumber, StrFile, OpenMode.Output)
                    Print(FNumber, Text1.Text)
                    FileClose(FNumber)
                End If
                BlnChanged = False
            End If
        Catch ex As Exception
            CodeModule.LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", MsgBoxStyle.Critical, "Error")
            ' Keeps the document marked as changed so a later close or New still offers to save
            ' it.
            BlnChanged = True
        End Try
    End Sub
    Public Sub StartNew()
        StrPath = String.Empty
        ' Emptying the box raises TextChanged, so BlnChanged is cleared after it, not before.
        Text1.Text = String.Empty
        BlnChanged = False
        ' A fresh DataObject replaces any one loaded from a protected file.
        FileData = New DataObject
        FileData.Init("12345", Text1.Text, False)
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Yes saves to StrPath, or through the Save dialog when no path is known; No discards the
    ''' edits.
    ''' </summary>
    Public Sub SavePrompt(ByVal ToBeEnded As Boolean)
        Dim DRes As DialogResult
        DRes = MsgBox(Me.Text + " has been changed. Would you like to save the changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save")
        If (DRes = Windows.Forms.DialogResult.Yes) Then
            SaveDocument(StrPath)
        End If
        ' End stops the process at once whatever the save did, even if the Save dialog was
        ' cancelled.
        If (ToBeEnded = True) Then
            End
        End If
    End Sub

    Private Sub ExitProgram_Click(sender As Object, e As EventArgs) Handles ExitProgram.Click
        Unload()
    End Sub

    ''' <summary>
    ''' Text2 is a hidden box holding a tick count that starts at "0". Ticks 1 to 4 save to StrPath;
    ''' the fifth resets the count to 0 and only marks the document changed, so the cycle repeats.
    ''' A tick with no path (after New) does nothing, as autosave needs a known path.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Text2 "4" gives M = 5, so the count returns to "0" instead of saving.
        Dim M As Integer = Int32.Parse(Text2.Text)
        M = M + 1
        If (M = 5) Then
            Text2.Text = "0"
            BlnChanged = True
        ElseIf (StrPath <> "") Then
            Text2.Text = M.ToString
            ' A successful save clears BlnChanged, so only the fifth tick leaves the document
            ' marked as changed.
            SaveDocument(StrPath)
        End If
    End Sub

    Private Sub NewFile_Click(sender As Object, e As EventArgs) Handles NewFile.Click
        ' Defaulting to No lets an unchanged document skip the prompt; DefaultButton2 makes No the
        ' default answer below.
        intmsg = MsgBoxResult.No
        If (BlnChanged = True) Then
            intmsg = MsgBox("The document is not saved. Would you like to save it now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Save Document")
        End If
        If (intmsg = MsgBoxResult.Yes) Then
            ' StartNew runs even if this save was cancelled or failed, so the old text is dropped
            ' in both cases.
            SaveDocument(StrPath)
            StartNew()
        Else
            StartNew()
            BlnChanged = False
        End If
        ' Set here because StartNew clears the path but not the window title.
        Me.Text = "Document Untitled - Notebook"
    End Sub

    Private Sub Open_Click(sender As Object, e As EventArgs) Handles Open.Click
        If (BlnChanged = True) Then
            ' False keeps the process running, and the Open dialog follows whatever the user
            ' answers.
            SavePrompt(False)
        End If
        OpenDocument()
    End Sub

    Private Sub Save_Click(sender As Object, e As EventArgs) Handles Save.Click
        SaveDocument(StrPath)
    End Sub

    Private Sub SaveAs_Click(sender As Object, e As EventArgs) Handles SaveAs.Click
        SaveDocument("")
    End Sub

    Private Sub Automatic_Click(sender As Object, e As EventArgs) Handles Automatic.Click
        ' The menu item's check state is toggled by hand on each click.
        Automatic.Checked = Not Automatic.Checked
        If (Automatic.Checked = True) Then
            ' Autosave saves only to StrPath, so it is refused until the document has a file.
            If (String.IsNullOrEmpty(StrPath)) Then
                intmsg = MsgBox("Please first save the file manually. Notebook will then save the file automatically after a few seconds regularly to the specified location.", MsgBoxStyle.Information, "Request Rejected")
                Automatic.Checked = False
            Else
                Timer1.Enabled = True
            End If

        End If
        ' Covers both a user switching it off and the refusal above; either stops the timer.
        If (Automatic.Checked = False) Then
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub Text1_TextChanged(sender As Object, e As EventArgs) Handles Text1.TextChanged
        ' Find and Select All have nothing to act on in an empty box.
        If (String.IsNullOrEmpty(Text1.Text)) Then
            Find.Enabled = False
            SelAll.Enabled = False
        Else
            Find.Enabled = True
            SelAll.Enabled = True
        End If
        ' Fires for changes made in code as well as by typing, so loads and New must reset the
        ' flag afterwards.
        BlnChanged = True
    End Sub

    Private Sub Text1_Enter(sender As Object, e As EventArgs) Handles Text1.Enter
        Timedate.Enabled = True
        Textalignment.Enabled = True
    End Sub

    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Enabled = False
        StartNew()
    End Sub

    Private Sub FrmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Unload()
    End Sub

    ''' <summary>
    ''' Runs on every activation, since the clipboard may have changed while another window was
    ''' active.
    ''' </summary>
    Private Sub FrmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' Enable the cut and Copy controls on the Edit menu if a range of text is selected otherwise disable.
        If Text1.SelectedText = "" Then
            Cut.Enabled = False
            Copy.Enabled = False

        Else
            Cut.Enabled = True
            Copy.Enabled = True
        End If

        ' Enable Paste if the clipboard contains text otherwise disable
        If Clipboard.ContainsText Then
            Paste.Enabled = True
        Else
            Paste.Enabled = False
        End If
    End Sub

    Private Sub Text1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text1.KeyPress
        ' Marks the document changed on any character key, before TextChanged fires.
        BlnChanged = True
    End Sub

    Private Sub Text1_MouseUp(sender As Object, e As MouseEventArgs) Handles Text1.MouseUp
        ' Enable the cut and Copy controls on the Edit menu if a range of text is selected otherwise disable.
        If Text1.SelectedText = "" Then
            Cut.Enabled = False
            Copy.Enabled = False

        Else
            Cut.Enabled = True
            Copy.Enabled = True
        End If

        ' Enable Paste if the clipboard contains text otherwise disable
        If Clipboard.ContainsText Then
            Paste.Enabled = True
        Else
            Paste.Enabled = False
        End If
    End Sub

    Private Sub Cut_Click(sender As Object, e As EventArgs) Handles Cut.Click
        Clipboard.SetText(Text1.SelectedText)
        ' The selection is now empty, so Cut and Copy are disabled until text is selected again.
        Text1.SelectedText = ""
        Cut.Enabled = False
        Copy.Enabled = False
    End Sub

    Private Sub Copy_Click(sender As Object, e As EventArgs) Handles Copy.Click
        ' Focus returns to the box so the selection stays visible after using the menu.
        Clipboard.SetText(Text1.SelectedText)
        Text1.Focus()
    End Sub

    Private Sub Paste_Click(sender As Object, e As EventArgs) Handles Paste.Click
        If Clipboard.ContainsText Then
            Text1.SelectedText = Clipboard.GetText
        End If
        Text1.Focus()
    End Sub

    Private Sub Find_Click(sender As Object, e As EventArgs) Handles Find.Click
        FrmFindReplace.Show()
    End Sub

    Private Sub SelAll_Click(sender As Object, e As EventArgs) Handles SelAll.Click
        Text1.SelectionStart = 0
        ' Select All is enabled only for non-empty text, so the selection made here is never empty
        ' and Cut and Copy can be enabled.
        Text1.SelectionLength = Len(Text1.Text)
        Text1.Focus()
        Cut.Enabled = True
        Copy.Enabled = True
    End Sub

    Private Sub Textcolor_Click(sender As Object, e As EventArgs) Handles Textcolor.Click
        Dim DRes As DialogResult
        Try
            ' FullOpen opens the dialog with its custom-colour section already expanded.
            ColorDlg.FullOpen = True
            DRes = ColorDlg.ShowDialog()
            If (DRes = Windows.Forms.DialogResult.OK) Then
                Text1.ForeColor = ColorDlg.Color
            End If
        Catch ex As Exception
            ' Errors are only logged; no message is shown.
            CodeModule.LogError(ex)
        End Try
    End Sub

    Private Sub Bgcolor_Click(sender As Object, e As EventArgs) Handles Bgcolor.Click
        Dim DRes As DialogResult
        Try
            ColorDlg.FullOpen = True
            DRes = ColorDlg.ShowDialog()
            If (DRes = Windows.Forms.DialogResult.OK) Then
                Text1.BackColor = ColorDlg.Color
            End If
        Catch ex As Exception
            CodeModule.LogError(ex)
        End Try
    End Sub

    Private Sub Timedate_Click(sender As Object, e As EventArgs) Handles Timedate.Click
        ' Now() is converted to text in the current culture's format and replaces the selection,
        ' or is inserted at the caret.
        Text1.SelectedText = Now()
    End Sub

    Private Sub Format_Click(sender As Object, e As EventArgs) Handles Format.Click
        Dim DRes As DialogResult
        ' ShowEffects makes the dialog offer a colour, which is applied as the text colour
        ' together with the font.
        FontDlg.ShowEffects = True
        FontDlg.FontMustExist = True
        DRes = FontDlg.ShowDialog
        If DRes = Windows.Forms.DialogResult.OK Then
            Text1.Font = FontDlg.Font
            Text1.ForeColor = FontDlg.Color
        End If
    End Sub

    Private Sub ChanPass_Click(sender As Object, e As EventArgs) Handles ChanPass.Click
        ' Opened as a modal dialog, so the editor waits until it closes.
        FrmChanPass.ShowDialog()
    End Sub

    Private Sub LeftMenu_Click(sender As Object, e As EventArgs) Handles LeftMenu.Click
        ' TextAlign applies to the whole box, not only to the selected text.
        Text1.TextAlign = HorizontalAlignment.Left
    End Sub

    Private Sub RightMenu_Click(sender As Object, e As EventArgs) Handles RightMenu.Click
        Text1.TextAlign = HorizontalAlignment.Right
    End Sub

    Private Sub CenterMenu_Click(sender As Object, e As EventArgs) Handles CenterMenu.Click
        Text1.TextAlign = HorizontalAlignment.Center
    End Sub
End Class
End Namespace
