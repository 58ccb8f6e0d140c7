Imports System.Data.SQLite
Imports System.Diagnostics
Imports System.Reflection
Imports NoteBook
Imports Xunit

''' <summary>
''' Drives FrmMain and its dialogs as the program joins them: menu items are clicked, and each modal
''' window that opens is answered in turn by a timer.
''' </summary>
Public Class NotebookTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder, which Dispose deletes with everything in
    ''' it.
    ''' </summary>
    ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "app-tests-" & Guid.NewGuid().ToString("N"))
    ReadOnly Frm As FrmMain
    ''' <summary>
    ''' Answers for the modal windows the next clicks will open, taken in order, one per window.
    ''' </summary>
    ReadOnly Answers As New Queue(Of Action(Of Form))
    ''' <summary>Titles of the modal windows met, in order; an unexpected one is closed and marked "!".</summary>
    ReadOnly Seen As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread even while PerformClick is blocked inside a
    ''' ShowDialog loop, which is how a modal window gets answered.
    ''' </summary>
    WithEvents Answering As New Timer With {.Interval = 50}
    ''' <summary>
    ''' The window answered last; this keeps later ticks from answering the same window twice while
    ''' it is still shown.
    ''' </summary>
    Dim Answered As Form

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' The default My.Forms instance is used, so the menu handlers and the test work on the
        ' same FrmMain.
        Frm = My.MyProject.Forms.FrmMain
        Frm.Show()
        ' Mono's file dialogs start in the last folder used, which may be gone.
        Frm.OpenFileDlg.InitialDirectory = Dir
        Frm.SaveFileDlg.InitialDirectory = Dir
        ' The timer starts only after the file dialogs point at the test folder.
        Answering.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answering.Dispose()
        ' Setting the My.Forms defaults to Nothing disposes them, so the next test starts with
        ' fresh forms and no state left in the dialogs.
        With My.MyProject.Forms
            .FrmFindReplace = Nothing
            .FrmEntPass = Nothing
            .FrmChanPass = Nothing
            .frmViewParentTable = Nothing
            .frmViewChildeTable = Nothing
            .frmDetailView = Nothing
            .FrmMain = Nothing
        End With
        ' One test points the program at a copied database; this sets the name back for the tests
        ' that follow.
        Notebook.gv_dbName = "Notes.db"
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Picks the modal, visible form that comes last in Application.OpenForms as the window to
    ''' answer.
    ''' </summary>
    Private Sub Answering_Tick(sender As Object, e As EventArgs) Handles Answering.Tick
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then top = f
        Next
        ' Nothing is done while no modal window is shown or while the one shown has already been
        ' answered.
        If top Is Nothing OrElse top Is Answered Then Return
        Answered = top
        ' A dialog form is reused, so once it closes it may be answered again.
        AddHandler top.VisibleChanged, Sub() If Answered Is top And Not top.Visible Then Answered = Nothing
        ' With no answer queued the window is marked "!" and cancelled, so the test does not hang
        ' and its Seen check fails instead.
        If Answers.Count = 0 Then
            Seen.Add("!" & top.Text)
            top.DialogResult = DialogResult.Cancel
            Return
        End If
        Seen.Add(top.Text)
        ' The answer is dequeued at once, so the next tick cannot hand the same action to another
        ' window.
        Dim act As Action(Of Form) = Answers.Dequeue()
        ' Run after this tick, so that a window the answer opens is answered by later ticks.
        top.BeginInvoke(New MethodInvoker(Sub()
                                              Try
                                                  act(top)
                                              Catch ex As Exception
                                                  ' A failing answer is recorded under its message and
                                                  ' the window cancelled, which ends its modal loop.
                                                  Seen.Add("!" & ex.Message)
                                                  top.DialogResult = DialogResult.Cancel
                                              End Try
                                          End Sub))
    End Sub

    ''' <summary>
    ''' Queues the answers before the click that opens the first window, since that click does not
    ''' return until every window it opens has closed.
    ''' </summary>
    Sub Answer(ParamArray acts As Action(Of Form)())
        For Each act In acts
            Answers.Enqueue(act)
        Next
    End Sub

    ''' <summary>
    ''' Closes a window with the given result without touching its controls, as for a message box or
    ''' a dialog whose preset values should be kept.
    ''' </summary>
    Shared Function Reply(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>
    ''' Collects every control of type T in the tree below f, f included, depth first.
    ''' </summary>
    Shared Function Controls(Of T As Control)(f As Form) As IEnumerable(Of T)
        Dim all As New List(Of T)
        Dim walk As Action(Of Control) = Sub(c)
                                             If TypeOf c Is T Then all.Add(CType(c, T))
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(f)
        Return all
    End Function

    ''' <summary>Types a path into a file dialog's name box and presses its Open or Save button.</summary>
    Shared Function PickFile(file As String) As Action(Of Form)
        Return Sub(f)
                   ' In the file dialogs met here, the name box is taken to be the first editable
                   ' drop-down combo box.
                   Controls(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   ' Ampersands are dropped so that a mnemonic in the button caption still
                   ' matches.
                   Controls(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = "Open" Or b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>Fills the named boxes of a password dialog in order and presses its OK button.</summary>
    Shared Function Typing(ParamArray boxesAndTexts As String()) As Action(Of Form)
        Return Sub(f)
                   ' The arguments come in pairs of control name and text; f.Controls looks a name
                   ' up among the form's direct children only.
                   For i As Integer = 0 To boxesAndTexts.Length - 1 Step 2
                       f.Controls(boxesAndTexts(i)).Text = boxesAndTexts(i + 1)
                   Next
                   CType(f.Controls("btOK"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Runs a private event handler of target, with target as sender and empty event arguments.
    ''' </summary>
    Shared Function CallPrivate(target As Object, name As String) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {target, EventArgs.Empty})
    End Function

    ''' <summary>
    ''' Queues the file pick first, because the Save As click blocks in the Save dialog.
    ''' </summary>
    Sub SaveAs(file As String)
        Answer(PickFile(file))
        Frm.SaveAs.PerformClick()
    End Sub

    <Fact>
    Public Sub StartsUntitledAndNewAsksToSaveAChangedDocument()
        ' The caption reads "Document Untitled - Notebook" before anything is opened or saved.
        Assert.Equal("Document Untitled - Notebook", Frm.Text)
        Dim file As String = Path.Combine(Dir, "a.txt")
        Frm.Text1.Text = "draft"
        SaveAs(file)
        Frm.Text1.AppendText(" more")
        ' The Yes answers the save prompt; the document already has a path, so New saves to it
        ' without a second Save dialog.
        Answer(Reply(DialogResult.Yes))
        Frm.NewFile.PerformClick()
        Assert.Equal("draft more", IO.File.ReadAllText(file))
        Assert.Equal("", Frm.Text1.Text)
        Assert.Equal("Document Untitled - Notebook", Frm.Text)
        ' An unchanged document is replaced at once, and the earlier Yes does not save it again.
        Frm.NewFile.PerformClick()
        ' DoEvents gives the timer a chance to show that no further window opened.
        Application.DoEvents()
        Assert.Equal({"Save", "Save Document"}, Seen)
    End Sub

    <Fact>
    Public Sub TextFileOpensAndSavesInPlace()
        Dim file As String = Path.Combine(Dir, "b.txt")
        IO.File.WriteAllText(file, "plain text")
        Answer(PickFile(file))
        Frm.Open.PerformClick()
        Assert.Equal("plain text", Frm.Text1.Text)
        Assert.Equal(file & " - Notebook", Frm.Text)
        ' A freshly opened file counts as unchanged, although loading it set the box's text.
        Assert.False(Frm.BlnChanged)
        Frm.Text1.Text = "changed text"
        ' With a path known, Save writes in place and opens no dialog, as the one-entry Seen list
        ' confirms.
        Frm.Save.PerformClick()
        Assert.Equal("changed text", IO.File.ReadAllText(file))
        Assert.Equal({"Open"}, Seen)
    End Sub

    <Fact>
    Public Sub PptfReopensOnlyWithItsPassword()
        ' The extension is told in any case.
        Dim file As String = Path.Combine(Dir, "x.pptf")
        Frm.Text1.Text = "secret note"
        SaveAs(file)
        Frm.NewFile.PerformClick()
        ' The wrong password brings the message box, the OK closes it, and the password dialog,
        ' still open, is then cancelled.
        Answer(PickFile(file), Typing("txtPassword", "wrong"), Reply(DialogResult.OK), Reply(DialogResult.Cancel))
        Frm.Open.PerformClick()
        ' After a refused password the box is empty and the caption shows an untitled document
        ' again.
        Assert.Equal("", Frm.Text1.Text)
        Assert.Equal("Document Untitled - Notebook", Frm.Text)
        ' The emptied box counts as a change, so Open first offers to save it.
        Answer(Reply(DialogResult.No), PickFile(file), Typing("txtPassword", "12345"))
        Frm.Open.PerformClick()
        Assert.Equal("secret note", Frm.Text1.Text)
        Assert.Equal(file & " - Notebook", Frm.Text)
        ' A cancelled password empties the box and drops the open file's path, so Save asks for a new one.
        Answer(PickFile(file), Reply(DialogResult.Cancel), Reply(DialogResult.Cancel))
        Frm.Open.PerformClick()
        Frm.Save.PerformClick()
        Assert.Equal("Document Untitled - Notebook", Frm.Text)
        Dim saved As DataObject = OpenEncryptedFile(file)
        saved.DecryptData()
        Assert.Equal("secret note", saved.Data)
        ' Each "Save" here is either the Save dialog or the prompt asking to save the changed box,
        ' told apart only by the trace above.
        Assert.Equal({"Save", "Open", "Enter Password", "Wrong Password", "Enter Password", "Save", "Open", "Enter Password", "Open", "Enter Password", "Save"}, Seen)
    End Sub

    <Fact>
    Public Sub ChangePasswordKeysTheNextPptfSave()
        ' A wrong current password leaves the dialog open after its message, so a Cancel has to
        ' follow.
        Answer(Typing("txtOldPass", "nope", "txtNewPass", "other"), Reply(DialogResult.OK), Reply(DialogResult.Cancel))
        Frm.ChanPass.PerformClick()
        ' The refused change keeps the key that the password 12345 matches.
        Assert.True(Frm.FileData.PasswordMatched("12345"))
        Answer(Typing("txtOldPass", "12345", "txtNewPass", "s3cret"))
        Frm.ChanPass.PerformClick()
        Assert.True(Frm.BlnChanged)
        Dim file As String = Path.Combine(Dir, "y.PPTF")
        Frm.Text1.Text = "kept"
        SaveAs(file)
        Dim saved As DataObject = OpenEncryptedFile(file)
        ' The file written after the change no longer opens with 12345, only with the new
        ' password.
        Assert.False(saved.PasswordMatched("12345"))
        Assert.True(saved.PasswordMatched("s3cret"))
        ' OpenEncryptedFile gives Nothing for a file that does not exist.
        Assert.Null(OpenEncryptedFile(Path.Combine(Dir, "missing.PPTF")))
        Assert.Equal({"Change Password", "Wrong Password", "Change Password", "Change Password", "Save"}, Seen)
    End Sub

    <Fact>
    Public Sub PptfThatIsNoNotebookFileGivesTheErrorOnceAndTheNextOpenWorks()
        Dim file As String = Path.Combine(Dir, "x.PPTF")
        IO.File.WriteAllText(file, "not a notebook file")
        ' The OK in the password dialog closes it because FileData is Nothing, and the Reply then
        ' answers the "Error" message box.
        Answer(PickFile(file), Typing("txtPassword", "12345"), Reply(DialogResult.OK))
        Frm.Open.PerformClick()
        ' The password dialog must be closed after the error, or the next Open would meet it
        ' again.
        Assert.False(My.MyProject.Forms.FrmEntPass.Visible)
        Dim text As String = Path.Combine(Dir, "b.txt")
        IO.File.WriteAllText(text, "plain text")
        Answer(PickFile(text))
        Frm.Open.PerformClick()
        Assert.Equal("plain text", Frm.Text1.Text)
        Assert.Equal({"Open", "Enter Password", "Error", "Open"}, Seen)
    End Sub

    <Fact>
    Public Sub CancelledSaveAndSaveAsLeaveTheDocumentChanged()
        Frm.Text1.Text = "draft"
        ' The Cancel answers the Save dialog that Save opens for a document without a path.
        Answer(Reply(DialogResult.Cancel))
        Frm.Save.PerformClick()
        Assert.True(Frm.BlnChanged)
        Answer(Reply(DialogResult.Cancel))
        Frm.SaveAs.PerformClick()
        Assert.True(Frm.BlnChanged)
        ' Both clicks open the same Save dialog, and neither cancel clears the changed flag.
        Assert.Equal({"Save", "Save"}, Seen)
    End Sub

    <Fact>
    Public Sub AutosaveIsRefusedUntilSavedAndAfterNewOpensNoSaveDialog()
        ' Autosave needs a saved path, so the first click brings a "Request Rejected" message and
        ' leaves the menu unchecked and the timer stopped.
        Answer(Reply(DialogResult.OK))
        Frm.Automatic.PerformClick()
        Assert.False(Frm.Automatic.Checked)
        Assert.False(Frm.Timer1.Enabled)
        SaveAs(Path.Combine(Dir, "auto.txt"))
        Frm.Automatic.PerformClick()
        Assert.True(Frm.Timer1.Enabled)
        ' New leaves no path, so a tick saves nothing.
        Frm.NewFile.PerformClick()
        ' The tick is called directly rather than waited for; with no path, no dialog may open.
        CallPrivate(Frm, "Timer1_Tick")
        Assert.Equal({"Request Rejected", "Save"}, Seen)
    End Sub

    <Fact>
    Public Sub AutosaveTicksSaveFourTimesThenOnlyMarkTheDocumentChanged()
        Dim file As String = Path.Combine(Dir, "ticks.txt")
        SaveAs(file)
        ' The tick counter in Text2 runs 1, 2, 3, 4 while each tick saves; the fifth tick resets
        ' it to "0", saves nothing and only sets BlnChanged, so the file still holds "tick 4".
        For tick As Integer = 1 To 5
            Frm.Text1.Text = "tick " & tick
            CallPrivate(Frm, "Timer1_Tick")
            Assert.Equal(If(tick = 5, "0", CStr(tick)), Frm.Text2.Text)
            Assert.Equal(If(tick = 5, "tick 4", "tick " & tick), IO.File.ReadAllText(file))
            Assert.Equal(tick = 5, Frm.BlnChanged)
        Next
        ' The sixth tick saves again, writing the text set before the fifth.
        CallPrivate(Frm, "Timer1_Tick")
        Assert.Equal("tick 5", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveAChangedDocument()
        ' The program runs on its own, driven by xdotool: Exit ends the process.
        My.MyProject.Forms.FrmMain = Nothing
        ' Disposing the in-process main form first keeps its window out of the search for the new
        ' process's window.
        Application.DoEvents()
        ' Lists the ids of every visible window, so that windows already on screen are ignored
        ' later.
        Dim before As String() = Windows(".")
        ' The program runs as a separate process under mono from the test's own output folder.
        Dim app As Process = Process.Start(New ProcessStartInfo("mono", "App.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            Assert.True(FocusNewWindow("Document Untitled - Notebook", before))
            ' Typing one character marks the document changed, so closing must bring the save
            ' prompt.
            Xdo("type x")
            ' F9 is expected to trigger Exit in the running program.
            Xdo("key F9")
            Assert.True(FocusNewWindow("^Save$", before))
            ' One Tab moves focus within the Save prompt and space presses the focused button; the
            ' test expects that answer to let the process end.
            Xdo("key Tab sleep 0.3 key space")
            Assert.True(app.WaitForExit(15000))
        Finally
            ' A process still running after a failed step is killed so it cannot outlive the test.
            If Not app.HasExited Then app.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Runs xdotool with the given arguments and returns all it writes to standard output.
    ''' </summary>
    Shared Function Xdo(args As String) As String
        Using xdotool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return xdotool.StandardOutput.ReadToEnd()
        End Using
    End Function

    Shared Function Windows(title As String) As String()
        ' xdotool takes the name as a pattern, which is why "." matches any title and "^Save$"
        ' only that exact one; ids come one per line.
        Return Xdo("search --onlyvisible --name """ & title & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Waits up to 20 seconds for a shown window with this title that was not there before, and focuses it.</summary>
    Shared Function FocusNewWindow(title As String, before As String()) As Boolean
        Dim until As Date = Now.AddSeconds(20)
        Do
            ' The first matching window id not present in before is taken.
            Dim id As String = Windows(title).FirstOrDefault(Function(w) Not before.Contains(w))
            If id IsNot Nothing Then
                Xdo("windowfocus " & id & " sleep 0.5")
                Return True
            End If
            ' Polls every 200 ms until the 20-second deadline set above.
            Threading.Thread.Sleep(200)
        Loop While Now < until
        Return False
    End Function

    <Fact>
    Public Sub SelectAllCutCopyAndPaste()
        Frm.Text1.Text = "one two"
        ' Select All's own shortcut reaches it through the menu.
        Dim processCmdKey As MethodInfo = GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' ProcessCmdKey returns True only when some command, here the menu's Select All, handled
        ' Ctrl+A.
        Assert.True(processCmdKey.Invoke(Frm, {Message.Create(Frm.Text1.Handle, &H100, IntPtr.Zero, IntPtr.Zero), Keys.Control Or Keys.A}))
        ' All 7 characters of "one two" are selected.
        Assert.Equal(7, Frm.Text1.SelectionLength)
        Assert.True(Frm.Cut.Enabled And Frm.Copy.Enabled)
        Frm.Copy.PerformClick()
        Assert.Equal("one two", Clipboard.GetText())
        ' Selecting "one " and cutting it leaves "two" and puts "one " on the clipboard.
        Frm.Text1.Select(0, 4)
        Frm.Cut.PerformClick()
        Assert.Equal("two", Frm.Text1.Text)
        Assert.Equal("one ", Clipboard.GetText())
        ' A zero-length selection at 3 places the caret after "two", so Paste appends.
        Frm.Text1.Select(3, 0)
        Frm.Paste.PerformClick()
        Assert.Equal("twoone ", Frm.Text1.Text)
    End Sub

    Function FindReplace() As FrmFindReplace
        Return My.MyProject.Forms.FrmFindReplace
    End Function

    <Fact>
    Public Sub FindAndReplaceActOnTheText()
        Frm.Text1.Text = "heLlo"
        Frm.Find.PerformClick()
        Dim dlg As FrmFindReplace = FindReplace()
        Assert.True(dlg.Visible)
        dlg.txtFind.Text = "l"
        dlg.btFind.PerformClick()
        ' The search ignores case: "l" is first found at index 2, on the capital L.
        Assert.Equal(2, Frm.Text1.SelectionStart)
        ' Find Again steps to the adjacent match, and after the last one starts from the first again.
        dlg.btFindAgain.PerformClick()
        Assert.Equal(3, Frm.Text1.SelectionStart)
        Assert.Equal(1, Frm.Text1.SelectionLength)
        ' After the last match at 3, the next Find Again shows "Word not found.", answered here,
        ' and the one after starts again from the first match at 2.
        Answer(Reply(DialogResult.OK))
        dlg.btFindAgain.PerformClick()
        dlg.btFindAgain.PerformClick()
        Assert.Equal(2, Frm.Text1.SelectionStart)
        dlg.txtReplace.Text = "y"
        ' Replace swaps only the selected match at 2, giving "heylo".
        dlg.btReplace.PerformClick()
        Assert.Equal("heylo", Frm.Text1.Text)
        ' Replace Again resumes after what it inserted, and ignores case throughout.
        Frm.Text1.Text = "loL"
        dlg.txtReplace.Text = "ll"
        Answer(Reply(DialogResult.OK))
        dlg.btReplaceAgain.PerformClick()
        ' Each l in "loL", whatever its case, becomes "ll": 0 gives "lloL", then the search
        ' resumes at 2 and the L at 4 gives "lloll".
        Assert.Equal("lloll", Frm.Text1.Text)
        ' An empty search word replaces nothing.
        dlg.txtFind.Text = ""
        dlg.txtReplace.Text = ""
        Answer(Reply(DialogResult.OK))
        ' The empty search still brings a "Strings Replaced." message but leaves the text as it
        ' was.
        dlg.btReplaceAgain.PerformClick()
        Assert.Equal("lloll", Frm.Text1.Text)
        dlg.btClose.PerformClick()
        ' Close disposes the dialog rather than hiding it.
        Assert.True(dlg.IsDisposed)
        Assert.Equal({"Word not found.", "Strings Replaced.", "Strings Replaced."}, Seen)
    End Sub

    <Fact>
    Public Sub TimeDateInsertsTheCurrentTime()
        Frm.Timedate.PerformClick()
        ' Whatever Timedate inserts must parse as a date from the last minute.
        Assert.InRange(Date.Parse(Frm.Text1.Text), Now.AddMinutes(-1), Now)
    End Sub

    <Fact>
    Public Sub FormatAlignmentAndColoursChangeTheTextBox()
        ' The dialogs' values are set beforehand and OK keeps them, so the test knows what the
        ' program applies.
        Frm.FontDlg.Font = New Font(FontFamily.GenericMonospace, 14)
        Frm.FontDlg.Color = Color.Green
        Answer(Reply(DialogResult.OK))
        Frm.Format.PerformClick()
        Assert.Equal(14, Frm.Text1.Font.Size)
        Assert.Equal(Color.Green, Frm.Text1.ForeColor)
        Frm.ColorDlg.Color = Color.Navy
        Answer(Reply(DialogResult.OK))
        Frm.Bgcolor.PerformClick()
        Assert.Equal(Color.Navy, Frm.Text1.BackColor)
        Frm.ColorDlg.Color = Color.Yellow
        Answer(Reply(DialogResult.OK))
        Frm.Textcolor.PerformClick()
        Assert.Equal(Color.Yellow, Frm.Text1.ForeColor)
        ' Alignment comes from the menu alone, with no dialog.
        Frm.CenterMenu.PerformClick()
        Assert.Equal(HorizontalAlignment.Center, Frm.Text1.TextAlign)
    End Sub

    ''' <summary>Clicks a cell as the mouse does: press, release and click at its centre.</summary>
    Shared Sub Click(grid As DataGridView, row As Integer, column As Integer)
        ' The centre of the cell's shown rectangle is used as the mouse position.
        Dim cell As Rectangle = grid.GetCellDisplayRectangle(column, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        ' These protected methods are invoked in the order a real click raises them, so the grid
        ' moves its current row as well.
        For Each name As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {e})
        Next
    End Sub

    ''' <summary>A click handed straight to a grid's handler: the grid's current row stays, as on a right click.</summary>
    Shared Function HandlerClick(row As Integer, column As Integer) As DataGridViewCellMouseEventArgs
        ' The constructor takes the column before the row.
        Return New DataGridViewCellMouseEventArgs(column, row, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Function

    <Fact>
    Public Sub TableScreensListMonthsThenEntriesThenOneEntry()
        ' The program is pointed at a copy of the shipped Notes.db in the test folder, so the
        ' inserts never touch the original.
        Notebook.gv_dbName = Path.Combine(Dir, "Notes.db")
        IO.File.Copy("Notes.db", Notebook.gv_dbName)
        Using cn As New SQLiteConnection(String.Format("Data Source = '{0}';Version=3;", Notebook.gv_dbName))
            cn.Open()
            ' Two months go into ParentTable and three entries into ChildTable: one for May and
            ' two for June.
            For Each row As String() In New String()() {New String() {"P", "May", "2024"}, New String() {"P", "June", "2024"},
                    New String() {"C", "May", "2024", "05/02/2024", "Walk", "A walk by the river."},
                    New String() {"C", "June", "2024", "06/01/2024", "Rain", "It rained all day."},
                    New String() {"C", "June", "2024", "06/09/2024", "Books", "Read two books."}}
                Dim sql As String = If(row(0) = "P", "INSERT INTO ParentTable (pMonth, pYear) VALUES (@1, @2)",
                    "INSERT INTO ChildTable (cMonth, cYear, cDispDate, cTitle, cEntry) VALUES (@1, @2, @3, @4, @5)")
                Using cmd As New SQLiteCommand(sql, cn)
                    For i As Integer = 1 To row.Length - 1
                        cmd.Parameters.AddWithValue("@" & i, row(i))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Hiding FrmMain lets the later Back check show that it is shown again.
        Frm.Hide()
        Dim months As frmViewParentTable = My.MyProject.Forms.frmViewParentTable
        months.Show()
        ' The month grid holds the 2 months plus the 14 rows that the empty database alone shows.
        Assert.Equal(2 + 14, months.dgvParent.RowCount)
        ' A filler row is told by its own cells, not by the current row, which is still May's.
        months.dgvParent_CellMouseClick(months.dgvParent, HandlerClick(3, 0))
        Assert.Equal("No Data Here", months.tbMessage.Text)
        ' Row 1 is June; clicking it closes the month list and opens the entries for that month.
        Click(months.dgvParent, 1, 1)
        ' DoEvents lets the close finish before the form is checked.
        Application.DoEvents()
        Assert.True(months.IsDisposed)
        ' June's id is "2" because it was the second month inserted.
        Assert.Equal({"2", "June", "2024"}, {gv_parentInt, gv_parentMonth, gv_parentYear})
        Dim entries As frmViewChildeTable = My.MyProject.Forms.frmViewChildeTable
        Assert.True(entries.Visible)
        ' June's 2 entries come on top of the 17 rows the empty grid shows.
        Assert.Equal(2 + 17, entries.dgvChild.RowCount)
        ' Books is the second row, so the entries are not in insertion order.
        Assert.Equal("Books", entries.dgvChild.Rows(1).Cells(2).Value)
        entries.dgvChild_CellMouseClick(entries.dgvChild, HandlerClick(5, 0))
        Assert.Equal("No Data Here", entries.tbMessage.Text)
        ' Clicking a data row opens the detail form for that entry.
        Click(entries.dgvChild, 1, 2)
        Dim entry As frmDetailView = My.MyProject.Forms.frmDetailView
        Assert.True(entry.Visible)
        Assert.Equal({"06/09/2024", "Books", "Read two books."}, {entry.tbDate.Text, entry.tbTitle.Text, entry.rtbEntry.Text})
        entry.btnBack.PerformClick()
        Assert.True(Frm.Visible)
        Assert.False(entry.Visible)
    End Sub

    <Fact>
    Public Sub TableScreensOpenOnTheShippedEmptyDatabaseAndIgnoreHeaderAndFillerClicks()
        Dim months As frmViewParentTable = My.MyProject.Forms.frmViewParentTable
        months.Show()
        ' The shipped database has no months, so all 14 rows are filler.
        Assert.Equal(14, months.dgvParent.RowCount)
        ' Row -1 is the column header, which the grid refuses with its own message.
        months.dgvParent_CellMouseClick(months.dgvParent, HandlerClick(-1, 1))
        Assert.Equal("No Clicking Here", months.tbMessage.Text)
        ' A filler row only changes the message; the month list stays open.
        Click(months.dgvParent, 3, 0)
        Assert.Equal("No Data Here", months.tbMessage.Text)
        Assert.True(months.Visible)
        ' The month and year are set directly, as the month list would set them before opening the
        ' entries.
        gv_parentMonth = "May"
        gv_parentYear = "2024"
        Dim entries As frmViewChildeTable = My.MyProject.Forms.frmViewChildeTable
        entries.Show()
        Assert.Equal(17, entries.dgvChild.RowCount)
        ' Column -1 is the row header, refused like the column header.
        entries.dgvChild_CellMouseClick(entries.dgvChild, HandlerClick(0, -1))
        Assert.Equal("No Clicking Here", entries.tbMessage.Text)
        Click(entries.dgvChild, 5, 1)
        Assert.Equal("No Data Here", entries.tbMessage.Text)
        ' Back hides the entries form.
        entries.btnBack.PerformClick()
        Assert.False(entries.Visible)
    End Sub
End Class
