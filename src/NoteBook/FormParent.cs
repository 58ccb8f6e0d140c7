/*
 * Main MDI window that hosts FormRecord children. Its menu opens a blank record or one read from
 * an .ntr file. Save and Save As go to the active child and are enabled only while a child is
 * active. Both the Exit menu item and the window's Closing event go through Exit for a yes/no
 * confirmation. The exiting flag lets the close that Application.Exit starts go through without
 * asking again.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;

namespace NoteBook {
	/// <summary>
	/// Notebook's main form
	/// </summary>
	public class FormParent : System.Windows.Forms.Form {
		private System.Windows.Forms.MainMenu mainMenu;
		private System.Windows.Forms.MenuItem menuRecord;
		private System.Windows.Forms.MenuItem menuNew;
		private System.Windows.Forms.MenuItem menuOpen;
		private System.Windows.Forms.MenuItem menuSave;
		private System.Windows.Forms.MenuItem menuSaveAs;
		private System.Windows.Forms.MenuItem menuExit;
		private System.Windows.Forms.MenuItem menuSeparator1;
		private System.Windows.Forms.MenuItem menuSeparator2;
		private System.Windows.Forms.MenuItem menuHelp;
		private System.Windows.Forms.MenuItem menuAbout;
		private System.ComponentModel.Container components = null;
		// Set once exit is confirmed: Application.Exit raises Closing, which calls Exit again.
		private bool exiting = false;
		
		public FormParent() {
			InitializeComponent();
		}
		
		protected override void Dispose( bool disposing ) {
			if( disposing )	{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent() {
			this.mainMenu = new System.Windows.Forms.MainMenu();
			this.menuRecord = new System.Windows.Forms.MenuItem();
			this.menuNew = new System.Windows.Forms.MenuItem();
			this.menuOpen = new System.Windows.Forms.MenuItem();
			this.menuSeparator1 = new System.Windows.Forms.MenuItem();
			this.menuSave = new System.Windows.Forms.MenuItem();
			this.menuSaveAs = new System.Windows.Forms.MenuItem();
			this.menuSeparator2 = new System.Windows.Forms.MenuItem();
			this.menuExit = new System.Windows.Forms.MenuItem();
			this.menuHelp = new System.Windows.Forms.MenuItem();
			this.menuAbout = new System.Windows.Forms.MenuItem();
			this.mainMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																				  this.menuRecord,
																				  this.menuHelp});
			this.menuRecord.Index = 0;
			this.menuRecord.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																					this.menuNew,
																					this.menuOpen,
																					this.menuSeparator1,
																					this.menuSave,
																					this.menuSaveAs,
																					this.menuSeparator2,
																					this.menuExit});
			this.menuRecord.Text = "&Запись";
			this.menuNew.Index = 0;
			this.menuNew.Text = "&Новая";
			this.menuNew.Click += new System.EventHandler(this.menuNew_Click);
			this.menuOpen.Index = 1;
			this.menuOpen.Text = "Открыть";
			this.menuOpen.Click += new System.EventHandler(this.menuOpen_Click);
			this.menuSeparator1.Index = 2;
			this.menuSeparator1.Text = "-";
			this.menuSave.Enabled = false;
			this.menuSave.Index = 3;
			this.menuSave.Text = "&Сохранить";
			this.menuSave.Click += new System.EventHandler(this.menuSave_Click);
			this.menuSaveAs.Enabled = false;
			this.menuSaveAs.Index = 4;
			this.menuSaveAs.Text = "&Сохранить как";
			this.menuSaveAs.Click += new System.EventHandler(this.menuSaveAs_Click);
			this.menuSeparator2.Index = 5;
			this.menuSeparator2.Text = "-";
			this.menuExit.Index = 6;
			this.menuExit.Text = "&Выход";
			this.menuExit.Click += new System.EventHandler(this.menuExit_Click);
			this.menuHelp.Index = 1;
			this.menuHelp.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																					  this.menuAbout});
			this.menuHelp.Text = "Справка";
			this.menuAbout.Index = 0;
			this.menuAbout.Text = "О про&грамме";
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(632, 433);
			this.IsMdiContainer = true;
			this.Menu = this.mainMenu;
			this.MinimumSize = new System.Drawing.Size(320, 240);
			this.Name = "FormParent";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "NoteBook";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormParent_Closing);
			this.MdiChildActivate += new System.EventHandler(this.FormParent_MdiChildActivate);
			this.Load += new System.EventHandler(this.FormParent_Load);

		}
		
		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() {
			// Runs the message loop until the form closes or Application.Exit is called.
			Application.Run(new FormParent());
		}

		/// <summary>
		/// Exit from notebook
		/// </summary>
		private void Exit() { 
			// A repeated call returns without a prompt; exiting stays true, so the Closing handler
			// lets the close go on.
			if(exiting)
				return;

			string sMessageBoxText = "Would you like close NoteBook?";

			string sCaption = "Close NoteBook";

			MessageBoxButtons buttons = MessageBoxButtons.YesNo;

			DialogResult result;


			// Display message box 
			result = MessageBox.Show(this, sMessageBoxText, sCaption, 

			buttons, MessageBoxIcon.Question);

	
			// Do something with result
 if ( result == DialogResult.Yes )
  {
  	// Must be set before Application.Exit, or the Closing handler it raises would cancel the exit.
  	exiting = true;
  	Application.Exit();
  }
}
 
    
		/// <summary>
		/// A new child starts with an empty Filename, so its first save goes through Save As.
		/// </summary>
		private void menuNew_Click(object sender, System.EventArgs e) {
			FormRecord form = new FormRecord();
			form.MdiParent = this;
			form.Show();			
		}

		private void menuOpen_Click(object sender, System.EventArgs e) {
			OpenFileDialog openFileDlg = new OpenFileDialog();
			openFileDlg.Filter = "Notebook record files (*.ntr)|*.ntr";
			
			if( openFileDlg.ShowDialog() == DialogResult.OK ) {
				Stream openStream = null;
				try {
						openStream = File.OpenRead(openFileDlg.FileName);
						BinaryFormatter binaryFormatter = new BinaryFormatter();
						// With the binder set, a file holding any type outside the record types
						// throws, and the catch below handles it.
						binaryFormatter.Binder = new NotebookRecordBinder();
						FormRecord form = new FormRecord();
						form.MdiParent = this;
						// A root object that is not a NotebookRecord fails this cast and lands in
						// the same catch.
						form.SetRecord((NotebookRecord) binaryFormatter.Deserialize(openStream));
						// Set after SetRecord; the Filename setter also retitles the child to the
						// file's name.
						form.Filename = openFileDlg.FileName;
						form.Show();
					} catch (Exception) {
						// A damaged or unreadable file gives the message and opens nothing.
						MessageBox.Show("File open error...", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
					} finally {
						// The stream stays null when File.OpenRead threw, so there is nothing to
						// close.
						if(openStream != null)
							openStream.Close();
					}
				
			}
		}

		private void menuExit_Click(object sender, System.EventArgs e) {
			Exit();
		}

		private void menuSave_Click(object sender, System.EventArgs e)  {
			// Save is enabled only while a child is active, and every child this form creates is a
			// FormRecord.
			FormRecord form = ActiveMdiChild as FormRecord;
			// A record never saved goes through Save As, as its own Save button sends it.
			if(form.Filename == String.Empty) {
				form.RecordSaveAs();
			} else {
				form.RecordSave();
			}
		}

		private void menuSaveAs_Click(object sender, System.EventArgs e) {
			(ActiveMdiChild as FormRecord).RecordSaveAs();
		}

		/// <summary>
		/// Also fires when the last child closes, with ActiveMdiChild null, so both save items turn
		/// off again.
		/// </summary>
		private void FormParent_MdiChildActivate(object sender, System.EventArgs e) { 
			if(ActiveMdiChild == null) {
				menuSave.Enabled = false;
				menuSaveAs.Enabled = false;
			} else {
				menuSave.Enabled = true;
				menuSaveAs.Enabled = true;
			}
		}

		/// <summary>
		/// Closing from the window's close box goes through the same confirmation as the menu.
		/// </summary>
		private void FormParent_Closing(object sender, System.ComponentModel.CancelEventArgs e) {
			Exit();
			// No keeps the window open.
			e.Cancel = !exiting;
		}

		private void FormParent_Load(object sender, System.EventArgs e) {

		}
	}// end of FormParent 
}// end of namespace NoteBook 
