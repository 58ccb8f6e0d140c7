Namespace NoteBook
''' <summary>
''' Changes the password of the open document once the current one is given. The new key is used
''' from the next .PPTF save on, so the document is marked changed.
''' </summary>
Public Class FrmChanPass
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        If FrmMain.FileData.PasswordMatched(txtOldPass.Text) Then
            FrmMain.FileData.Key = txtNewPass.Text
            FrmMain.BlnChanged = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("The current password is wrong. The password has not been changed.", MsgBoxStyle.Critical, "Wrong Password")
            txtOldPass.SelectAll()
            txtOldPass.Focus()
        End If
    End Sub

    ' The form is reused, so no password is left in the boxes.
    Private Sub FrmChanPass_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        txtOldPass.Text = String.Empty
        txtNewPass.Text = String.Empty
    End Sub
End Class
End Namespace
