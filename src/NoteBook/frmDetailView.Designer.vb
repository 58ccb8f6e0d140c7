Namespace NoteBook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailView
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
        Me.tbDate = New System.Windows.Forms.TextBox()
        Me.tbTitle = New System.Windows.Forms.TextBox()
        Me.rtbEntry = New System.Windows.Forms.RichTextBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tbDate
        '
        Me.tbDate.BackColor = System.Drawing.Color.LightBlue
        Me.tbDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDate.Location = New System.Drawing.Point(49, 28)
        Me.tbDate.Name = "tbDate"
        Me.tbDate.ReadOnly = True
        Me.tbDate.Size = New System.Drawing.Size(130, 28)
        Me.tbDate.TabIndex = 0
        Me.tbDate.TabStop = False
        '
        'tbTitle
        '
        Me.tbTitle.BackColor = System.Drawing.Color.LightBlue
        Me.tbTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTitle.Location = New System.Drawing.Point(190, 28)
        Me.tbTitle.Name = "tbTitle"
        Me.tbTitle.ReadOnly = True
        Me.tbTitle.Size = New System.Drawing.Size(612, 28)
        Me.tbTitle.TabIndex = 1
        Me.tbTitle.TabStop = False
        '
        'rtbEntry
        '
        Me.rtbEntry.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.rtbEntry.Location = New System.Drawing.Point(49, 70)
        Me.rtbEntry.Name = "rtbEntry"
        Me.rtbEntry.ReadOnly = True
        Me.rtbEntry.Size = New System.Drawing.Size(753, 390)
        Me.rtbEntry.TabIndex = 2
        Me.rtbEntry.Text = ""
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(699, 477)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(103, 37)
        Me.btnBack.TabIndex = 3
        Me.btnBack.Text = "BACK"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'frmDetailView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(850, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.rtbEntry)
        Me.Controls.Add(Me.tbTitle)
        Me.Controls.Add(Me.tbDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmDetailView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notebook Entry Detail View"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tbDate As TextBox
    Friend WithEvents tbTitle As TextBox
    Friend WithEvents rtbEntry As RichTextBox
    Friend WithEvents btnBack As Button
End Class
End Namespace
