namespace Notebook
{
    partial class fNoteShow
    {
        /// <summary>
        /// Обязательная переменная конструктора.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Освободить все используемые ресурсы.
        /// </summary>
        /// <param name="disposing">истинно, если управляемый ресурс должен быть удален; иначе ложно.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Код, автоматически созданный конструктором форм Windows

        /// <summary>
        /// Требуемый метод для поддержки конструктора — не изменяйте 
        /// содержимое этого метода с помощью редактора кода.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(fNoteShow));
            this.timerShow = new System.Windows.Forms.Timer(this.components);
            this.timerOpacity = new System.Windows.Forms.Timer(this.components);
            this.lHeader = new System.Windows.Forms.Label();
            this.cmenuNote = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.miPin = new System.Windows.Forms.ToolStripMenuItem();
            this.копироватьВБуферToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.редактироватьНаМестеToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.редактироватьНапоминаниеToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.выбратьЦветToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.закрытьToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.chkPin = new System.Windows.Forms.CheckBox();
            this.ilButtons = new System.Windows.Forms.ImageList(this.components);
            this.bCopy = new System.Windows.Forms.Button();
            this.bClose = new System.Windows.Forms.Button();
            this.ilClose = new System.Windows.Forms.ImageList(this.components);
            this.lBagroundPanel = new System.Windows.Forms.Label();
            this.tbText = new System.Windows.Forms.TextBox();
            this.lText = new System.Windows.Forms.Label();
            this.bEdit = new System.Windows.Forms.Button();
            this.dlgSetColor = new System.Windows.Forms.ColorDialog();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.bClock = new System.Windows.Forms.Button();
            this.bSaveClock = new System.Windows.Forms.Button();
            this.bColor = new System.Windows.Forms.Button();
            this.bSave = new System.Windows.Forms.Button();
            this.panClock = new System.Windows.Forms.Panel();
            this.chkPinned = new System.Windows.Forms.CheckBox();
            this.label4 = new System.Windows.Forms.Label();
            this.cbRemindIntervalValue = new System.Windows.Forms.ComboBox();
            this.numRemindInterval = new System.Windows.Forms.NumericUpDown();
            this.numReminds = new System.Windows.Forms.NumericUpDown();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.dtpTime = new System.Windows.Forms.DateTimePicker();
            this.dtpDate = new System.Windows.Forms.DateTimePicker();
            this.label1 = new System.Windows.Forms.Label();
            this.panView = new System.Windows.Forms.Panel();
            this.panEditClock = new System.Windows.Forms.Panel();
            this.panEditText = new System.Windows.Forms.Panel();
            this.cmenuNote.SuspendLayout();
            this.panClock.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numRemindInterval)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numReminds)).BeginInit();
            this.panView.SuspendLayout();
            this.panEditClock.SuspendLayout();
            this.panEditText.SuspendLayout();
            this.SuspendLayout();
            // 
            // timerShow
            // 
            this.timerShow.Enabled = true;
            this.timerShow.Interval = 1000;
            this.timerShow.Tick += new System.EventHandler(this.timerShow_Tick);
            // 
            // timerOpacity
            // 
            this.timerOpacity.Tick += new System.EventHandler(this.timerOpacity_Tick);
            // 
            // lHeader
            // 
            this.lHeader.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.lHeader.BackColor = System.Drawing.Color.Khaki;
            this.lHeader.ContextMenuStrip = this.cmenuNote;
            this.lHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lHeader.ForeColor = System.Drawing.Color.Black;
            this.lHeader.Location = new System.Drawing.Point(1, 1);
            this.lHeader.Name = "lHeader";
            this.lHeader.Size = new System.Drawing.Size(450, 25);
            this.lHeader.TabIndex = 1;
            this.lHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lHeader.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lHeader_MouseDown);
            this.lHeader.MouseMove += new System.Windows.Forms.MouseEventHandler(this.lHeader_MouseMove);
            // 
            // cmenuNote
            // 
            this.cmenuNote.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miPin,
            this.копироватьВБуферToolStripMenuItem,
            this.редактироватьНаМестеToolStripMenuItem,
            this.редактироватьНапоминаниеToolStripMenuItem,
            this.выбратьЦветToolStripMenuItem,
            this.toolStripSeparator1,
            this.закрытьToolStripMenuItem});
            this.cmenuNote.Name = "cmenuNote";
            this.cmenuNote.Size = new System.Drawing.Size(234, 142);
            // 
            // miPin
            // 
            this.miPin.Image = ((System.Drawing.Image)(resources.GetObject("miPin.Image")));
            this.miPin.Name = "miPin";
            this.miPin.Size = new System.Drawing.Size(233, 22);
            this.miPin.Text = "Прикрепить";
            this.miPin.Click += new System.EventHandler(this.miPin_Click);
            // 
            // копироватьВБуферToolStripMenuItem
            // 
            this.копироватьВБуферToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("копироватьВБуферToolStripMenuItem.Image")));
            this.копироватьВБуферToolStripMenuItem.Name = "копироватьВБуферToolStripMenuItem";
            this.копироватьВБуферToolStripMenuItem.Size = new System.Drawing.Size(233, 22);
            this.копироватьВБуферToolStripMenuItem.Text = "Копировать в буфер";
            this.копироватьВБуферToolStripMenuItem.Click += new System.EventHandler(this.копироватьВБуферToolStripMenuItem_Click);
            // 
            // редактироватьНаМестеToolStripMenuItem
            // 
            this.редактироватьНаМестеToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("редактироватьНаМестеToolStripMenuItem.Image")));
            this.редактироватьНаМестеToolStripMenuItem.Name = "редактироватьНаМестеToolStripMenuItem";
            this.редактироватьНаМестеToolStripMenuItem.Size = new System.Drawing.Size(233, 22);
            this.редактироватьНаМестеToolStripMenuItem.Text = "Редактировать на месте";
            this.редактироватьНаМестеToolStripMenuItem.Click += new System.EventHandler(this.редактироватьНаМестеToolStripMenuItem_Click);
            // 
            // редактироватьНапоминаниеToolStripMenuItem
            // 
            this.редактироватьНапоминаниеToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("редактироватьНапоминаниеToolStripMenuItem.Image")));
            this.редактироватьНапоминаниеToolStripMenuItem.Name = "редактироватьНапоминаниеToolStripMenuItem";
            this.редактироватьНапоминаниеToolStripMenuItem.Size = new System.Drawing.Size(233, 22);
            this.редактироватьНапоминаниеToolStripMenuItem.Text = "Редактировать напоминание";
            this.редактироватьНапоминаниеToolStripMenuItem.Click += new System.EventHandler(this.редактироватьНапоминаниеToolStripMenuItem_Click);
            // 
            // выбратьЦветToolStripMenuItem
            // 
            this.выбратьЦветToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("выбратьЦветToolStripMenuItem.Image")));
            this.выбратьЦветToolStripMenuItem.Name = "выбратьЦветToolStripMenuItem";
            this.выбратьЦветToolStripMenuItem.Size = new System.Drawing.Size(233, 22);
            this.выбратьЦветToolStripMenuItem.Text = "Выбрать цвет";
            this.выбратьЦветToolStripMenuItem.Click += new System.EventHandler(this.выбратьЦветToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(230, 6);
            // 
            // закрытьToolStripMenuItem
            // 
            this.закрытьToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("закрытьToolStripMenuItem.Image")));
            this.закрытьToolStripMenuItem.Name = "закрытьToolStripMenuItem";
            this.закрытьToolStripMenuItem.Size = new System.Drawing.Size(233, 22);
            this.закрытьToolStripMenuItem.Text = "Закрыть";
            this.закрытьToolStripMenuItem.Click += new System.EventHandler(this.bClose_Click);
            // 
            // chkPin
            // 
            this.chkPin.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkPin.Appearance = System.Windows.Forms.Appearance.Button;
            this.chkPin.BackColor = System.Drawing.Color.Khaki;
            this.chkPin.FlatAppearance.BorderColor = System.Drawing.Color.Black;
            this.chkPin.FlatAppearance.BorderSize = 0;
            this.chkPin.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkPin.ImageIndex = 8;
            this.chkPin.ImageList = this.ilButtons;
            this.chkPin.Location = new System.Drawing.Point(418, 2);
            this.chkPin.Name = "chkPin";
            this.chkPin.Size = new System.Drawing.Size(32, 32);
            this.chkPin.TabIndex = 2;
            this.chkPin.UseVisualStyleBackColor = false;
            this.chkPin.CheckedChanged += new System.EventHandler(this.chkPin_CheckedChanged);
            // 
            // ilButtons
            // 
            this.ilButtons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilButtons.ImageStream")));
            this.ilButtons.TransparentColor = System.Drawing.Color.Transparent;
            this.ilButtons.Images.SetKeyName(0, "clock.gif");
            this.ilButtons.Images.SetKeyName(1, "clock_on.gif");
            this.ilButtons.Images.SetKeyName(2, "color.gif");
            this.ilButtons.Images.SetKeyName(3, "color_on.gif");
            this.ilButtons.Images.SetKeyName(4, "copy.gif");
            this.ilButtons.Images.SetKeyName(5, "copy_on.gif");
            this.ilButtons.Images.SetKeyName(6, "edit.gif");
            this.ilButtons.Images.SetKeyName(7, "edit_on.gif");
            this.ilButtons.Images.SetKeyName(8, "pin.gif");
            this.ilButtons.Images.SetKeyName(9, "pin_on.gif");
            this.ilButtons.Images.SetKeyName(10, "save.gif");
            this.ilButtons.Images.SetKeyName(11, "save_on.gif");
            // 
            // bCopy
            // 
            this.bCopy.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bCopy.BackColor = System.Drawing.Color.Khaki;
            this.bCopy.FlatAppearance.BorderSize = 0;
            this.bCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bCopy.ImageIndex = 4;
            this.bCopy.ImageList = this.ilButtons;
            this.bCopy.Location = new System.Drawing.Point(0, 0);
            this.bCopy.Name = "bCopy";
            this.bCopy.Size = new System.Drawing.Size(32, 32);
            this.bCopy.TabIndex = 3;
            this.toolTip1.SetToolTip(this.bCopy, "Копировать в буфер обмена");
            this.bCopy.UseVisualStyleBackColor = false;
            this.bCopy.Click += new System.EventHandler(this.bCopy_Click);
            this.bCopy.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bCopy.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // bClose
            // 
            this.bClose.BackColor = System.Drawing.Color.Khaki;
            this.bClose.FlatAppearance.BorderColor = System.Drawing.Color.Khaki;
            this.bClose.FlatAppearance.BorderSize = 0;
            this.bClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Khaki;
            this.bClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Khaki;
            this.bClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bClose.ImageIndex = 0;
            this.bClose.ImageList = this.ilClose;
            this.bClose.Location = new System.Drawing.Point(1, 1);
            this.bClose.Name = "bClose";
            this.bClose.Size = new System.Drawing.Size(16, 16);
            this.bClose.TabIndex = 5;
            this.toolTip1.SetToolTip(this.bClose, "Закрыть заметку");
            this.bClose.UseVisualStyleBackColor = false;
            this.bClose.Click += new System.EventHandler(this.bClose_Click);
            this.bClose.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bClose.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // ilClose
            // 
            this.ilClose.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilClose.ImageStream")));
            this.ilClose.TransparentColor = System.Drawing.Color.Transparent;
            this.ilClose.Images.SetKeyName(0, "cancel.gif");
            this.ilClose.Images.SetKeyName(1, "cancel_on.gif");
            // 
            // lBagroundPanel
            // 
            this.lBagroundPanel.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lBagroundPanel.BackColor = System.Drawing.Color.Khaki;
            this.lBagroundPanel.Location = new System.Drawing.Point(1, 1);
            this.lBagroundPanel.Name = "lBagroundPanel";
            this.lBagroundPanel.Size = new System.Drawing.Size(450, 352);
            this.lBagroundPanel.TabIndex = 6;
            // 
            // tbText
            // 
            this.tbText.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tbText.BackColor = System.Drawing.Color.Khaki;
            this.tbText.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.tbText.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.tbText.Location = new System.Drawing.Point(4, 29);
            this.tbText.Multiline = true;
            this.tbText.Name = "tbText";
            this.tbText.Size = new System.Drawing.Size(411, 316);
            this.tbText.TabIndex = 7;
            this.tbText.Text = "На основании приказа о списании дебиторской задолженности";
            this.tbText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.tbText.Visible = false;
            this.tbText.TextChanged += new System.EventHandler(this.tbText_TextChanged);
            // 
            // lText
            // 
            this.lText.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lText.BackColor = System.Drawing.Color.Khaki;
            this.lText.ContextMenuStrip = this.cmenuNote;
            this.lText.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lText.Location = new System.Drawing.Point(1, 26);
            this.lText.Name = "lText";
            this.lText.Size = new System.Drawing.Size(401, 327);
            this.lText.TabIndex = 8;
            this.lText.Text = "label1";
            this.lText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lText.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lHeader_MouseDown);
            this.lText.MouseMove += new System.Windows.Forms.MouseEventHandler(this.lHeader_MouseMove);
            // 
            // bEdit
            // 
            this.bEdit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bEdit.BackColor = System.Drawing.Color.Khaki;
            this.bEdit.FlatAppearance.BorderSize = 0;
            this.bEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bEdit.ImageIndex = 6;
            this.bEdit.ImageList = this.ilButtons;
            this.bEdit.Location = new System.Drawing.Point(0, 32);
            this.bEdit.Name = "bEdit";
            this.bEdit.Size = new System.Drawing.Size(32, 32);
            this.bEdit.TabIndex = 9;
            this.toolTip1.SetToolTip(this.bEdit, "Редактировать текст");
            this.bEdit.UseVisualStyleBackColor = false;
            this.bEdit.Click += new System.EventHandler(this.bEdit_Click);
            this.bEdit.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bEdit.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // dlgSetColor
            // 
            this.dlgSetColor.AnyColor = true;
            // 
            // toolTip1
            // 
            this.toolTip1.UseAnimation = false;
            this.toolTip1.UseFading = false;
            // 
            // bClock
            // 
            this.bClock.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bClock.BackColor = System.Drawing.Color.Khaki;
            this.bClock.FlatAppearance.BorderSize = 0;
            this.bClock.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bClock.ImageIndex = 0;
            this.bClock.ImageList = this.ilButtons;
            this.bClock.Location = new System.Drawing.Point(0, 64);
            this.bClock.Name = "bClock";
            this.bClock.Size = new System.Drawing.Size(32, 32);
            this.bClock.TabIndex = 10;
            this.toolTip1.SetToolTip(this.bClock, "Редактировать напоминания");
            this.bClock.UseVisualStyleBackColor = false;
            this.bClock.Click += new System.EventHandler(this.bClock_Click);
            this.bClock.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bClock.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // bSaveClock
            // 
            this.bSaveClock.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bSaveClock.BackColor = System.Drawing.Color.Khaki;
            this.bSaveClock.FlatAppearance.BorderSize = 0;
            this.bSaveClock.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bSaveClock.ImageIndex = 10;
            this.bSaveClock.ImageList = this.ilButtons;
            this.bSaveClock.Location = new System.Drawing.Point(0, 64);
            this.bSaveClock.Name = "bSaveClock";
            this.bSaveClock.Size = new System.Drawing.Size(32, 32);
            this.bSaveClock.TabIndex = 10;
            this.toolTip1.SetToolTip(this.bSaveClock, "Перейти в режим просмотра");
            this.bSaveClock.UseVisualStyleBackColor = false;
            this.bSaveClock.Click += new System.EventHandler(this.bSave_Click);
            this.bSaveClock.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bSaveClock.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // bColor
            // 
            this.bColor.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bColor.BackColor = System.Drawing.Color.Khaki;
            this.bColor.FlatAppearance.BorderSize = 0;
            this.bColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bColor.ImageIndex = 2;
            this.bColor.ImageList = this.ilButtons;
            this.bColor.Location = new System.Drawing.Point(0, 32);
            this.bColor.Name = "bColor";
            this.bColor.Size = new System.Drawing.Size(32, 32);
            this.bColor.TabIndex = 9;
            this.toolTip1.SetToolTip(this.bColor, "Установить цвет заметки");
            this.bColor.UseVisualStyleBackColor = false;
            this.bColor.Click += new System.EventHandler(this.bColor_Click);
            this.bColor.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bColor.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // bSave
            // 
            this.bSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bSave.BackColor = System.Drawing.Color.Khaki;
            this.bSave.FlatAppearance.BorderSize = 0;
            this.bSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bSave.ImageIndex = 10;
            this.bSave.ImageList = this.ilButtons;
            this.bSave.Location = new System.Drawing.Point(0, 64);
            this.bSave.Name = "bSave";
            this.bSave.Size = new System.Drawing.Size(32, 32);
            this.bSave.TabIndex = 10;
            this.toolTip1.SetToolTip(this.bSave, "Перейти в режим просмотра");
            this.bSave.UseVisualStyleBackColor = false;
            this.bSave.Click += new System.EventHandler(this.bSave_Click);
            this.bSave.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseDown);
            this.bSave.MouseUp += new System.Windows.Forms.MouseEventHandler(this.bButton_MouseUp);
            // 
            // panClock
            // 
            this.panClock.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            this.panClock.Controls.Add(this.chkPinned);
            this.panClock.Controls.Add(this.label4);
            this.panClock.Controls.Add(this.cbRemindIntervalValue);
            this.panClock.Controls.Add(this.numRemindInterval);
            this.panClock.Controls.Add(this.numReminds);
            this.panClock.Controls.Add(this.label3);
            this.panClock.Controls.Add(this.label2);
            this.panClock.Controls.Add(this.dtpTime);
            this.panClock.Controls.Add(this.dtpDate);
            this.panClock.Controls.Add(this.label1);
            this.panClock.Location = new System.Drawing.Point(1, 26);
            this.panClock.Name = "panClock";
            this.panClock.Size = new System.Drawing.Size(166, 123);
            this.panClock.TabIndex = 11;
            // 
            // chkPinned
            // 
            this.chkPinned.AutoSize = true;
            this.chkPinned.Location = new System.Drawing.Point(6, 98);
            this.chkPinned.Name = "chkPinned";
            this.chkPinned.Size = new System.Drawing.Size(151, 17);
            this.chkPinned.TabIndex = 14;
            this.chkPinned.Text = "Удалять только вручную";
            this.chkPinned.UseVisualStyleBackColor = true;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(0, 73);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(47, 13);
            this.label4.TabIndex = 13;
            this.label4.Text = "каждые";
            // 
            // cbRemindIntervalValue
            // 
            this.cbRemindIntervalValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbRemindIntervalValue.FormattingEnabled = true;
            this.cbRemindIntervalValue.Items.AddRange(new object[] {
            "Секунд",
            "Минут",
            "Часов",
            "Дней"});
            this.cbRemindIntervalValue.Location = new System.Drawing.Point(92, 69);
            this.cbRemindIntervalValue.Name = "cbRemindIntervalValue";
            this.cbRemindIntervalValue.Size = new System.Drawing.Size(68, 21);
            this.cbRemindIntervalValue.TabIndex = 12;
            // 
            // numRemindInterval
            // 
            this.numRemindInterval.Location = new System.Drawing.Point(49, 70);
            this.numRemindInterval.Name = "numRemindInterval";
            this.numRemindInterval.Size = new System.Drawing.Size(37, 20);
            this.numRemindInterval.TabIndex = 11;
            // 
            // numReminds
            // 
            this.numReminds.Location = new System.Drawing.Point(67, 45);
            this.numReminds.Name = "numReminds";
            this.numReminds.Size = new System.Drawing.Size(55, 20);
            this.numReminds.TabIndex = 10;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(128, 48);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(25, 13);
            this.label3.TabIndex = 8;
            this.label3.Text = "раз";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(0, 48);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(61, 13);
            this.label2.TabIndex = 9;
            this.label2.Text = "Повторять";
            // 
            // dtpTime
            // 
            this.dtpTime.CustomFormat = "d MMMM yyyy г. HH:mm:ss";
            this.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Time;
            this.dtpTime.Location = new System.Drawing.Point(95, 19);
            this.dtpTime.Name = "dtpTime";
            this.dtpTime.ShowUpDown = true;
            this.dtpTime.Size = new System.Drawing.Size(67, 20);
            this.dtpTime.TabIndex = 3;
            this.dtpTime.ValueChanged += new System.EventHandler(this.dtpTime_ValueChanged);
            // 
            // dtpDate
            // 
            this.dtpDate.CustomFormat = "d MMM yyyy";
            this.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtpDate.Location = new System.Drawing.Point(2, 19);
            this.dtpDate.Name = "dtpDate";
            this.dtpDate.Size = new System.Drawing.Size(94, 20);
            this.dtpDate.TabIndex = 2;
            this.dtpDate.ValueChanged += new System.EventHandler(this.dtpDate_ValueChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(0, 5);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(64, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "Напомнить";
            // 
            // panView
            // 
            this.panView.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.panView.Controls.Add(this.bCopy);
            this.panView.Controls.Add(this.bEdit);
            this.panView.Controls.Add(this.bClock);
            this.panView.Location = new System.Drawing.Point(419, 32);
            this.panView.Name = "panView";
            this.panView.Size = new System.Drawing.Size(32, 96);
            this.panView.TabIndex = 12;
            // 
            // panEditClock
            // 
            this.panEditClock.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.panEditClock.Controls.Add(this.bSaveClock);
            this.panEditClock.Location = new System.Drawing.Point(349, 131);
            this.panEditClock.Name = "panEditClock";
            this.panEditClock.Size = new System.Drawing.Size(32, 96);
            this.panEditClock.TabIndex = 13;
            // 
            // panEditText
            // 
            this.panEditText.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.panEditText.Controls.Add(this.bColor);
            this.panEditText.Controls.Add(this.bSave);
            this.panEditText.Location = new System.Drawing.Point(302, 131);
            this.panEditText.Name = "panEditText";
            this.panEditText.Size = new System.Drawing.Size(32, 96);
            this.panEditText.TabIndex = 14;
            // 
            // fNoteShow
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Black;
            this.ClientSize = new System.Drawing.Size(452, 354);
            this.ControlBox = false;
            this.Controls.Add(this.panClock);
            this.Controls.Add(this.panEditClock);
            this.Controls.Add(this.panEditText);
            this.Controls.Add(this.tbText);
            this.Controls.Add(this.bClose);
            this.Controls.Add(this.panView);
            this.Controls.Add(this.lText);
            this.Controls.Add(this.chkPin);
            this.Controls.Add(this.lHeader);
            this.Controls.Add(this.lBagroundPanel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "fNoteShow";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "fNoteShow";
            this.TopMost = true;
            this.Shown += new System.EventHandler(this.fNoteShow_Shown);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.fNoteShow_FormClosed);
            this.cmenuNote.ResumeLayout(false);
            this.panClock.ResumeLayout(false);
            this.panClock.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numRemindInterval)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numReminds)).EndInit();
            this.panView.ResumeLayout(false);
            this.panEditClock.ResumeLayout(false);
            this.panEditText.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Timer timerShow;
        private System.Windows.Forms.Timer timerOpacity;
        private System.Windows.Forms.Label lHeader;
        private System.Windows.Forms.CheckBox chkPin;
        private System.Windows.Forms.Button bCopy;
        private System.Windows.Forms.Button bClose;
        private System.Windows.Forms.Label lBagroundPanel;
        private System.Windows.Forms.TextBox tbText;
        private System.Windows.Forms.Label lText;
        private System.Windows.Forms.Button bEdit;
        private System.Windows.Forms.ColorDialog dlgSetColor;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.ContextMenuStrip cmenuNote;
        private System.Windows.Forms.ToolStripMenuItem копироватьВБуферToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem редактироватьНаМестеToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem закрытьToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem miPin;
        private System.Windows.Forms.ToolStripMenuItem выбратьЦветToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ImageList ilButtons;
        private System.Windows.Forms.Button bClock;
        private System.Windows.Forms.Panel panClock;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.DateTimePicker dtpTime;
        private System.Windows.Forms.DateTimePicker dtpDate;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.ComboBox cbRemindIntervalValue;
        private System.Windows.Forms.NumericUpDown numRemindInterval;
        private System.Windows.Forms.NumericUpDown numReminds;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.CheckBox chkPinned;
        private System.Windows.Forms.Panel panView;
        private System.Windows.Forms.Panel panEditClock;
        private System.Windows.Forms.Button bSaveClock;
        private System.Windows.Forms.Panel panEditText;
        private System.Windows.Forms.Button bColor;
        private System.Windows.Forms.Button bSave;
        private System.Windows.Forms.ImageList ilClose;
        private System.Windows.Forms.ToolStripMenuItem редактироватьНапоминаниеToolStripMenuItem;
    }
}
