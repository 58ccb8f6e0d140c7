Namespace NoteBook
''' <summary>
''' Asks for the password of the .PPTF file that FrmMain has just read into FileData. OK closes the
''' dialog only when the password matches the file's key; a wrong one is refused with a message and
''' the dialog stays open for another try or Cancel. A file that is not a notebook file leaves
''' FileData Nothing: OK then closes the dialog, and FrmMain's OpenDocument reports the error.
''' </summary>
Public Class FrmEntPass
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        If FrmMain.FileData Is Nothing OrElse FrmMain.FileData.PasswordMatched(txtPassword.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("The password is wrong. The file cannot be opened with it.", MsgBoxStyle.Critical, "Wrong Password")
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub

    ' The form is reused for every file, so the last password is not left in the box.
    Private Sub FrmEntPass_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        txtPassword.Text = String.Empty
    End Sub
End Class
End Namespace
