Namespace NoteBook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFindReplace
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.txtReplace = New System.Windows.Forms.TextBox()
        Me.btFind = New System.Windows.Forms.Button()
        Me.btFindAgain = New System.Windows.Forms.Button()
        Me.btReplace = New System.Windows.Forms.Button()
        Me.btReplaceAgain = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(58, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Find Word:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(58, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Replace With:"
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(155, 14)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(217, 20)
        Me.txtFind.TabIndex = 0
        '
        'txtReplace
        '
        Me.txtReplace.Location = New System.Drawing.Point(155, 43)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.Size = New System.Drawing.Size(217, 20)
        Me.txtReplace.TabIndex = 1
        '
        'btFind
        '
        Me.btFind.Location = New System.Drawing.Point(7, 89)
        Me.btFind.Name = "btFind"
        Me.btFind.Size = New System.Drawing.Size(75, 23)
        Me.btFind.TabIndex = 2
        Me.btFind.Text = "&Find"
        Me.btFind.UseVisualStyleBackColor = True
        '
        'btFindAgain
        '
        Me.btFindAgain.Location = New System.Drawing.Point(88, 89)
        Me.btFindAgain.Name = "btFindAgain"
        Me.btFindAgain.Size = New System.Drawing.Size(75, 23)
        Me.btFindAgain.TabIndex = 3
        Me.btFindAgain.Text = "Find &Again"
        Me.btFindAgain.UseVisualStyleBackColor = True
        '
        'btReplace
        '
        Me.btReplace.Location = New System.Drawing.Point(169, 89)
        Me.btReplace.Name = "btReplace"
        Me.btReplace.Size = New System.Drawing.Size(75, 23)
        Me.btReplace.TabIndex = 4
        Me.btReplace.Text = "&Replace"
        Me.btReplace.UseVisualStyleBackColor = True
        '
        'btReplaceAgain
        '
        Me.btReplaceAgain.Location = New System.Drawing.Point(250, 89)
        Me.btReplaceAgain.Name = "btReplaceAgain"
        Me.btReplaceAgain.Size = New System.Drawing.Size(92, 23)
        Me.btReplaceAgain.TabIndex = 5
        Me.btReplaceAgain.Text = "Replace A&gain"
        Me.btReplaceAgain.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Location = New System.Drawing.Point(348, 89)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 23)
        Me.btClose.TabIndex = 6
        Me.btClose.Text = "&Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'FrmFindReplace
        '
        Me.AcceptButton = Me.btFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(431, 126)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btReplaceAgain)
        Me.Controls.Add(Me.btReplace)
        Me.Controls.Add(Me.btFindAgain)
        Me.Controls.Add(Me.btFind)
        Me.Controls.Add(Me.txtReplace)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmFindReplace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find & Replace"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents txtReplace As System.Windows.Forms.TextBox
    Friend WithEvents btFind As System.Windows.Forms.Button
    Friend WithEvents btFindAgain As System.Windows.Forms.Button
    Friend WithEvents btReplace As System.Windows.Forms.Button
    Friend WithEvents btReplaceAgain As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
End Class
End Namespace
