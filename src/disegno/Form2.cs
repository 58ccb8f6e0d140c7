/*
 * Builds the help window: a single label, docked to fill it, holds the fixed text describing the
 * menu commands.
 */
using System;
using System.Windows.Forms;

namespace disegno
{
	/// <summary>
	/// Finestra della Guida: descrive i comandi dei menu.
	/// </summary>
	public class Form2 : System.Windows.Forms.Form
	{
		public System.Windows.Forms.Label label1;

		public Form2()
		{
			InitializeComponent();
		}

		public void InitializeComponent()
		{
			this.label1 = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label1.Name = "label1";
			this.label1.Padding = new System.Windows.Forms.Padding(6);
			this.label1.Text =
				"File\r\n" +
				"  Nuovo: svuota il foglio.\r\n" +
				"  Apri...: apre un file di testo.\r\n" +
				"  Salva: salva il testo nel file aperto.\r\n" +
				"  Salva con nome...: salva il testo in un nuovo file.\r\n" +
				"  Stampa...: apre la finestra di stampa.\r\n" +
				"  Esci: chiude Notebook.\r\n" +
				"  Se il testo differisce dal file, viene chiesto se salvare le modifiche.\r\n\r\n" +
				"Modifica\r\n" +
				"  Annulla, Taglia, Copia, Incolla, Elimina e Seleziona tutto agiscono sul testo.\r\n" +
				"  Ora/Data aggiunge la data e l'ora in fondo al testo.\r\n\r\n" +
				"Formato\r\n" +
				"  Carattere..., A capo automatico, Colore testo... e Colore sfondo...\r\n\r\n" +
				"Visualizza\r\n" +
				"  Schermo intero, Barra di stato (linee e caratteri) e Barre di scorrimento.";
			// 
			// Form2
			// 
			this.ClientSize = new System.Drawing.Size(420, 300);
			this.Controls.Add(this.label1);
			this.Name = "Form2";
			this.ShowIcon = false;
			this.Text = "Guida";
			this.ResumeLayout(false);
		}
	}
}
