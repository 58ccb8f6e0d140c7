/*
 * Evaluates an expression typed by the user: the text goes through cCalculator.ConvertToRPN and
 * then cCalculator.Calculate, and the returned string or the exception's message fills the
 * read-only result box. When cBase.ResultAutoCopy is set, a successful result is also put on the
 * clipboard. Enter runs the same calculation because the = button is the form's accept button. The
 * window lives on between uses, since ShowHide only toggles visibility and a user close becomes a
 * hide.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    /// <summary>
    /// fMainForm keeps one calculator for the whole run and shows or hides it with ShowHide.
    /// </summary>
    public class fCalculator : System.Windows.Forms.Form
    {
        #region Controls
        private System.ComponentModel.IContainer components;
        private TextBox tbExpression;
        private Button bCalculate;
        private TextBox tbResult;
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
            this.tbExpression = new System.Windows.Forms.TextBox();
            this.bCalculate = new System.Windows.Forms.Button();
            this.tbResult = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // tbExpression
            // 
            this.tbExpression.Location = new System.Drawing.Point(12, 12);
            this.tbExpression.Name = "tbExpression";
            this.tbExpression.Size = new System.Drawing.Size(230, 20);
            this.tbExpression.TabIndex = 0;
            // 
            // bCalculate
            // 
            this.bCalculate.Location = new System.Drawing.Point(248, 10);
            this.bCalculate.Name = "bCalculate";
            this.bCalculate.Size = new System.Drawing.Size(40, 23);
            this.bCalculate.TabIndex = 1;
            this.bCalculate.Text = "=";
            this.bCalculate.UseVisualStyleBackColor = true;
            this.bCalculate.Click += new System.EventHandler(this.bCalculate_Click);
            // 
            // tbResult
            // 
            this.tbResult.Location = new System.Drawing.Point(12, 39);
            this.tbResult.Name = "tbResult";
            this.tbResult.ReadOnly = true;
            this.tbResult.Size = new System.Drawing.Size(276, 20);
            this.tbResult.TabIndex = 2;
            this.tbResult.TabStop = false;
            // 
            // fCalculator
            // 
            this.AcceptButton = this.bCalculate;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(300, 71);
            this.Controls.Add(this.tbResult);
            this.Controls.Add(this.bCalculate);
            this.Controls.Add(this.tbExpression);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "fCalculator";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Калькулятор";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.fCalculator_FormClosing);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        public fCalculator()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Shows a hidden calculator ready for typing and hides a shown one.
        /// </summary>
        public void ShowHide()
        {
            if (Visible)
            {
                Hide();
                return;
            }
            Show();
            // Activate brings the window forward so the focus and selection that follow land in
            // the expression box, and SelectAll lets the next typing replace the old expression.
            Activate();
            tbExpression.Focus();
            tbExpression.SelectAll();
        }

        private void bCalculate_Click(object sender, EventArgs e)
        {
            // Typing goes on in the expression after Enter or a click on the button.
            tbExpression.Focus();
            // cCalculator reports a bad expression by throwing; its message takes the result's
            // place.
            try
            {
                tbResult.Text = cCalculator.Calculate(cCalculator.ConvertToRPN(tbExpression.Text));
            }
            catch (Exception ex)
            {
                tbResult.Text = ex.Message;
                return;
            }
            // Reached only on success, so an error message is never copied to the clipboard.
            if (cBase.ResultAutoCopy)
                Clipboard.SetText(tbResult.Text);
        }

        private void fCalculator_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The same instance is shown again by ShowHide, so closing by hand only hides it.
            if (e.CloseReason != System.Windows.Forms.CloseReason.UserClosing)
                return;
            e.Cancel = true;
            Hide();
        }
    }
}
