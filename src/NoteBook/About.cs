/*
 * Shows a fixed-size centred window with the program's name, a description and its version; the
 * single OK button answers both Enter and Escape.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    public class About : System.Windows.Forms.Form
    {
        #region Controls
        private System.ComponentModel.IContainer components;
        private Label lName;
        private Label lDescription;
        private Label lVersion;
        private Button bOK;
        #endregion
        #region Designer Stuff
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            { components.Dispose(); }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lName = new System.Windows.Forms.Label();
            this.lDescription = new System.Windows.Forms.Label();
            this.lVersion = new System.Windows.Forms.Label();
            this.bOK = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lName
            // 
            this.lName.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lName.Location = new System.Drawing.Point(12, 12);
            this.lName.Name = "lName";
            this.lName.Size = new System.Drawing.Size(316, 23);
            this.lName.TabIndex = 0;
            this.lName.Text = "NoteBook Organizer";
            this.lName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lDescription
            // 
            this.lDescription.Location = new System.Drawing.Point(12, 38);
            this.lDescription.Name = "lDescription";
            this.lDescription.Size = new System.Drawing.Size(316, 19);
            this.lDescription.TabIndex = 1;
            this.lDescription.Text = "Миниорганайзер для создания и просмотра заметок";
            this.lDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lVersion
            // 
            this.lVersion.Location = new System.Drawing.Point(12, 60);
            this.lVersion.Name = "lVersion";
            this.lVersion.Size = new System.Drawing.Size(316, 19);
            this.lVersion.TabIndex = 2;
            this.lVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // bOK
            // 
            this.bOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.bOK.Location = new System.Drawing.Point(132, 88);
            this.bOK.Name = "bOK";
            this.bOK.Size = new System.Drawing.Size(75, 23);
            this.bOK.TabIndex = 3;
            this.bOK.Text = "ОК";
            this.bOK.UseVisualStyleBackColor = true;
            // 
            // About
            // 
            this.AcceptButton = this.bOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.bOK;
            this.ClientSize = new System.Drawing.Size(340, 123);
            this.Controls.Add(this.bOK);
            this.Controls.Add(this.lVersion);
            this.Controls.Add(this.lDescription);
            this.Controls.Add(this.lName);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "About";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "О программе";
            this.ResumeLayout(false);

        }
        #endregion
        public About()
        {
            InitializeComponent();
            // The version text is set here because the designer leaves lVersion empty.
            lVersion.Text = "Версия " + cBase.ProgramVersion;
        }
    }
}
