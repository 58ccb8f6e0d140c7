/*
 * Dialog that captures one key combination. The constructor unbinds the shared hotkeys, each
 * KeyDown records the key and modifiers, and the first KeyUp closes the form and binds them again;
 * callers read resKey and resMod afterwards.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    public class fSetHotKey : System.Windows.Forms.Form
    {
        #region Controls
        private System.ComponentModel.IContainer components;
        private Label label1;
        private Label lKeys;
        #endregion
        #region Vars
        public Keys resKey;
        public Keys resMod;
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
            this.label1 = new System.Windows.Forms.Label();
            this.lKeys = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(99, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(162, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "Нажмите комбинацию клавиш";
            // 
            // lKeys
            // 
            this.lKeys.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lKeys.Location = new System.Drawing.Point(12, 33);
            this.lKeys.Name = "lKeys";
            this.lKeys.Size = new System.Drawing.Size(336, 19);
            this.lKeys.TabIndex = 1;
            this.lKeys.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // fSetHotKey
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(360, 68);
            this.ControlBox = false;
            this.Controls.Add(this.lKeys);
            this.Controls.Add(this.label1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "fSetHotKey";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "Выбор клавиш";
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.fSetHotKey_KeyUp);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.fSetHotKey_KeyDown);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        public fSetHotKey()
        {
            InitializeComponent();
            cBase.HotKeys.UnBindAll();
        }

        private void fSetHotKey_KeyDown(object sender, KeyEventArgs e)
        {
            lKeys.Text = e.KeyData.ToString();
                // Each KeyDown overwrites the result, so holding Ctrl and Alt and then pressing N
                // leaves resKey as N and resMod as Control | Alt.
                resKey = e.KeyCode;
                resMod = e.Modifiers;
        }

        private void fSetHotKey_KeyUp(object sender, KeyEventArgs e)
        {
            this.Close();
            cBase.HotKeys.BindAll();
        }
    }
}
