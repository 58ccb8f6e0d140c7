namespace Notebook
{
    partial class fMainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
                // For Mono: there the tray icon does not join components, and its finalizer
                // would reach the closed X connection at exit.
                notifyIcon1.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(fMainForm));
            this.timerMain = new System.Windows.Forms.Timer(this.components);
            this.timerQueue = new System.Windows.Forms.Timer(this.components);
            this.lvNotes = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.miShowNote = new System.Windows.Forms.ToolStripMenuItem();
            this.miAdd = new System.Windows.Forms.ToolStripMenuItem();
            this.miDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.miEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.miPin = new System.Windows.Forms.ToolStripMenuItem();
            this.notifyIcon1 = new System.Windows.Forms.NotifyIcon(this.components);
            this.ilSorter = new System.Windows.Forms.ImageList(this.components);
            this.tsMain = new System.Windows.Forms.ToolStrip();
            this.tsbAdd = new System.Windows.Forms.ToolStripButton();
            this.tsbDelete = new System.Windows.Forms.ToolStripButton();
            this.tsbEdit = new System.Windows.Forms.ToolStripButton();
            this.tsbPin = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tstbSearch = new System.Windows.Forms.ToolStripTextBox();
            this.tschkFilter = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButton2 = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbExportPanel = new System.Windows.Forms.ToolStripButton();
            this.tsbHelp = new System.Windows.Forms.ToolStripButton();
            this.toolStripButton1 = new System.Windows.Forms.ToolStripButton();
            this.tsbMoon = new System.Windows.Forms.ToolStripButton();
            this.contextMenuStrip2 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.miShowHide = new System.Windows.Forms.ToolStripMenuItem();
            this.показатьПоследнююЗаметкуToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.добавитьЗаметкуToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.настройкиToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.закрытьToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tsExport = new System.Windows.Forms.ToolStrip();
            this.tsbExport = new System.Windows.Forms.ToolStripButton();
            this.tsbImport = new System.Windows.Forms.ToolStripButton();
            this.tsbExportWord = new System.Windows.Forms.ToolStripButton();
            this.dlgSaveNotes = new System.Windows.Forms.SaveFileDialog();
            this.dlgOpenNotes = new System.Windows.Forms.OpenFileDialog();
            this.tsbTimer = new System.Windows.Forms.ToolStripButton();
            this.contextMenuStrip1.SuspendLayout();
            this.tsMain.SuspendLayout();
            this.contextMenuStrip2.SuspendLayout();
            this.tsExport.SuspendLayout();
            this.SuspendLayout();
            // 
            // timerMain
            // 
            this.timerMain.Enabled = true;
            this.timerMain.Interval = 200;
            this.timerMain.Tick += new System.EventHandler(this.timerMain_Tick);
            // 
            // timerQueue
            // 
            this.timerQueue.Enabled = true;
            this.timerQueue.Interval = 200;
            this.timerQueue.Tick += new System.EventHandler(this.timerQueue_Tick);
            // 
            // lvNotes
            // 
            this.lvNotes.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lvNotes.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3});
            this.lvNotes.ContextMenuStrip = this.contextMenuStrip1;
            this.lvNotes.FullRowSelect = true;
            this.lvNotes.GridLines = true;
            this.lvNotes.HideSelection = false;
            this.lvNotes.Location = new System.Drawing.Point(0, 39);
            this.lvNotes.Name = "lvNotes";
            this.lvNotes.Size = new System.Drawing.Size(938, 592);
            this.lvNotes.SmallImageList = this.ilSorter;
            this.lvNotes.TabIndex = 1;
            this.lvNotes.UseCompatibleStateImageBehavior = false;
            this.lvNotes.View = System.Windows.Forms.View.Details;
            this.lvNotes.SelectedIndexChanged += new System.EventHandler(this.lvNotes_SelectedIndexChanged);
            this.lvNotes.DoubleClick += new System.EventHandler(this.lvNotes_DoubleClick);
            this.lvNotes.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(this.lvNotes_ColumnClick);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Tag = "D";
            this.columnHeader1.Text = "Время напоминания";
            this.columnHeader1.Width = 150;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Tag = "D";
            this.columnHeader2.Text = "Время создания";
            this.columnHeader2.Width = 150;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Tag = "S";
            this.columnHeader3.Text = "Текст";
            this.columnHeader3.Width = 250;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miShowNote,
            this.miAdd,
            this.miDelete,
            this.miEdit,
            this.miPin});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(209, 114);
            // 
            // miShowNote
            // 
            this.miShowNote.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.miShowNote.Image = ((System.Drawing.Image)(resources.GetObject("miShowNote.Image")));
            this.miShowNote.Name = "miShowNote";
            this.miShowNote.Size = new System.Drawing.Size(208, 22);
            this.miShowNote.Text = "Показать заметку";
            this.miShowNote.Click += new System.EventHandler(this.miShowNote_Click);
            // 
            // miAdd
            // 
            this.miAdd.Image = ((System.Drawing.Image)(resources.GetObject("miAdd.Image")));
            this.miAdd.Name = "miAdd";
            this.miAdd.Size = new System.Drawing.Size(208, 22);
            this.miAdd.Text = "Добавить заметку";
            this.miAdd.Click += new System.EventHandler(this.miAdd_Click);
            // 
            // miDelete
            // 
            this.miDelete.Image = ((System.Drawing.Image)(resources.GetObject("miDelete.Image")));
            this.miDelete.Name = "miDelete";
            this.miDelete.Size = new System.Drawing.Size(208, 22);
            this.miDelete.Text = "Удалить заметку";
            this.miDelete.Click += new System.EventHandler(this.удалитьЗаметкуToolStripMenuItem_Click);
            // 
            // miEdit
            // 
            this.miEdit.Image = ((System.Drawing.Image)(resources.GetObject("miEdit.Image")));
            this.miEdit.Name = "miEdit";
            this.miEdit.Size = new System.Drawing.Size(208, 22);
            this.miEdit.Text = "Редактировать заметку";
            this.miEdit.Click += new System.EventHandler(this.редактироватьЗаметкуToolStripMenuItem_Click);
            // 
            // miPin
            // 
            this.miPin.Image = ((System.Drawing.Image)(resources.GetObject("miPin.Image")));
            this.miPin.Name = "miPin";
            this.miPin.Size = new System.Drawing.Size(208, 22);
            this.miPin.Text = "Закрепить";
            this.miPin.Click += new System.EventHandler(this.miPin_Click);
            // 
            // ilSorter
            // 
            this.ilSorter.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilSorter.ImageStream")));
            this.ilSorter.TransparentColor = System.Drawing.Color.Transparent;
            this.ilSorter.Images.SetKeyName(0, "sortdown.gif");
            this.ilSorter.Images.SetKeyName(1, "sortup.gif");
            // 
            // tsMain
            // 
            this.tsMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsbAdd,
            this.tsbDelete,
            this.tsbEdit,
            this.tsbPin,
            this.toolStripSeparator1,
            this.tstbSearch,
            this.tschkFilter,
            this.toolStripSeparator2,
            this.toolStripButton2,
            this.toolStripSeparator3,
            this.tsbExportPanel,
            this.tsbHelp,
            this.toolStripButton1,
            this.tsbMoon,
            this.tsbTimer});
            this.tsMain.Location = new System.Drawing.Point(0, 0);
            this.tsMain.Name = "tsMain";
            this.tsMain.Size = new System.Drawing.Size(938, 36);
            this.tsMain.TabIndex = 2;
            this.tsMain.Text = "toolStrip1";
            // 
            // tsbAdd
            // 
            this.tsbAdd.Image = ((System.Drawing.Image)(resources.GetObject("tsbAdd.Image")));
            this.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbAdd.Name = "tsbAdd";
            this.tsbAdd.Size = new System.Drawing.Size(61, 33);
            this.tsbAdd.Text = "Добавить";
            this.tsbAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbAdd.Click += new System.EventHandler(this.tsbAdd_Click);
            // 
            // tsbDelete
            // 
            this.tsbDelete.Image = ((System.Drawing.Image)(resources.GetObject("tsbDelete.Image")));
            this.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbDelete.Name = "tsbDelete";
            this.tsbDelete.Size = new System.Drawing.Size(55, 33);
            this.tsbDelete.Text = "Удалить";
            this.tsbDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbDelete.Click += new System.EventHandler(this.tsbDelete_Click);
            // 
            // tsbEdit
            // 
            this.tsbEdit.Image = ((System.Drawing.Image)(resources.GetObject("tsbEdit.Image")));
            this.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEdit.Name = "tsbEdit";
            this.tsbEdit.Size = new System.Drawing.Size(90, 33);
            this.tsbEdit.Text = "Редактировать";
            this.tsbEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbEdit.Click += new System.EventHandler(this.tsbEdit_Click);
            // 
            // tsbPin
            // 
            this.tsbPin.AutoSize = false;
            this.tsbPin.Image = ((System.Drawing.Image)(resources.GetObject("tsbPin.Image")));
            this.tsbPin.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbPin.Name = "tsbPin";
            this.tsbPin.Size = new System.Drawing.Size(110, 33);
            this.tsbPin.Text = "Ручная чистка";
            this.tsbPin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbPin.ToolTipText = "Не удалять заметку автоматически";
            this.tsbPin.Click += new System.EventHandler(this.tsbPin_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 36);
            // 
            // tstbSearch
            // 
            this.tstbSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tstbSearch.MaxLength = 150;
            this.tstbSearch.Name = "tstbSearch";
            this.tstbSearch.Size = new System.Drawing.Size(130, 36);
            this.tstbSearch.ToolTipText = "Поиск по тексту";
            this.tstbSearch.TextChanged += new System.EventHandler(this.tstbSearch_TextChanged);
            // 
            // tschkFilter
            // 
            this.tschkFilter.CheckOnClick = true;
            this.tschkFilter.Image = ((System.Drawing.Image)(resources.GetObject("tschkFilter.Image")));
            this.tschkFilter.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tschkFilter.Name = "tschkFilter";
            this.tschkFilter.Size = new System.Drawing.Size(49, 33);
            this.tschkFilter.Text = "Фильтр";
            this.tschkFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tschkFilter.ToolTipText = "Фильтр по тексту";
            this.tschkFilter.CheckedChanged += new System.EventHandler(this.tschkFilter_CheckedChanged);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 36);
            // 
            // toolStripButton2
            // 
            this.toolStripButton2.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButton2.Image")));
            this.toolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButton2.Name = "toolStripButton2";
            this.toolStripButton2.Size = new System.Drawing.Size(65, 33);
            this.toolStripButton2.Text = "Настройки";
            this.toolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButton2.Click += new System.EventHandler(this.toolStripButton2_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 36);
            // 
            // tsbExportPanel
            // 
            this.tsbExportPanel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.tsbExportPanel.CheckOnClick = true;
            this.tsbExportPanel.Image = ((System.Drawing.Image)(resources.GetObject("tsbExportPanel.Image")));
            this.tsbExportPanel.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbExportPanel.Name = "tsbExportPanel";
            this.tsbExportPanel.Size = new System.Drawing.Size(45, 33);
            this.tsbExportPanel.Text = "Файлы";
            this.tsbExportPanel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbExportPanel.ToolTipText = "Открыть панель экспорта/импорта";
            this.tsbExportPanel.Click += new System.EventHandler(this.tsbExportPanel_Click);
            // 
            // tsbHelp
            // 
            this.tsbHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.tsbHelp.Image = ((System.Drawing.Image)(resources.GetObject("tsbHelp.Image")));
            this.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbHelp.Name = "tsbHelp";
            this.tsbHelp.Size = new System.Drawing.Size(75, 33);
            this.tsbHelp.Text = "О программе";
            this.tsbHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbHelp.Click += new System.EventHandler(this.tsbHelp_Click);
            // 
            // toolStripButton1
            // 
            this.toolStripButton1.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButton1.Image")));
            this.toolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButton1.Name = "toolStripButton1";
            this.toolStripButton1.Size = new System.Drawing.Size(78, 33);
            this.toolStripButton1.Text = "Калькулятор";
            this.toolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButton1.ToolTipText = "Калькулятор (В разработке)";
            this.toolStripButton1.Click += new System.EventHandler(this.toolStripButton1_Click);
            // 
            // tsbMoon
            // 
            this.tsbMoon.Image = ((System.Drawing.Image)(resources.GetObject("tsbMoon.Image")));
            this.tsbMoon.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbMoon.Name = "tsbMoon";
            this.tsbMoon.Size = new System.Drawing.Size(67, 33);
            this.tsbMoon.Text = "Календарь";
            this.tsbMoon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbMoon.Click += new System.EventHandler(this.tsbMoon_Click);
            // 
            // notifyIcon1
            // 
            this.notifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info;
            this.notifyIcon1.BalloonTipText = "Миниорганайзер для создания и просмотра заметок";
            this.notifyIcon1.BalloonTipTitle = "Заметки";
            this.notifyIcon1.ContextMenuStrip = this.contextMenuStrip2;
            this.notifyIcon1.Icon = ((System.Drawing.Icon)(resources.GetObject("notifyIcon1.Icon")));
            this.notifyIcon1.Text = "Миниорганайзер для создания и просмотра заметок";
            this.notifyIcon1.Visible = true;
            this.notifyIcon1.MouseClick += new System.Windows.Forms.MouseEventHandler(this.notifyIcon1_MouseClick);
            // 
            // contextMenuStrip2
            // 
            this.contextMenuStrip2.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miShowHide,
            this.показатьПоследнююЗаметкуToolStripMenuItem,
            this.добавитьЗаметкуToolStripMenuItem,
            this.настройкиToolStripMenuItem,
            this.закрытьToolStripMenuItem});
            this.contextMenuStrip2.Name = "contextMenuStrip2";
            this.contextMenuStrip2.Size = new System.Drawing.Size(241, 114);
            // 
            // miShowHide
            // 
            this.miShowHide.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.miShowHide.Image = ((System.Drawing.Image)(resources.GetObject("miShowHide.Image")));
            this.miShowHide.Name = "miShowHide";
            this.miShowHide.Size = new System.Drawing.Size(240, 22);
            this.miShowHide.Text = "Показать список заметок";
            this.miShowHide.Click += new System.EventHandler(this.показатьСписокЗаметокToolStripMenuItem_Click);
            // 
            // показатьПоследнююЗаметкуToolStripMenuItem
            // 
            this.показатьПоследнююЗаметкуToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("показатьПоследнююЗаметкуToolStripMenuItem.Image")));
            this.показатьПоследнююЗаметкуToolStripMenuItem.Name = "показатьПоследнююЗаметкуToolStripMenuItem";
            this.показатьПоследнююЗаметкуToolStripMenuItem.Size = new System.Drawing.Size(240, 22);
            this.показатьПоследнююЗаметкуToolStripMenuItem.Text = "Показать последнюю заметку";
            this.показатьПоследнююЗаметкуToolStripMenuItem.Click += new System.EventHandler(this.показатьПоследнююЗаметкуToolStripMenuItem_Click);
            // 
            // добавитьЗаметкуToolStripMenuItem
            // 
            this.добавитьЗаметкуToolStripMenuItem.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.добавитьЗаметкуToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("добавитьЗаметкуToolStripMenuItem.Image")));
            this.добавитьЗаметкуToolStripMenuItem.Name = "добавитьЗаметкуToolStripMenuItem";
            this.добавитьЗаметкуToolStripMenuItem.Size = new System.Drawing.Size(240, 22);
            this.добавитьЗаметкуToolStripMenuItem.Text = "Добавить заметку";
            this.добавитьЗаметкуToolStripMenuItem.Click += new System.EventHandler(this.добавитьЗаметкуToolStripMenuItem_Click);
            // 
            // настройкиToolStripMenuItem
            // 
            this.настройкиToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("настройкиToolStripMenuItem.Image")));
            this.настройкиToolStripMenuItem.Name = "настройкиToolStripMenuItem";
            this.настройкиToolStripMenuItem.Size = new System.Drawing.Size(240, 22);
            this.настройкиToolStripMenuItem.Text = "Настройки";
            this.настройкиToolStripMenuItem.Click += new System.EventHandler(this.настройкиToolStripMenuItem_Click);
            // 
            // закрытьToolStripMenuItem
            // 
            this.закрытьToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("закрытьToolStripMenuItem.Image")));
            this.закрытьToolStripMenuItem.Name = "закрытьToolStripMenuItem";
            this.закрытьToolStripMenuItem.Size = new System.Drawing.Size(240, 22);
            this.закрытьToolStripMenuItem.Text = "Закрыть";
            this.закрытьToolStripMenuItem.Click += new System.EventHandler(this.закрытьToolStripMenuItem_Click);
            // 
            // tsExport
            // 
            this.tsExport.Dock = System.Windows.Forms.DockStyle.Right;
            this.tsExport.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsbExport,
            this.tsbImport,
            this.tsbExportWord});
            this.tsExport.Location = new System.Drawing.Point(790, 36);
            this.tsExport.Name = "tsExport";
            this.tsExport.Size = new System.Drawing.Size(90, 595);
            this.tsExport.TabIndex = 3;
            this.tsExport.Text = "toolStrip2";
            this.tsExport.Visible = false;
            // 
            // tsbExport
            // 
            this.tsbExport.AutoSize = false;
            this.tsbExport.Image = ((System.Drawing.Image)(resources.GetObject("tsbExport.Image")));
            this.tsbExport.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbExport.Name = "tsbExport";
            this.tsbExport.Size = new System.Drawing.Size(89, 50);
            this.tsbExport.Text = "Экспорт";
            this.tsbExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbExport.Click += new System.EventHandler(this.toolStripButton3_Click);
            // 
            // tsbImport
            // 
            this.tsbImport.AutoSize = false;
            this.tsbImport.Image = ((System.Drawing.Image)(resources.GetObject("tsbImport.Image")));
            this.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbImport.Name = "tsbImport";
            this.tsbImport.Size = new System.Drawing.Size(89, 50);
            this.tsbImport.Text = "Импорт";
            this.tsbImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbImport.Click += new System.EventHandler(this.tsbImport_Click);
            // 
            // tsbExportWord
            // 
            this.tsbExportWord.AutoSize = false;
            this.tsbExportWord.Enabled = false;
            this.tsbExportWord.Image = ((System.Drawing.Image)(resources.GetObject("tsbExportWord.Image")));
            this.tsbExportWord.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbExportWord.Name = "tsbExportWord";
            this.tsbExportWord.Size = new System.Drawing.Size(89, 50);
            this.tsbExportWord.Text = "Экспорт в Word";
            this.tsbExportWord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbExportWord.ToolTipText = "Экспорт в Word (в разработке)";
            // 
            // dlgSaveNotes
            // 
            this.dlgSaveNotes.DefaultExt = "dat";
            this.dlgSaveNotes.Filter = "Файлы заметок *.dat|*.dat|Все файлы|*.*";
            this.dlgSaveNotes.Title = "Сохранить заметки в файл";
            // 
            // dlgOpenNotes
            // 
            this.dlgOpenNotes.DefaultExt = "dat";
            this.dlgOpenNotes.Filter = "Файлы заметок *.dat|*.dat|Все файлы|*.*";
            this.dlgOpenNotes.ReadOnlyChecked = true;
            this.dlgOpenNotes.Title = "Импортировать файл заметок";
            // 
            // tsbTimer
            // 
            this.tsbTimer.Image = ((System.Drawing.Image)(resources.GetObject("tsbTimer.Image")));
            this.tsbTimer.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbTimer.Name = "tsbTimer";
            this.tsbTimer.Size = new System.Drawing.Size(73, 33);
            this.tsbTimer.Text = "Секундомер";
            this.tsbTimer.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.tsbTimer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tsbTimer.Click += new System.EventHandler(this.tsbTimer_Click);
            // 
            // fMainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(938, 631);
            this.Controls.Add(this.tsExport);
            this.Controls.Add(this.tsMain);
            this.Controls.Add(this.lvNotes);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "fMainForm";
            this.ShowInTaskbar = false;
            this.Text = "Список заметок";
            this.Shown += new System.EventHandler(this.fMainForm_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.fMainForm_FormClosing);
            this.Resize += new System.EventHandler(this.fMainForm_Resize);
            this.contextMenuStrip1.ResumeLayout(false);
            this.tsMain.ResumeLayout(false);
            this.tsMain.PerformLayout();
            this.contextMenuStrip2.ResumeLayout(false);
            this.tsExport.ResumeLayout(false);
            this.tsExport.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Timer timerMain;
        private System.Windows.Forms.Timer timerQueue;
        private System.Windows.Forms.ListView lvNotes;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ToolStrip tsMain;
        private System.Windows.Forms.ToolStripButton tsbAdd;
        private System.Windows.Forms.ToolStripButton tsbDelete;
        private System.Windows.Forms.ToolStripButton tsbEdit;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripTextBox tstbSearch;
        private System.Windows.Forms.ToolStripButton tschkFilter;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripButton toolStripButton2;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem miAdd;
        private System.Windows.Forms.ToolStripMenuItem miDelete;
        private System.Windows.Forms.ToolStripMenuItem miEdit;
        private System.Windows.Forms.NotifyIcon notifyIcon1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip2;
        private System.Windows.Forms.ToolStripMenuItem добавитьЗаметкуToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem miShowHide;
        private System.Windows.Forms.ToolStripMenuItem настройкиToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem закрытьToolStripMenuItem;
        private System.Windows.Forms.ImageList ilSorter;
        private System.Windows.Forms.ToolStripButton tsbExportPanel;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStrip tsExport;
        private System.Windows.Forms.SaveFileDialog dlgSaveNotes;
        private System.Windows.Forms.ToolStripButton tsbExport;
        private System.Windows.Forms.ToolStripButton tsbImport;
        private System.Windows.Forms.ToolStripButton tsbExportWord;
        private System.Windows.Forms.OpenFileDialog dlgOpenNotes;
        private System.Windows.Forms.ToolStripButton tsbPin;
        private System.Windows.Forms.ToolStripMenuItem miPin;
        private System.Windows.Forms.ToolStripButton tsbHelp;
        private System.Windows.Forms.ToolStripButton toolStripButton1;
        private System.Windows.Forms.ToolStripMenuItem miShowNote;
        private System.Windows.Forms.ToolStripMenuItem показатьПоследнююЗаметкуToolStripMenuItem;
        private System.Windows.Forms.ToolStripButton tsbMoon;
        private System.Windows.Forms.ToolStripButton tsbTimer;
    }
}
