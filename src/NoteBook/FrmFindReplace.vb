Imports System.Runtime.InteropServices

Namespace NoteBook
Public Class FrmFindReplace
    ''' <summary>
    ''' position carries the 1-based index of the last match from Find and Find Again to the next
    ''' Find Again or Replace Again click; 0 means search from the start.
    ''' </summary>
    Dim position As Integer
    Dim textstart As Integer
    Const HWND_TOPMOST As Integer = -1
    Const SWP_SHOWWINDOW As Integer = &H40
    <DllImport("user32.dll", EntryPoint:="SetWindowPos", SetLastError:=True)>
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    End Function
    Private Sub btFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFind.Click
        Try
            position = 0
            ' InStr is 1-based, ignores case with CompareMethod.Text, and returns 0 when there is
            ' no match.
            textstart = InStr(position + 1, FrmMain.Text1.Text, txtFind.Text, CompareMethod.Text)

            If textstart > 0 Then
                btFindAgain.Enabled = True
                btReplace.Enabled = True
                btReplaceAgain.Enabled = True

                ' SelectionStart is 0-based, so an InStr result of 5 selects from index 4.
                FrmMain.Text1.SelectionStart = textstart - 1
                position = textstart

                FrmMain.Text1.SelectionLength = Len(txtFind.Text)
                FrmMain.Text1.Focus()
            Else
                ' The dialog is topmost, so it is hidden while the message box shows, then shown
                ' again.
                Me.Hide()
                MsgBox("The specified Word does not exist in the document", vbCritical, "Word not found.")
                Me.Show()
            End If

            btFindAgain.Enabled = True
            btReplace.Enabled = True
            btReplaceAgain.Enabled = True

        Catch ex As Exception
            LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", vbCritical, "Error")
        End Try
    End Sub

    Private Sub btFindAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindAgain.Click
        Try
            ' Resumes past the last match: a match at 10 makes the next search start at 11.
            position = InStr(position + 1, FrmMain.Text1.Text, txtFind.Text, CompareMethod.Text)
            If position > 0 Then
                btFindAgain.Enabled = True
                btReplace.Enabled = True
                btReplaceAgain.Enabled = True

                FrmMain.Text1.SelectionStart = position - 1
                FrmMain.Text1.SelectionLength = Len(txtFind.Text)
                FrmMain.Text1.Focus()
            Else
                Me.Hide()
                MsgBox("The specified Word does not exist in the document", vbCritical, "Word not found.")
                Me.Show()
            End If


        Catch ex As Exception
            LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", vbCritical, "Error")
        End Try

    End Sub

    Private Sub btReplaceAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReplaceAgain.Click
        Try
            position = InStr(position + 1, FrmMain.Text1.Text, txtFind.Text, CompareMethod.Text)
            ' An empty search word matches everywhere without moving on, so it replaces nothing.
            While position > 0 AndAlso txtFind.Text <> ""
                FrmMain.Text1.SelectionStart = position - 1
                FrmMain.Text1.SelectionLength = Len(txtFind.Text)
                FrmMain.Text1.SelectedText = txtReplace.Text
                ' Resumes right after the inserted text, so a replacement that contains the search
                ' word is not matched again. A match at 5 with a 3-character replacement resumes
                ' at 8. Like the first search, this one ignores case.
                position = InStr(position + Len(txtReplace.Text), FrmMain.Text1.Text, txtFind.Text, CompareMethod.Text)
            End While
            Me.Hide()
            MsgBox("Replacing done successfully.", vbInformation, "Strings Replaced.")
            Me.Show()
        Catch ex As Exception
            LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", vbCritical, "Error")
        End Try
    End Sub

    Private Sub btReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReplace.Click
        Try
            ' Always replaces the first match in the document and resets position.
            position = 0
            textstart = InStr(position + 1, FrmMain.Text1.Text, txtFind.Text, CompareMethod.Text)
            If textstart > 0 Then
                btFindAgain.Enabled = True
                btReplace.Enabled = True
                btReplaceAgain.Enabled = True

                FrmMain.Text1.SelectionStart = textstart - 1

                FrmMain.Text1.SelectionLength = Len(txtFind.Text)
                FrmMain.Text1.Focus()
                FrmMain.Text1.SelectedText = txtReplace.Text
            Else
                Me.Hide()
                MsgBox("The specified Word does not exist in the document", vbExclamation, "Word not found.")
                Me.Show()
            End If
        Catch ex As Exception
            LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", vbCritical, "Error")
        End Try
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub FrmFindReplace_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' HWND_TOPMOST keeps this dialog above the editor. X and Y are the editor's centre,
            ' e.g. Left 100 and Width 800 give X 500. The window is sized to 447 by 160 pixels.
            SetWindowPos(Me.Handle, New IntPtr(HWND_TOPMOST), (FrmMain.Left + FrmMain.Width / 2), (FrmMain.Top + FrmMain.Height / 2), 447, 160, SWP_SHOWWINDOW)
        Catch ex As Exception
            LogError(ex)
            MsgBox("An interior error has occurred. Sorry for the inconvenience.", vbCritical, "Error")
        End Try
    End Sub
End Class
End Namespace
