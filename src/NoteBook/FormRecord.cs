/*
 * One editor window for a single notebook record. A new form starts with an empty file name;
 * SetRecord fills the controls from a loaded record. RecordSave copies the controls into _record
 * and serializes it to the current file. RecordSaveAs first asks for a file name, and RecordDelete
 * removes the file and closes the form. The combo box and the TrackBar each update the other, so
 * both always show the same priority.
 */
using System;
using System.IO;
using System.Collections;
using System.ComponentModel;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using System.Drawing;

namespace NoteBook {
	/// <summary>
	/// Notebook form class
	/// </summary>
	public class FormRecord : System.Windows.Forms.Form {
		private ArrayList leaks;

		private System.Windows.Forms.Button btnDelete;
		private System.Windows.Forms.Button btnSave;
		private System.Windows.Forms.Label lblData;
		private System.Windows.Forms.TextBox txtCaption;
 		private System.Windows.Forms.DateTimePicker dateRecord;
		private System.Windows.Forms.TabControl tbControl;
		private System.Windows.Forms.TabPage tbPageProperty;
		private System.Windows.Forms.Button btColorChange;
		private System.Windows.Forms.Label lbColor;
		private System.Windows.Forms.GroupBox grPriority;
		private System.Windows.Forms.TrackBar trPriority;
		private System.Windows.Forms.ComboBox cbPriority;
		private System.Windows.Forms.TabPage tabPageText;
		private System.Windows.Forms.RichTextBox richTextBox;
		private System.Windows.Forms.Panel pnlTop;
		private System.Windows.Forms.Splitter splitter;
		private System.Windows.Forms.Panel pnlBottom;

		private System.ComponentModel.Container components;

		// File name notebook record file (*.ntr)
		string _filename;
		/// <summary>
		/// Default structs; only their copies inside _record are changed later.
		/// </summary>
		Data _recordData;
		Service _recordService;
		NotebookRecord _record;

		public FormRecord() {
			InitializeComponent();
			_filename = String.Empty;
			// Data and Service are structs, so the record gets its own copies, and saves change
			// _record's fields, not _recordData or _recordService.
			_record = new NotebookRecord(_recordData, _recordService);
			leaks = new ArrayList();
		}

		/// <summary>
		/// Filename property
		/// </summary>
		public string Filename {
			get {
					return _filename;
			}
			// The title is the text after the last backslash, e.g. "C:\notes\a.ntr" gives "a.ntr";
			// with no backslash LastIndexOf gives -1 and the whole name is used.
			set {
					_filename = value;
					// set form title to file name
					// file name format : "path\name.ext"
					this.Text = _filename.Substring(_filename.LastIndexOf('\\')+1).ToString();
				}
		}
		protected override void Dispose( bool disposing ) {
			if( disposing ) 	{
				if (components != null) 	{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent() {
			this.pnlTop = new System.Windows.Forms.Panel();
			this.btnDelete = new System.Windows.Forms.Button();
			this.btnSave = new System.Windows.Forms.Button();
			this.lblData = new System.Windows.Forms.Label();
			this.txtCaption = new System.Windows.Forms.TextBox();
			this.dateRecord = new System.Windows.Forms.DateTimePicker();
			this.splitter = new System.Windows.Forms.Splitter();
			this.pnlBottom = new System.Windows.Forms.Panel();
			this.tbControl = new System.Windows.Forms.TabControl();
			this.tbPageProperty = new System.Windows.Forms.TabPage();
			this.btColorChange = new System.Windows.Forms.Button();
			this.lbColor = new System.Windows.Forms.Label();
			this.grPriority = new System.Windows.Forms.GroupBox();
			this.trPriority = new System.Windows.Forms.TrackBar();
			this.cbPriority = new System.Windows.Forms.ComboBox();
			this.tabPageText = new System.Windows.Forms.TabPage();
			this.richTextBox = new System.Windows.Forms.RichTextBox();
			this.pnlTop.SuspendLayout();
			this.pnlBottom.SuspendLayout();
			this.tbControl.SuspendLayout();
			this.tbPageProperty.SuspendLayout();
			this.grPriority.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.trPriority)).BeginInit();
			this.tabPageText.SuspendLayout();
			this.SuspendLayout();
			this.pnlTop.Controls.Add(this.btnDelete);
			this.pnlTop.Controls.Add(this.btnSave);
			this.pnlTop.Controls.Add(this.lblData);
			this.pnlTop.Controls.Add(this.txtCaption);
			this.pnlTop.Controls.Add(this.dateRecord);
			this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlTop.Location = new System.Drawing.Point(0, 0);
			this.pnlTop.Name = "pnlTop";
			this.pnlTop.Size = new System.Drawing.Size(322, 112);
			this.pnlTop.TabIndex = 0;
			this.pnlTop.Paint += new System.Windows.Forms.PaintEventHandler(this.pnlTop_Paint);
			this.btnDelete.Enabled = false;
			this.btnDelete.Location = new System.Drawing.Point(240, 68);
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.Size = new System.Drawing.Size(70, 23);
			this.btnDelete.TabIndex = 11;
			this.btnDelete.Text = "Delete";
			this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
			this.btnSave.Location = new System.Drawing.Point(160, 68);
			this.btnSave.Name = "btnSave";
			this.btnSave.Size = new System.Drawing.Size(70, 23);
			this.btnSave.TabIndex = 10;
			this.btnSave.Text = "Save";
			this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
			this.lblData.Location = new System.Drawing.Point(72, 38);
			this.lblData.Name = "lblData";
			this.lblData.Size = new System.Drawing.Size(32, 16);
			this.lblData.TabIndex = 7;
			this.lblData.Text = "Date";
			this.txtCaption.Location = new System.Drawing.Point(8, 4);
			this.txtCaption.Name = "txtCaption";
			this.txtCaption.Size = new System.Drawing.Size(304, 20);
			this.txtCaption.TabIndex = 8;
			this.txtCaption.Text = "";
			this.dateRecord.Location = new System.Drawing.Point(120, 36);
			this.dateRecord.Name = "dateRecord";
			this.dateRecord.Size = new System.Drawing.Size(192, 20);
			this.dateRecord.TabIndex = 9;
			this.dateRecord.ValueChanged += new System.EventHandler(this.dateRecord_ValueChanged);
			this.splitter.BackColor = System.Drawing.Color.Black;
			this.splitter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.splitter.Dock = System.Windows.Forms.DockStyle.Top;
			this.splitter.Location = new System.Drawing.Point(0, 112);
			this.splitter.Name = "splitter";
			this.splitter.Size = new System.Drawing.Size(322, 3);
			this.splitter.TabIndex = 1;
			this.splitter.TabStop = false;
			this.pnlBottom.Controls.Add(this.tbControl);
			this.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlBottom.Location = new System.Drawing.Point(0, 115);
			this.pnlBottom.Name = "pnlBottom";
			this.pnlBottom.Size = new System.Drawing.Size(322, 148);
			this.pnlBottom.TabIndex = 2;
			this.tbControl.Controls.Add(this.tbPageProperty);
			this.tbControl.Controls.Add(this.tabPageText);
			this.tbControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tbControl.Location = new System.Drawing.Point(0, 0);
			this.tbControl.Name = "tbControl";
			this.tbControl.SelectedIndex = 0;
			this.tbControl.Size = new System.Drawing.Size(322, 148);
			this.tbControl.TabIndex = 15;
			this.tbPageProperty.Controls.Add(this.btColorChange);
			this.tbPageProperty.Controls.Add(this.lbColor);
			this.tbPageProperty.Controls.Add(this.grPriority);
			this.tbPageProperty.Location = new System.Drawing.Point(4, 22);
			this.tbPageProperty.Name = "tbPageProperty";
			this.tbPageProperty.Size = new System.Drawing.Size(314, 122);
			this.tbPageProperty.TabIndex = 0;
			this.tbPageProperty.Text = "Property";
			this.btColorChange.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, ((System.Byte)(204)));
			this.btColorChange.Location = new System.Drawing.Point(64, 7);
			this.btColorChange.Name = "btColorChange";
			this.btColorChange.Size = new System.Drawing.Size(28, 24);
			this.btColorChange.TabIndex = 2;
			this.btColorChange.Text = "...";
			this.btColorChange.Click += new System.EventHandler(this.btColorChange_Click);
			this.lbColor.Location = new System.Drawing.Point(12, 11);
			this.lbColor.Name = "lbColor";
			this.lbColor.Size = new System.Drawing.Size(40, 16);
			this.lbColor.TabIndex = 1;
			this.lbColor.Text = "Color";
			this.grPriority.Controls.Add(this.trPriority);
			this.grPriority.Controls.Add(this.cbPriority);
			this.grPriority.Location = new System.Drawing.Point(8, 40);
			this.grPriority.Name = "grPriority";
			this.grPriority.Size = new System.Drawing.Size(296, 72);
			this.grPriority.TabIndex = 0;
			this.grPriority.TabStop = false;
			this.grPriority.Text = "Priority";
			this.grPriority.Enter += new System.EventHandler(this.grPriority_Enter);
			this.trPriority.LargeChange = 25;
			this.trPriority.Location = new System.Drawing.Point(167, 23);
			this.trPriority.Maximum = 100;
			this.trPriority.Name = "trPriority";
			this.trPriority.SmallChange = 25;
			this.trPriority.TabIndex = 1;
			this.trPriority.TickFrequency = 25;
			this.trPriority.Value = 50;
			this.trPriority.ValueChanged += new System.EventHandler(this.trPriority_ValueChanged);
			this.cbPriority.Cursor = System.Windows.Forms.Cursors.Default;
			this.cbPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cbPriority.Items.AddRange(new object[] {
															"Наивысшая",
															"Высокая",
															"Средняя",
															"Низкая",
															"Нулевая"});
			this.cbPriority.Location = new System.Drawing.Point(17, 24);
			this.cbPriority.Name = "cbPriority";
			this.cbPriority.Size = new System.Drawing.Size(121, 21);
			this.cbPriority.TabIndex = 0;
			this.cbPriority.SelectionChangeCommitted += new System.EventHandler(this.cbPriority_SelectionChangeCommitted);
			this.tabPageText.Controls.Add(this.richTextBox);
			this.tabPageText.Location = new System.Drawing.Point(4, 22);
			this.tabPageText.Name = "tabPageText";
			this.tabPageText.Size = new System.Drawing.Size(314, 122);
			this.tabPageText.TabIndex = 1;
			this.tabPageText.Text = "Text";
			this.tabPageText.Visible = false;
			this.richTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.richTextBox.Location = new System.Drawing.Point(0, 0);
			this.richTextBox.Name = "richTextBox";
			this.richTextBox.Size = new System.Drawing.Size(314, 122);
			this.richTextBox.TabIndex = 0;
			this.richTextBox.Text = "";
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(322, 263);
			this.Controls.Add(this.pnlBottom);
			this.Controls.Add(this.splitter);
			this.Controls.Add(this.pnlTop);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Name = "FormRecord";
			this.Text = "Noname Record";
			this.Load += new System.EventHandler(this.FormRecord_Load);
			this.pnlTop.ResumeLayout(false);
			this.pnlBottom.ResumeLayout(false);
			this.tbControl.ResumeLayout(false);
			this.tbPageProperty.ResumeLayout(false);
			this.grPriority.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.trPriority)).EndInit();
			this.tabPageText.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		/// <summary>
		/// ComboBox for priority change event handler
		/// </summary>
		private void cbPriority_SelectionChangeCommitted(object sender, System.EventArgs e) {
			// Maps list position to priority value, e.g. index 1 gives 75; setting the TrackBar
			// raises its ValueChanged, which selects the same index again.
			switch(cbPriority.SelectedIndex) {
				case 0 : trPriority.Value = (int)DataRecordPriority.Highest;
					break;
				case 1 : trPriority.Value = (int)DataRecordPriority.Hight;
					break;
				case 2 : trPriority.Value = (int)DataRecordPriority.Medium;
					break;
				case 3 : trPriority.Value = (int)DataRecordPriority.Low;
					break;
				case 4 : trPriority.Value = (int)DataRecordPriority.Zero;
					break;
				default:	;
					break;
			}
		}

		/// <summary>
		/// TrackBar for priority change event handler
		/// </summary>
		private void trPriority_ValueChanged(object sender, System.EventArgs e) {
			// TrackBar positions between the five steps, such as 40, match no case and leave the
			// combo box unchanged.
			switch(trPriority.Value) {
				case (int)DataRecordPriority.Highest : cbPriority.SelectedIndex = 0;
					break;
				case (int)DataRecordPriority.Hight : cbPriority.SelectedIndex = 1;
					break;
				case (int)DataRecordPriority.Medium : cbPriority.SelectedIndex = 2;
					break;
				case (int)DataRecordPriority.Low : cbPriority.SelectedIndex = 3;
					break;
				case (int)DataRecordPriority.Zero : cbPriority.SelectedIndex = 4;
					break;
			}
		}

		/// <summary>
		/// Color change button event handler
		/// </summary>
		private void btColorChange_Click(object sender, System.EventArgs e) {
			// change color
			ColorDialog color = new ColorDialog();

			// Only OK changes the color; RecordSave stores it as an ARGB int.
			if(color.ShowDialog() ==  DialogResult.OK) {
				SolidBrush br=new SolidBrush(color.Color);
				this.leaks.Add(br); 
				pnlTop.BackColor = color.Color;
			}
		}

		/// <summary>
		/// Delete button event handler
		/// </summary>
		private void btnDelete_Click(object sender, System.EventArgs e)	{
			RecordDelete();
		}

		/// <summary>
		/// Save button event handler
		/// </summary>
		private void btnSave_Click(object sender, System.EventArgs e) {
			// An empty file name means the record was never saved, so the user picks a file first.
			if(this._filename == String.Empty ) {
				RecordSaveAs();
			} else {
				RecordSave();
			}
			// A cancelled Save As leaves no file to delete.
			btnDelete.Enabled = _filename != String.Empty;
		}

		/// <summary>
		/// Sets record to form
		/// </summary>
		/// <param name="r">Notebook for read record from</param>
		public void SetRecord(NotebookRecord r) {
			//fill form
			txtCaption.Text = r.DataRecord.Caption;
			// The DateTimePicker throws for a date outside its MinDate to MaxDate range.
			dateRecord.Value = r.DataRecord.Date;
			richTextBox.Text = r.DataRecord.Text;
			// Raises ValueChanged, which sets the matching combo box entry; a value outside 0 to
			// 100 throws.
			trPriority.Value = (int)r.DataRecord.Priority;
			
			// fill service info
			pnlTop.BackColor = Color.FromArgb(r.ServiceRecord.Color);
			// Restores the position saved by RecordSave.
			splitter.SplitPosition = r.ServiceRecord.Splitter;
			
			// fill other
			btnDelete.Enabled = true;
		}

		/// <summary>
		/// Saves record to file
		/// </summary>
		public void RecordSave() {
			// Data
			_record.DataRecord.Caption = txtCaption.Text;
			_record.DataRecord.Date = dateRecord.Value;
			_record.DataRecord.Text = richTextBox.Text;

			_record.DataRecord.Priority = (DataRecordPriority)trPriority.Value;
			
			// Service

			_record.ServiceRecord.Color = pnlTop.BackColor.ToArgb();
			_record.ServiceRecord.Splitter = splitter.SplitPosition;
			
			// Save file
			Stream saveStream = File.Create(_filename);
			BinaryFormatter binaryFormatter = new BinaryFormatter();
			
			binaryFormatter.Serialize(saveStream, _record);			
			saveStream.Close();
		}

		/// <summary>
		/// Saves record to new file
		/// </summary>
		public void RecordSaveAs() {
			// Save file dialog
			SaveFileDialog saveFileDlg = new SaveFileDialog(); 
			saveFileDlg.Filter = "Notebook record files (*.ntr)|*.ntr";

			// OK?
			if(saveFileDlg.ShowDialog() == DialogResult.OK) {
				// Set before RecordSave because it writes to _filename; a cancelled dialog leaves
				// the name and file unchanged.
				this.Filename = saveFileDlg.FileName;
				this.RecordSave();
			}		
		}

		/// <summary>
		/// Deletes record
		/// </summary>
		public void RecordDelete() {
			// Sure?
			if(MessageBox.Show("Would you like delete this record?", "Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.OK) {
				// Delete is enabled only after a load or a save that set a file name.
				File.Delete(_filename);
				// Closing this child makes the parent disable Save items if no child remains
				// active.
				this.Close();
			}
		}

		private void pnlTop_Paint(object sender, System.Windows.Forms.PaintEventArgs e) {
		}

		private void FormRecord_Load(object sender, System.EventArgs e) {
		}

		private void grPriority_Enter(object sender, System.EventArgs e) {

		}

		private void dateRecord_ValueChanged(object sender, System.EventArgs e) {
		}
	}// end of FormRecord
}// end of namespace 
