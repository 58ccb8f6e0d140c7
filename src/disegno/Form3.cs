/*
 * Builds a fixed-size about dialog with a text label and an OK button that closes it; Enter
 * presses the button too, through AcceptButton.
 */
using System;
using System.Windows.Forms;

namespace disegno
{
	/// <summary>
	/// Finestra delle informazioni sul programma.
	/// </summary>
	public class Form3 : System.Windows.Forms.Form
	{
		public System.Windows.Forms.Label label1;
		public System.Windows.Forms.Button button1;

		public Form3()
		{
			InitializeComponent();
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		public void InitializeComponent()
		{
			this.label1 = new System.Windows.Forms.Label();
			this.button1 = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(12, 12);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(276, 60);
			this.label1.Text = "Notebook\r\n\r\nEditor di testo semplice.";
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(213, 80);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(75, 23);
			this.button1.TabIndex = 0;
			this.button1.Text = "OK";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// Form3
			// 
			this.AcceptButton = this.button1;
			this.ClientSize = new System.Drawing.Size(300, 115);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.button1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Form3";
			this.ShowIcon = false;
			this.Text = "Informazioni";
			this.ResumeLayout(false);
		}
	}
}
