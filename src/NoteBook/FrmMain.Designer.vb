Namespace NoteBook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.File = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Automatic = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.Edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Find = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tools = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChanPass = New System.Windows.Forms.ToolStripMenuItem()
        Me.Format = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timedate = New System.Windows.Forms.ToolStripMenuItem()
        Me.Textalignment = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeftMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CenterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Customize = New System.Windows.Forms.ToolStripMenuItem()
        Me.Bgcolor = New System.Windows.Forms.ToolStripMenuItem()
        Me.Textcolor = New System.Windows.Forms.ToolStripMenuItem()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.FontDlg = New System.Windows.Forms.FontDialog()
        Me.ColorDlg = New System.Windows.Forms.ColorDialog()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.File, Me.Edit, Me.Tools})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(588, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'File
        '
        Me.File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFile, Me.Open, Me.Save, Me.SaveAs, Me.ToolStripMenuItem2, Me.Automatic, Me.ExitProgram})
        Me.File.Name = "File"
        Me.File.Size = New System.Drawing.Size(37, 20)
        Me.File.Text = "&File"
        '
        'NewFile
        '
        Me.NewFile.Name = "NewFile"
        Me.NewFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewFile.Size = New System.Drawing.Size(186, 22)
        Me.NewFile.Text = "New"
        '
        'Open
        '
        Me.Open.Name = "Open"
        Me.Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.Open.Size = New System.Drawing.Size(186, 22)
        Me.Open.Text = "Open"
        '
        'Save
        '
        Me.Save.Name = "Save"
        Me.Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.Save.Size = New System.Drawing.Size(186, 22)
        Me.Save.Text = "Save"
        '
        'SaveAs
        '
        Me.SaveAs.Name = "SaveAs"
        Me.SaveAs.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveAs.Size = New System.Drawing.Size(186, 22)
        Me.SaveAs.Text = "Save As"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(183, 6)
        '
        'Automatic
        '
        Me.Automatic.Name = "Automatic"
        Me.Automatic.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.Automatic.Size = New System.Drawing.Size(186, 22)
        Me.Automatic.Text = "Autosave"
        '
        'ExitProgram
        '
        Me.ExitProgram.Name = "ExitProgram"
        Me.ExitProgram.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ExitProgram.Size = New System.Drawing.Size(186, 22)
        Me.ExitProgram.Text = "E&xit"
        '
        'Edit
        '
        Me.Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cut, Me.Copy, Me.Paste, Me.ToolStripMenuItem1, Me.Find, Me.ToolStripMenuItem3, Me.SelAll})
        Me.Edit.Name = "Edit"
        Me.Edit.Size = New System.Drawing.Size(39, 20)
        Me.Edit.Text = "&Edit"
        '
        'Cut
        '
        Me.Cut.Name = "Cut"
        Me.Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Cut.Size = New System.Drawing.Size(162, 22)
        Me.Cut.Text = "Cut"
        '
        'Copy
        '
        Me.Copy.Name = "Copy"
        Me.Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Copy.Size = New System.Drawing.Size(162, 22)
        Me.Copy.Text = "Copy"
        '
        'Paste
        '
        Me.Paste.Name = "Paste"
        Me.Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.Paste.Size = New System.Drawing.Size(162, 22)
        Me.Paste.Text = "Paste"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(159, 6)
        '
        'Find
        '
        Me.Find.Name = "Find"
        Me.Find.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.Find.Size = New System.Drawing.Size(162, 22)
        Me.Find.Text = "&Find"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(159, 6)
        '
        'SelAll
        '
        Me.SelAll.Name = "SelAll"
        Me.SelAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelAll.Size = New System.Drawing.Size(162, 22)
        Me.SelAll.Text = "Select All"
        '
        'Tools
        '
        Me.Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChanPass, Me.Format, Me.Timedate, Me.Textalignment, Me.Customize})
        Me.Tools.Name = "Tools"
        Me.Tools.Size = New System.Drawing.Size(48, 20)
        Me.Tools.Text = "&Tools"
        '
        'ChanPass
        '
        Me.ChanPass.Name = "ChanPass"
        Me.ChanPass.Size = New System.Drawing.Size(175, 22)
        Me.ChanPass.Text = "Change Password"
        '
        'Format
        '
        Me.Format.Name = "Format"
        Me.Format.Size = New System.Drawing.Size(175, 22)
        Me.Format.Text = "Format"
        '
        'Timedate
        '
        Me.Timedate.Name = "Timedate"
        Me.Timedate.Size = New System.Drawing.Size(175, 22)
        Me.Timedate.Text = "Time/Date"
        '
        'Textalignment
        '
        Me.Textalignment.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftMenu, Me.RightMenu, Me.CenterMenu})
        Me.Textalignment.Name = "Textalignment"
        Me.Textalignment.Size = New System.Drawing.Size(175, 22)
        Me.Textalignment.Text = "Text Alignment"
        '
        'LeftMenu
        '
        Me.LeftMenu.Name = "LeftMenu"
        Me.LeftMenu.Size = New System.Drawing.Size(140, 22)
        Me.LeftMenu.Text = "Left Align"
        '
        'RightMenu
        '
        Me.RightMenu.Name = "RightMenu"
        Me.RightMenu.Size = New System.Drawing.Size(140, 22)
        Me.RightMenu.Text = "Right Align"
        '
        'CenterMenu
        '
        Me.CenterMenu.Name = "CenterMenu"
        Me.CenterMenu.Size = New System.Drawing.Size(140, 22)
        Me.CenterMenu.Text = "Center Align"
        '
        'Customize
        '
        Me.Customize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Bgcolor, Me.Textcolor})
        Me.Customize.Name = "Customize"
        Me.Customize.Size = New System.Drawing.Size(175, 22)
        Me.Customize.Text = "Customize Textpad"
        '
        'Bgcolor
        '
        Me.Bgcolor.Name = "Bgcolor"
        Me.Bgcolor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.Bgcolor.Size = New System.Drawing.Size(211, 22)
        Me.Bgcolor.Text = "Background Color"
        '
        'Textcolor
        '
        Me.Textcolor.Name = "Textcolor"
        Me.Textcolor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.Textcolor.Size = New System.Drawing.Size(211, 22)
        Me.Textcolor.Text = "Text Color"
        '
        'Text1
        '
        Me.Text1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(0, 24)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text1.Size = New System.Drawing.Size(588, 339)
        Me.Text1.TabIndex = 2
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDialog1"
        '
        'FontDlg
        '
        Me.FontDlg.Color = System.Drawing.SystemColors.ControlText
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(461, 331)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(100, 20)
        Me.Text2.TabIndex = 3
        Me.Text2.Text = "0"
        Me.Text2.Visible = False
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 363)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Untitled - Notebook"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Automatic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FontDlg As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChanPass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Format As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timedate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Textalignment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Customize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Bgcolor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Textcolor As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
