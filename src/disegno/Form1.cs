/*
 * A text editor window for plain text, built on one multiline TextBox and driven by the File,
 * Modifica, Formato, Visualizza and ? menus, with glass behind a black background where the
 * desktop supports it. The field percorso ties the text to a file on disk: opening and saving set
 * it, and Nuovo, Apri, Esci and closing the form compare the box with that file's content to
 * decide whether to ask about unsaved changes. Reads through the open dialog happen in
 * openFileDialog1_FileOk and writes through the save dialog in saveFileDialog1_FileOk, so callers
 * only show the dialog and look at its result. Esci sets uscendo before Application.Exit so that
 * Form1_FormClosing does not ask a second time. Many handlers catch any exception and show its
 * full text in an error box.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace disegno
{
	/// <summary>
	/// Descrizione di riepilogo per Form1.
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		/// <summary>
		/// panel1 fills the form and holds the status strip, the text box and the menu strip.
		/// </summary>
		public System.Windows.Forms.Panel panel1;
		public System.Windows.Forms.TextBox textBox1;
		public System.Windows.Forms.MenuStrip menuStrip1;
		public System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem nuovo;
		public System.Windows.Forms.ToolStripMenuItem open;
		public System.Windows.Forms.ToolStripMenuItem save;
		public System.Windows.Forms.ToolStripMenuItem saveas;
		public System.Windows.Forms.ToolStripMenuItem modificaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem annullaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem tagliaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem copiaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem incollaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem visualizzaToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem schermoInteroToolStripMenuItem;
		/// <summary>
		/// The one save dialog behind Salva con nome, Salva with no file, and each Yes answer that
		/// has no file; its FileOk handler does the writing and sets percorso.
		/// </summary>
		public System.Windows.Forms.SaveFileDialog saveFileDialog1;
		public System.Windows.Forms.ToolStripMenuItem exit;
		/// <summary>
		/// Its FileOk handler loads the chosen file into the box and sets percorso; Apri only shows
		/// it.
		/// </summary>
		public System.Windows.Forms.OpenFileDialog openFileDialog1;
		public System.Windows.Forms.Timer timer1;
		public System.Windows.Forms.ToolStripMenuItem formatoToolStripMenuItem1;
		public System.Windows.Forms.ToolStripMenuItem carattereToolStripMenuItem1;
		public System.Windows.Forms.ToolStripMenuItem coloriToolStripMenuItem;
		public System.Windows.Forms.ToolStripMenuItem coloreSfondoToolStripMenuItem;

		/// <summary>
		/// Variabile di progettazione necessaria.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ToolStripMenuItem eliminaToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem stampaToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem selezionaTuttoToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem oraDataToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem barraDiStatoToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem guidaToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem informazioniToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator8;
		private System.Windows.Forms.PrintDialog printDialog1;
		private System.Windows.Forms.StatusStrip statusStrip1;
		/// <summary>
		/// Shows the line and character counts written by textBox1_TextChanged.
		/// </summary>
		private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
		private System.Windows.Forms.ToolStripMenuItem aCapoAutomaticoToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem barreDiScorrimentoToolStripMenuItem;

		/// <summary>
		/// Reports whether desktop composition is on; SetGlass checks it before touching the frame.
		/// </summary>
		[DllImport("dwmapi.dll")]
		static extern void DwmIsCompositionEnabled(ref bool pfEnabled);

		/// <summary>
		/// Extends the window frame into the client area by the given margins.
		/// </summary>
		[DllImport("dwmapi.dll")]
		static extern void DwmExtendFrameIntoClientArea(
			IntPtr hWnd,
			ref Margins pMargins);

		/// <summary>
		/// Passed by reference to DwmExtendFrameIntoClientArea, so the field order Left, Right,
		/// Top, Bottom has to match the native MARGINS layout.
		/// </summary>
		private struct Margins
		{
			public int Left;
			public int Right;
			public int Top;
			public int Bottom;
		}

		/// <summary>
		/// Path of the file the text was last opened from or saved to. It starts empty and Nuovo
		/// clears it; since File.Exists of an empty path is false, an empty value sends every
		/// handler into its branch with no file behind the text.
		/// </summary>
		private string percorso="";
		/// <summary>
		/// Set once Esci has asked: Application.Exit raises FormClosing, which would ask again.
		/// </summary>
		private bool uscendo=false;


		/// <summary>
		/// Builds the controls first, then applies glass; SetGlass reads form.Handle, which creates
		/// the window handle if it does not exist yet.
		/// </summary>
		public Form1()
		{
			//
			// Necessario per il supporto di Progettazione Windows Form
			//
			InitializeComponent();
			SetGlass(this);
		}

		/// <summary>
		/// Turns the whole client area into glass when the system supports it. Both checks return
		/// early, so on an older system or with composition off the form stays as designed.
		/// </summary>
		public void SetGlass(System.Windows.Forms.Form form)
		{
			// dwmapi.dll exists only from Windows major version 6, so the calls below are reached
			// only there.
			if (System.Environment.OSVersion.Version.Major < 6)
				return;

			bool enabled = false;
			// Composition can be switched off on a version 6 system, so its state is read each
			// time rather than assumed.
			DwmIsCompositionEnabled(ref enabled);

			if (!enabled)
				return;

			// Under an extended frame, black pixels are drawn as glass, so the form's back color
			// is set to black first.
			form.BackColor = System.Drawing.Color.Black;

			Margins margins;
			// A margin of -1 on every side extends the frame over the entire client area instead
			// of a band of fixed width.
			margins.Left = margins.Bottom = margins.Right = margins.Top = -1;

			DwmExtendFrameIntoClientArea(
				form.Handle,
				ref margins);
		}



		/// <summary>
		/// A TextBox keeps a single undo step, and a second Undo would redo it. ClearUndo right
		/// after Undo makes CanUndo false, so a repeated Annulla does nothing.
		/// </summary>
		public void annullaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.CanUndo == true)
				{
					textBox1.Undo();
					textBox1.ClearUndo();
				}
			}
			catch(Exception a)
			{
				// Convert.ToString of an exception gives its ToString text, with type, message and
				// stack trace, which the box shows as is; the same pattern closes most handlers
				// here.
				string eccezione= Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Cuts only when something is selected, so an empty selection leaves the clipboard as it
		/// was.
		/// </summary>
		public void tagliaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.SelectedText != "")
				{
					textBox1.Cut();
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Copies only with a selection, like Taglia.
		/// </summary>
		public void copiaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.SelectedText != "")
				{
					textBox1.Copy();
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Pastes with no check; Paste replaces the selection, if there is one, with the clipboard
		/// text.
		/// </summary>
		public void incollaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				textBox1.Paste();
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Replacing the selection with an empty string deletes it without touching the clipboard.
		/// </summary>
		private void eliminaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try 
			{
				if (textBox1.SelectedText != "")
				{
					textBox1.SelectedText = "";
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void selezionaTuttoToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			textBox1.SelectAll();			
		}

		/// <summary>
		/// Appends the current date and time, in the current culture's format, at the end of the
		/// whole text rather than at the caret. Assigning Text raises TextChanged, so the counts
		/// update.
		/// </summary>
		private void oraDataToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			string giorno = Convert.ToString(DateTime.Now);
			textBox1.Text = textBox1.Text + giorno;
		}

		/// <summary>
		/// Starts an empty document after guarding unsaved changes. An empty box does nothing, not
		/// even clearing percorso. Otherwise the text counts as unchanged only when a file exists
		/// at percorso and its full content equals the box; then the box is cleared without asking,
		/// and in every other case the user is asked.
		/// </summary>
		public void nuovo_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.Text != "")
				{
					if (System.IO.File.Exists(percorso) == true)
					{
						// The file is read in full and compared as one string. Example: file "abc"
						// and box "abc" clear at once, while box "abcd" leads to the question.
						System.IO.FileStream fileR = new System.IO.FileStream(percorso, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read);
						System.IO.StreamReader streamr = new System.IO.StreamReader(fileR);
						string confronto = streamr.ReadToEnd();
						streamr.Close();
						fileR.Close();
						if (confronto == textBox1.Text)
						{
							textBox1.Text = "";
							percorso = "";
						}
						else
						{
							DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
								"Notebook", MessageBoxButtons.YesNoCancel,
								MessageBoxIcon.Warning);
							// Yes writes the text back to percorso, FileMode.Create dropping the
							// old content, then clears. Cancel matches neither branch and leaves
							// text and path as they were.
							if (uscita == DialogResult.Yes)
							{
								System.IO.FileStream fileW = new System.IO.FileStream(percorso, System.IO.FileMode.Create, System.IO.FileAccess.Write);
								System.IO.StreamWriter streamw = new System.IO.StreamWriter(fileW);
								streamw.Write(textBox1.Text);
								streamw.Close();
								fileR.Close();
								textBox1.Text = "";
								percorso = "";
							}
							if (uscita == DialogResult.No)
							{
								textBox1.Text = "";
								percorso = "";
							}
						}
					}
					else
					{
						// With no existing file behind the text, Yes opens Save As and clears the
						// box once it is saved. No clears it at once, and Cancel leaves text and
						// path untouched.
						DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
							"Notebook", MessageBoxButtons.YesNoCancel,
							MessageBoxIcon.Warning);
						if (uscita == DialogResult.Yes)
						{
							if (saveFileDialog1.ShowDialog() == DialogResult.OK)
							{
								textBox1.Text = "";
								percorso = "";
							}
						}
						if (uscita == DialogResult.No)
						{
							textBox1.Text = "";
							percorso = "";
						}
					}
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Runs the same unsaved-changes check as Nuovo, then shows the open dialog; the file
		/// itself is loaded by openFileDialog1_FileOk. An empty box goes straight to the dialog.
		/// </summary>
		public void open_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.Text != "")
				{
					if (System.IO.File.Exists(percorso) == true)
					{
						System.IO.FileStream fileR = new System.IO.FileStream(percorso, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read);
						System.IO.StreamReader streamr = new System.IO.StreamReader(fileR);
						string confronto = streamr.ReadToEnd();
						streamr.Close();
						fileR.Close();
						if (confronto == textBox1.Text)
						{
							// Box and path are cleared before the dialog appears, so cancelling
							// the dialog leaves an empty box with no file behind it.
							textBox1.Text = "";
							percorso = "";
							openFileDialog1.ShowDialog();
						}
						else
						{
							DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
								"Notebook", MessageBoxButtons.YesNoCancel, 
								MessageBoxIcon.Warning);
							if (uscita == DialogResult.Yes)
							{
								System.IO.FileStream fileW = new System.IO.FileStream(percorso, System.IO.FileMode.Create, System.IO.FileAccess.Write);
								System.IO.StreamWriter streamw = new System.IO.StreamWriter(fileW);
								streamw.Write(textBox1.Text);
								streamw.Close();
								fileR.Close();
								textBox1.Text = "";
								percorso = "";
								openFileDialog1.ShowDialog();
							}
							if (uscita == DialogResult.No)
							{
								textBox1.Text = "";
								percorso = "";
								openFileDialog1.ShowDialog();
							}
						}
					}
					else
					{
						DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
							"Notebook", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning);
						if (uscita == DialogResult.Yes)
						{
							// Once the text is saved, the file to open is chosen.
							if (saveFileDialog1.ShowDialog() == DialogResult.OK)
								openFileDialog1.ShowDialog();
						}
						if (uscita == DialogResult.No)
						{
							textBox1.Text = "";
							percorso = "";
							openFileDialog1.ShowDialog();
						}
					}
				}
				else
				{
					openFileDialog1.ShowDialog();
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}


		/// <summary>
		/// Runs while the open dialog confirms, before ShowDialog returns. The whole file replaces
		/// the box text, which raises TextChanged and refreshes the status counts.
		/// </summary>
		public void openFileDialog1_FileOk(object sender, System.ComponentModel.CancelEventArgs e)
		{
			try
			{
				string nomefile=openFileDialog1.FileName;
				System.IO.FileStream file = new System.IO.FileStream(nomefile, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read);
				System.IO.StreamReader stream = new System.IO.StreamReader(file);
				textBox1.Text = stream.ReadToEnd();
				stream.Close();
				file.Close();
				// The path is stored only once the file is read, so a failed read leaves no file
				// for Save to write over.
				percorso=nomefile;
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Only shows the dialog; the write happens in saveFileDialog1_FileOk, and Cancel leaves
		/// text and path unchanged.
		/// </summary>
		public void saveas_Click(object sender, System.EventArgs e)
		{
			saveFileDialog1.ShowDialog();
		}

		/// <summary>
		/// Writes the box text to the chosen file for every caller of saveFileDialog1.ShowDialog.
		/// FileMode.Create replaces any old content, so a shorter text leaves no trailing bytes.
		/// </summary>
		public void saveFileDialog1_FileOk(object sender, System.ComponentModel.CancelEventArgs e)
		{
			try
			{
				string nomefile= saveFileDialog1.FileName;
				// percorso takes the new name before the write, so it names the chosen file even
				// when writing throws.
				percorso=nomefile;
				System.IO.FileStream file = new System.IO.FileStream(nomefile, System.IO.FileMode.Create, System.IO.FileAccess.Write);
				System.IO.StreamWriter stream = new System.IO.StreamWriter(file);
				stream.Write(textBox1.Text);
				stream.Close();
				file.Close();
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}			
		}

		/// <summary>
		/// Runs the same unsaved-changes check as Nuovo, ending in Application.Exit instead of
		/// clearing the box. Cancel keeps the program running.
		/// </summary>
		public void exit_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (textBox1.Text != "")
				{
					if (System.IO.File.Exists(percorso) == true)
					{
						System.IO.FileStream fileR = new System.IO.FileStream(percorso, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read);
						System.IO.StreamReader streamr = new System.IO.StreamReader(fileR);
						string confronto = streamr.ReadToEnd();
						streamr.Close();
						fileR.Close();
						if (confronto == textBox1.Text)
						{
							// uscendo is set before each exit that follows the check, so
							// Form1_FormClosing, raised by Application.Exit, does not ask again.
							uscendo = true;
							Application.Exit();
						}
						else
						{
							DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
								"Notebook", MessageBoxButtons.YesNoCancel, 
								MessageBoxIcon.Warning);
							if (uscita == DialogResult.Yes)
							{
								System.IO.FileStream fileW = new System.IO.FileStream(percorso, System.IO.FileMode.Create, System.IO.FileAccess.Write);
								System.IO.StreamWriter streamw = new System.IO.StreamWriter(fileW);
								streamw.Write(textBox1.Text);
								streamw.Close();
								fileW.Close();
								uscendo = true;
								Application.Exit();
							}
							if (uscita == DialogResult.No)
							{
								uscendo = true;
								Application.Exit();
							}
						}
					}
					else
					{
						DialogResult uscita = MessageBox.Show("Salvare le modifiche?",
							"Notebook", MessageBoxButtons.YesNoCancel, 
							MessageBoxIcon.Warning);
						if (uscita == DialogResult.Yes)
						{
							// The program ends once the text is saved.
							if (saveFileDialog1.ShowDialog() == DialogResult.OK)
							{
								uscendo = true;
								Application.Exit();
							}
						}
						if (uscita == DialogResult.No)
						{
							uscendo = true;
							Application.Exit();
						}
					}
				}
				else
				{
				// No flag is needed here, because FormClosing asks only when the box is not empty.
				Application.Exit();
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Writes straight to percorso when that file exists; otherwise it falls back to the save
		/// dialog, which also sets percorso.
		/// </summary>
		private void save_Click(object sender, System.EventArgs e)
		{
			try
			{
				if (System.IO.File.Exists(percorso) == true)
				{
					// Deleting first means OpenOrCreate makes a new empty file, so a shorter text
					// leaves no leftover bytes from the old content.
					System.IO.File.Delete(percorso);
					System.IO.FileStream file = new System.IO.FileStream(percorso, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write);
					System.IO.StreamWriter stream = new System.IO.StreamWriter(file);
					stream.Write(textBox1.Text);
					stream.Close();
					file.Close();
				}
				else 
				{
					saveFileDialog1.ShowDialog();
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Builds a fresh PrintDocument for each print, lets the user pick a printer, and prints
		/// only on OK.
		/// </summary>
		private void stampaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			printDialog1.AllowPrintToFile=true;
			System.Drawing.Printing.PrintDocument pd= new 
				System.Drawing.Printing.PrintDocument();
			// The document name is set to the whole box text.
			pd.DocumentName = textBox1.Text;
			pd.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.pd_PrintPage);
			printDialog1.Document=pd;
			if(printDialog1.ShowDialog()==DialogResult.OK)
			{
				try
				{
					// Print raises PrintPage, which pd_PrintPage handles.
					pd.Print();
				}
				catch(Exception a)
				{
					string eccezione = Convert.ToString(a);
					MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
						MessageBoxButtons.OK, MessageBoxIcon.Error);
				}
			}
		}

		private void pd_PrintPage(object sender, System.Drawing.Printing.PrintPageEventArgs e)
		{
			// One page: the text in the box's font, cut at the margins. HasMorePages stays false.
			e.Graphics.DrawString(textBox1.Text, textBox1.Font, Brushes.Black, e.MarginBounds);
		}

		private void carattereToolStripMenuItem1_Click(object sender, System.EventArgs e)
		{
			try
			{
				Font fontRichTextBox = textBox1.Font;
				FontDialog fontDialog = new FontDialog();
				// The dialog opens on the current font, and any result other than Cancel applies
				// the chosen one.
				fontDialog.Font = fontRichTextBox;
				if (fontDialog.ShowDialog() != DialogResult.Cancel)
				{
					textBox1.Font = fontDialog.Font;
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void coloriToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				// A new dialog each time, so it opens on its default color rather than on the
				// current text color.
				ColorDialog colore = new ColorDialog();
				if(colore.ShowDialog()!= DialogResult.Cancel)
				{
					textBox1.ForeColor= colore.Color;
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void coloreSfondoToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Same as Colore testo, applied to the background of the box.
				ColorDialog colore = new ColorDialog();
				if(colore.ShowDialog() != DialogResult.Cancel)
				{
					textBox1.BackColor= colore.Color;
				}
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Refreshes the status label after each change of the text, counting lines and characters
		/// from textBox1.Lines.
		/// </summary>
		private void textBox1_TextChanged(object sender, System.EventArgs e)
		{
			try
			{
				int linee = textBox1.Lines.Length;
				// Line breaks are not counted, whether CR LF or LF: "ab\r\ncd" has 4 characters.
				int caratteri = string.Concat(textBox1.Lines).Length;
				// Lines is empty when the text is empty, so the empty case is forced to one line
				// and zero characters.
				if ( linee == 0 )
				{
					linee = 1;
					caratteri = 0;
				}
				// Example: "ab", a line break and "cd" show "Linee: 2, caratteri: 4".
				toolStripStatusLabel1.Text = "Linee: " + linee + ", caratteri: " + caratteri;
			}
			catch(Exception a)
			{
				string eccezione = Convert.ToString(a);
				MessageBox.Show("Eccezione:\n" + eccezione, "Errore",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void barraDiStatoToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// CheckOnClick has already flipped the check state when Click fires, so Checked means
			// the bar was just turned on.
			if(barraDiStatoToolStripMenuItem.CheckState==CheckState.Checked)
			{
				statusStrip1.Visible = true;
				// 22 matches the height of statusStrip1. From the starting height of 226 at top
				// 27, hiding the bar gives 248, so the box reaches 275 at the panel's bottom;
				// showing it again takes the 22 back.
				textBox1.Size = new Size(textBox1.Width, textBox1.Height -22);
			}
			if(barraDiStatoToolStripMenuItem.CheckState==CheckState.Unchecked)
			{
				statusStrip1.Visible = false;
				textBox1.Size = new Size(textBox1.Width, textBox1.Height +22);
			}
		}

		private void schermoInteroToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			if(schermoInteroToolStripMenuItem.CheckState==CheckState.Checked)
			{
				// Checked stretches the window to the primary screen's working-area width and that
				// height plus 35, keeps it on top and moves it to the corner.
				this.Size = new Size(Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height+35);
				TopMost = true;
				this.Location = new Point(0, 0);
			}
			if(schermoInteroToolStripMenuItem.CheckState == CheckState.Unchecked)
			{
				// Unchecked restores a fixed client size of 499 by 279 at 100,100, not the bounds
				// the window had before.
				this.ClientSize = new System.Drawing.Size(499, 279);
				TopMost = false;
				this.Location = new Point(100, 100);
			}
		}

		private void aCapoAutomaticoToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// WordWrap follows the check state, already flipped by CheckOnClick.
			if(aCapoAutomaticoToolStripMenuItem.CheckState==CheckState.Checked)
			{
				textBox1.WordWrap=true;
			}
			if(aCapoAutomaticoToolStripMenuItem.CheckState==CheckState.Unchecked)
			{
				textBox1.WordWrap=false;
			}
		}

		private void informazioniToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Each click creates and shows another modeless Form3, and earlier ones stay open.
			Form3 info= new Form3();
			info.Show();
		}

		private void Form1_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			// Asks only when the box differs from its file, as Esci does. Yes shows Save As and
			// closes once the text is saved. No closes without saving, and Cancel keeps the form
			// open. Esci has already asked.
			if(textBox1.Text != "" && uscendo == false && !(System.IO.File.Exists(percorso) && System.IO.File.ReadAllText(percorso) == textBox1.Text))
			{
				DialogResult uscita= MessageBox.Show("Salvare le modifiche?",
					"Notebook",
					MessageBoxButtons.YesNoCancel, 
					MessageBoxIcon.Warning);
				if(uscita == DialogResult.Yes)
				{
					// Cancel follows the dialog result: OK, reached after saveFileDialog1_FileOk
					// has run, lets the form close, while a cancelled dialog keeps it open.
					e.Cancel = saveFileDialog1.ShowDialog() != DialogResult.OK;
				}
				if(uscita == DialogResult.Cancel)
				{
					e.Cancel = true;
				}
			}
		}

		private void guidaToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Each click shows a new modeless Form2.
			Form2 guida = new Form2();
			guida.Show();
		}

		private void barreDiScorrimentoToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Checked shows both scroll bars and unchecked removes them. The item starts
			// unchecked, matching the box, which has no scroll bars at start.
			if(barreDiScorrimentoToolStripMenuItem.Checked == true)
			{
				textBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			}
			else
			{
				textBox1.ScrollBars = System.Windows.Forms.ScrollBars.None;
			}
		}



		/// <summary>
		/// Rilasciare le risorse in uso.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// components is disposed only on an explicit Dispose, not from a finalizer; the base
			// call runs in both cases.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Codice generato da Progettazione Windows Form
		/// <summary>
		/// Metodo necessario per il supporto della finestra di progettazione. Non modificare
		/// il contenuto del metodo con l'editor di codice.
		/// </summary>
		public void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
			this.panel1 = new System.Windows.Forms.Panel();
			this.statusStrip1 = new System.Windows.Forms.StatusStrip();
			this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.menuStrip1 = new System.Windows.Forms.MenuStrip();
			this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.nuovo = new System.Windows.Forms.ToolStripMenuItem();
			this.open = new System.Windows.Forms.ToolStripMenuItem();
			this.save = new System.Windows.Forms.ToolStripMenuItem();
			this.saveas = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.stampaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
			this.exit = new System.Windows.Forms.ToolStripMenuItem();
			this.modificaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.annullaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
			this.tagliaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.copiaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.incollaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.eliminaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
			this.selezionaTuttoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.oraDataToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.formatoToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.carattereToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.aCapoAutomaticoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
			this.coloriToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.coloreSfondoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.visualizzaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.schermoInteroToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.barraDiStatoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
			this.barreDiScorrimentoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.guidaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
			this.informazioniToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.printDialog1 = new System.Windows.Forms.PrintDialog();
			this.panel1.SuspendLayout();
			this.statusStrip1.SuspendLayout();
			this.menuStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// panel1
			// 
			this.panel1.BackColor = System.Drawing.Color.Black;
			this.panel1.Controls.Add(this.statusStrip1);
			this.panel1.Controls.Add(this.textBox1);
			this.panel1.Controls.Add(this.menuStrip1);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.ForeColor = System.Drawing.SystemColors.Window;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(495, 275);
			this.panel1.TabIndex = 0;
			// 
			// statusStrip1
			// 
			this.statusStrip1.BackColor = System.Drawing.SystemColors.WindowText;
			this.statusStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
			this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1});
			this.statusStrip1.Location = new System.Drawing.Point(0, 253);
			this.statusStrip1.Name = "statusStrip1";
			this.statusStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.statusStrip1.Size = new System.Drawing.Size(495, 22);
			this.statusStrip1.TabIndex = 2;
			this.statusStrip1.Text = "statusStrip1";
			// 
			// toolStripStatusLabel1
			// 
			this.toolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent;
			this.toolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
			this.toolStripStatusLabel1.ForeColor = System.Drawing.SystemColors.Window;
			this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
			this.toolStripStatusLabel1.Size = new System.Drawing.Size(10, 17);
			this.toolStripStatusLabel1.Text = " ";
			// 
			// textBox1
			// 
			this.textBox1.AcceptsReturn = true;
			this.textBox1.AcceptsTab = true;
			this.textBox1.AllowDrop = true;
			this.textBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.textBox1.BackColor = System.Drawing.SystemColors.WindowText;
			this.textBox1.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textBox1.ForeColor = System.Drawing.SystemColors.Window;
			this.textBox1.Location = new System.Drawing.Point(0, 27);
			this.textBox1.Multiline = true;
			this.textBox1.Name = "textBox1";
			this.textBox1.Size = new System.Drawing.Size(495, 226);
			this.textBox1.TabIndex = 0;
			this.textBox1.WordWrap = false;
			this.textBox1.TextChanged += new System.EventHandler(this.textBox1_TextChanged);
			// 
			// menuStrip1
			// 
			this.menuStrip1.AutoSize = true;
			this.menuStrip1.BackColor = System.Drawing.Color.Transparent;
			this.menuStrip1.Dock = System.Windows.Forms.DockStyle.None;
			this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.modificaToolStripMenuItem,
            this.formatoToolStripMenuItem1,
            this.visualizzaToolStripMenuItem,
            this.toolStripMenuItem1});
			this.menuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow;
			this.menuStrip1.Location = new System.Drawing.Point(0, 0);
			this.menuStrip1.Name = "menuStrip1";
			this.menuStrip1.ShowItemToolTips = true;
			this.menuStrip1.Size = new System.Drawing.Size(268, 24);
			this.menuStrip1.TabIndex = 1;
			this.menuStrip1.Text = "menuStrip1";
			// 
			// fileToolStripMenuItem
			// 
			this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.nuovo,
            this.open,
            this.save,
            this.saveas,
            this.toolStripSeparator1,
            this.stampaToolStripMenuItem,
            this.toolStripSeparator2,
            this.exit});
			this.fileToolStripMenuItem.ForeColor = System.Drawing.SystemColors.Window;
			this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
			this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
			this.fileToolStripMenuItem.Text = "File";
			// 
			// nuovo
			// 
			this.nuovo.Name = "nuovo";
			this.nuovo.Size = new System.Drawing.Size(167, 22);
			this.nuovo.Text = "Nuovo";
			this.nuovo.Click += new System.EventHandler(this.nuovo_Click);
			// 
			// open
			// 
			this.open.Name = "open";
			this.open.Size = new System.Drawing.Size(167, 22);
			this.open.Text = "Apri...";
			this.open.Click += new System.EventHandler(this.open_Click);
			// 
			// save
			// 
			this.save.Name = "save";
			this.save.Size = new System.Drawing.Size(167, 22);
			this.save.Text = "Salva";
			this.save.Click += new System.EventHandler(this.save_Click);
			// 
			// saveas
			// 
			this.saveas.Name = "saveas";
			this.saveas.Size = new System.Drawing.Size(167, 22);
			this.saveas.Text = "Salva con nome...";
			this.saveas.Click += new System.EventHandler(this.saveas_Click);
			// 
			// toolStripSeparator1
			// 
			this.toolStripSeparator1.Name = "toolStripSeparator1";
			this.toolStripSeparator1.Size = new System.Drawing.Size(164, 6);
			// 
			// stampaToolStripMenuItem
			// 
			this.stampaToolStripMenuItem.Name = "stampaToolStripMenuItem";
			this.stampaToolStripMenuItem.Size = new System.Drawing.Size(167, 22);
			this.stampaToolStripMenuItem.Text = "Stampa...";
			this.stampaToolStripMenuItem.Click += new System.EventHandler(this.stampaToolStripMenuItem_Click);
			// 
			// toolStripSeparator2
			// 
			this.toolStripSeparator2.Name = "toolStripSeparator2";
			this.toolStripSeparator2.Size = new System.Drawing.Size(164, 6);
			// 
			// exit
			// 
			this.exit.Name = "exit";
			this.exit.Size = new System.Drawing.Size(167, 22);
			this.exit.Text = "Esci";
			this.exit.Click += new System.EventHandler(this.exit_Click);
			// 
			// modificaToolStripMenuItem
			// 
			this.modificaToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.annullaToolStripMenuItem,
            this.toolStripSeparator3,
            this.tagliaToolStripMenuItem,
            this.copiaToolStripMenuItem,
            this.incollaToolStripMenuItem,
            this.eliminaToolStripMenuItem,
            this.toolStripSeparator4,
            this.selezionaTuttoToolStripMenuItem,
            this.oraDataToolStripMenuItem});
			this.modificaToolStripMenuItem.ForeColor = System.Drawing.SystemColors.Window;
			this.modificaToolStripMenuItem.Name = "modificaToolStripMenuItem";
			this.modificaToolStripMenuItem.Size = new System.Drawing.Size(66, 20);
			this.modificaToolStripMenuItem.Text = "Modifica";
			// 
			// annullaToolStripMenuItem
			// 
			this.annullaToolStripMenuItem.Name = "annullaToolStripMenuItem";
			this.annullaToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.annullaToolStripMenuItem.Text = "Annulla";
			this.annullaToolStripMenuItem.Click += new System.EventHandler(this.annullaToolStripMenuItem_Click);
			// 
			// toolStripSeparator3
			// 
			this.toolStripSeparator3.Name = "toolStripSeparator3";
			this.toolStripSeparator3.Size = new System.Drawing.Size(149, 6);
			// 
			// tagliaToolStripMenuItem
			// 
			this.tagliaToolStripMenuItem.Name = "tagliaToolStripMenuItem";
			this.tagliaToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.tagliaToolStripMenuItem.Text = "Taglia";
			this.tagliaToolStripMenuItem.Click += new System.EventHandler(this.tagliaToolStripMenuItem_Click);
			// 
			// copiaToolStripMenuItem
			// 
			this.copiaToolStripMenuItem.Name = "copiaToolStripMenuItem";
			this.copiaToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.copiaToolStripMenuItem.Text = "Copia";
			this.copiaToolStripMenuItem.Click += new System.EventHandler(this.copiaToolStripMenuItem_Click);
			// 
			// incollaToolStripMenuItem
			// 
			this.incollaToolStripMenuItem.Name = "incollaToolStripMenuItem";
			this.incollaToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.incollaToolStripMenuItem.Text = "Incolla";
			this.incollaToolStripMenuItem.Click += new System.EventHandler(this.incollaToolStripMenuItem_Click);
			// 
			// eliminaToolStripMenuItem
			// 
			this.eliminaToolStripMenuItem.Name = "eliminaToolStripMenuItem";
			this.eliminaToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.eliminaToolStripMenuItem.Text = "Elimina";
			this.eliminaToolStripMenuItem.Click += new System.EventHandler(this.eliminaToolStripMenuItem_Click);
			// 
			// toolStripSeparator4
			// 
			this.toolStripSeparator4.Name = "toolStripSeparator4";
			this.toolStripSeparator4.Size = new System.Drawing.Size(149, 6);
			// 
			// selezionaTuttoToolStripMenuItem
			// 
			this.selezionaTuttoToolStripMenuItem.Name = "selezionaTuttoToolStripMenuItem";
			this.selezionaTuttoToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.selezionaTuttoToolStripMenuItem.Text = "Seleziona tutto";
			this.selezionaTuttoToolStripMenuItem.Click += new System.EventHandler(this.selezionaTuttoToolStripMenuItem_Click);
			// 
			// oraDataToolStripMenuItem
			// 
			this.oraDataToolStripMenuItem.Name = "oraDataToolStripMenuItem";
			this.oraDataToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.oraDataToolStripMenuItem.Text = "Ora/Data";
			this.oraDataToolStripMenuItem.Click += new System.EventHandler(this.oraDataToolStripMenuItem_Click);
			// 
			// formatoToolStripMenuItem1
			// 
			this.formatoToolStripMenuItem1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.carattereToolStripMenuItem1,
            this.aCapoAutomaticoToolStripMenuItem,
            this.toolStripSeparator6,
            this.coloriToolStripMenuItem,
            this.coloreSfondoToolStripMenuItem});
			this.formatoToolStripMenuItem1.ForeColor = System.Drawing.SystemColors.Window;
			this.formatoToolStripMenuItem1.Name = "formatoToolStripMenuItem1";
			this.formatoToolStripMenuItem1.Size = new System.Drawing.Size(64, 20);
			this.formatoToolStripMenuItem1.Text = "Formato";
			// 
			// carattereToolStripMenuItem1
			// 
			this.carattereToolStripMenuItem1.Name = "carattereToolStripMenuItem1";
			this.carattereToolStripMenuItem1.Size = new System.Drawing.Size(175, 22);
			this.carattereToolStripMenuItem1.Text = "Carattere...";
			this.carattereToolStripMenuItem1.Click += new System.EventHandler(this.carattereToolStripMenuItem1_Click);
			// 
			// aCapoAutomaticoToolStripMenuItem
			// 
			this.aCapoAutomaticoToolStripMenuItem.CheckOnClick = true;
			this.aCapoAutomaticoToolStripMenuItem.Name = "aCapoAutomaticoToolStripMenuItem";
			this.aCapoAutomaticoToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
			this.aCapoAutomaticoToolStripMenuItem.Text = "A capo automatico";
			this.aCapoAutomaticoToolStripMenuItem.Click += new System.EventHandler(this.aCapoAutomaticoToolStripMenuItem_Click);
			// 
			// toolStripSeparator6
			// 
			this.toolStripSeparator6.Name = "toolStripSeparator6";
			this.toolStripSeparator6.Size = new System.Drawing.Size(172, 6);
			// 
			// coloriToolStripMenuItem
			// 
			this.coloriToolStripMenuItem.Name = "coloriToolStripMenuItem";
			this.coloriToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
			this.coloriToolStripMenuItem.Text = "Colore testo...";
			this.coloriToolStripMenuItem.Click += new System.EventHandler(this.coloriToolStripMenuItem_Click);
			// 
			// coloreSfondoToolStripMenuItem
			// 
			this.coloreSfondoToolStripMenuItem.Name = "coloreSfondoToolStripMenuItem";
			this.coloreSfondoToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
			this.coloreSfondoToolStripMenuItem.Text = "Colore sfondo...";
			this.coloreSfondoToolStripMenuItem.Click += new System.EventHandler(this.coloreSfondoToolStripMenuItem_Click);
			// 
			// visualizzaToolStripMenuItem
			// 
			this.visualizzaToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.schermoInteroToolStripMenuItem,
            this.barraDiStatoToolStripMenuItem,
            this.toolStripSeparator7,
            this.barreDiScorrimentoToolStripMenuItem});
			this.visualizzaToolStripMenuItem.ForeColor = System.Drawing.SystemColors.Window;
			this.visualizzaToolStripMenuItem.Name = "visualizzaToolStripMenuItem";
			this.visualizzaToolStripMenuItem.Size = new System.Drawing.Size(69, 20);
			this.visualizzaToolStripMenuItem.Text = "Visualizza";
			// 
			// schermoInteroToolStripMenuItem
			// 
			this.schermoInteroToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control;
			this.schermoInteroToolStripMenuItem.CheckOnClick = true;
			this.schermoInteroToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText;
			this.schermoInteroToolStripMenuItem.Name = "schermoInteroToolStripMenuItem";
			this.schermoInteroToolStripMenuItem.Size = new System.Drawing.Size(181, 22);
			this.schermoInteroToolStripMenuItem.Text = "Schermo intero";
			this.schermoInteroToolStripMenuItem.Click += new System.EventHandler(this.schermoInteroToolStripMenuItem_Click);
			// 
			// barraDiStatoToolStripMenuItem
			// 
			this.barraDiStatoToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control;
			this.barraDiStatoToolStripMenuItem.Checked = true;
			this.barraDiStatoToolStripMenuItem.CheckOnClick = true;
			this.barraDiStatoToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked;
			this.barraDiStatoToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText;
			this.barraDiStatoToolStripMenuItem.Name = "barraDiStatoToolStripMenuItem";
			this.barraDiStatoToolStripMenuItem.Size = new System.Drawing.Size(181, 22);
			this.barraDiStatoToolStripMenuItem.Text = "Barra di stato";
			this.barraDiStatoToolStripMenuItem.Click += new System.EventHandler(this.barraDiStatoToolStripMenuItem_Click);
			// 
			// toolStripSeparator7
			// 
			this.toolStripSeparator7.Name = "toolStripSeparator7";
			this.toolStripSeparator7.Size = new System.Drawing.Size(178, 6);
			// 
			// barreDiScorrimentoToolStripMenuItem
			// 
			this.barreDiScorrimentoToolStripMenuItem.CheckOnClick = true;
			this.barreDiScorrimentoToolStripMenuItem.Name = "barreDiScorrimentoToolStripMenuItem";
			this.barreDiScorrimentoToolStripMenuItem.Size = new System.Drawing.Size(181, 22);
			this.barreDiScorrimentoToolStripMenuItem.Text = "Barre di scorrimento";
			this.barreDiScorrimentoToolStripMenuItem.Click += new System.EventHandler(this.barreDiScorrimentoToolStripMenuItem_Click);
			// 
			// toolStripMenuItem1
			// 
			this.toolStripMenuItem1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.guidaToolStripMenuItem,
            this.toolStripSeparator8,
            this.informazioniToolStripMenuItem});
			this.toolStripMenuItem1.ForeColor = System.Drawing.SystemColors.Window;
			this.toolStripMenuItem1.Name = "toolStripMenuItem1";
			this.toolStripMenuItem1.Size = new System.Drawing.Size(24, 20);
			this.toolStripMenuItem1.Text = "?";
			// 
			// guidaToolStripMenuItem
			// 
			this.guidaToolStripMenuItem.Name = "guidaToolStripMenuItem";
			this.guidaToolStripMenuItem.Size = new System.Drawing.Size(141, 22);
			this.guidaToolStripMenuItem.Text = "Guida";
			this.guidaToolStripMenuItem.Click += new System.EventHandler(this.guidaToolStripMenuItem_Click);
			// 
			// toolStripSeparator8
			// 
			this.toolStripSeparator8.Name = "toolStripSeparator8";
			this.toolStripSeparator8.Size = new System.Drawing.Size(138, 6);
			// 
			// informazioniToolStripMenuItem
			// 
			this.informazioniToolStripMenuItem.Name = "informazioniToolStripMenuItem";
			this.informazioniToolStripMenuItem.Size = new System.Drawing.Size(141, 22);
			this.informazioniToolStripMenuItem.Text = "Informazioni";
			this.informazioniToolStripMenuItem.Click += new System.EventHandler(this.informazioniToolStripMenuItem_Click);
			// 
			// saveFileDialog1
			// 
			this.saveFileDialog1.DefaultExt = "txt";
			this.saveFileDialog1.Filter = "File di testo|*.txt|Tutti i file|*.*";
			this.saveFileDialog1.RestoreDirectory = true;
			this.saveFileDialog1.SupportMultiDottedExtensions = true;
			this.saveFileDialog1.Title = "Notebook";
			this.saveFileDialog1.FileOk += new System.ComponentModel.CancelEventHandler(this.saveFileDialog1_FileOk);
			// 
			// openFileDialog1
			// 
			this.openFileDialog1.DefaultExt = "txt";
			this.openFileDialog1.FileName = "openFileDialog1";
			this.openFileDialog1.FileOk += new System.ComponentModel.CancelEventHandler(this.openFileDialog1_FileOk);
			// 
			// printDialog1
			// 
			this.printDialog1.UseEXDialog = true;
			// 
			// Form1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(495, 275);
			this.Controls.Add(this.panel1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MinimumSize = new System.Drawing.Size(353, 199);
			this.Name = "Form1";
			this.Text = "Notebook";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form1_FormClosing);
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.statusStrip1.ResumeLayout(false);
			this.statusStrip1.PerformLayout();
			this.menuStrip1.ResumeLayout(false);
			this.menuStrip1.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
