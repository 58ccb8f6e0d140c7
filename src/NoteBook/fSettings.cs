/*
 * Keeps a working copy of the settings in the controls and in two four-slot arrays, PickedKeys and
 * PickedModifiers, whose index i also picks the hotkey text box and the Tag of the button beside
 * it. Loading happens in the VisibleChanged handler. Each hotkey button replaces one slot through
 * an fSetHotKey dialog, and the colour, sound and notes-file buttons each seed a standard dialog
 * with the current value. bOK_Click copies everything to cBase, moves each registered hotkey from
 * its old keys to the picked ones, and only then saves.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    /// <summary>
    /// Edits the settings that cBase saves. The controls are filled from cBase each time the form
    /// is shown; only OK writes them back and saves them.
    /// </summary>
    public class fSettings : System.Windows.Forms.Form
    {
        #region Controls
        private System.ComponentModel.IContainer components;
        private GroupBox gbNotes;
        private Label lSize;
        private NumericUpDown numWidth;
        private Label lX;
        private NumericUpDown numHeight;
        private Label lColor;
        private Button bColor;
        private Label lShowTime;
        private NumericUpDown numShowTime;
        private Label lFadeSteps;
        private NumericUpDown numFadeSteps;
        private CheckBox chkDeleteOldNotes;
        private NumericUpDown numDeleteInterval;
        private CheckBox chkPinByDefault;
        private GroupBox gbSound;
        private CheckBox chkSoundOn;
        private TextBox tbSound;
        private Button bSound;
        private GroupBox gbCommon;
        private CheckBox chkResultAutoCopy;
        private CheckBox chkHideOnClose;
        private CheckBox chkAutoRun;
        private Label lBasePath;
        private TextBox tbBasePath;
        private Button bBasePath;
        private GroupBox gbKeys;
        private Label lKeyList;
        private TextBox tbKeyList;
        private Button bKeyList;
        private Label lKeyCalculator;
        private TextBox tbKeyCalculator;
        private Button bKeyCalculator;
        private Label lKeyNewNote;
        private TextBox tbKeyNewNote;
        private Button bKeyNewNote;
        private Label lKeyLastNote;
        private TextBox tbKeyLastNote;
        private Button bKeyLastNote;
        private Button bOK;
        private Button bCancel;
        private ColorDialog dlgColor;
        private OpenFileDialog dlgSound;
        private SaveFileDialog dlgBasePath;
        #endregion
        #region Vars
        // Hotkeys picked but not yet confirmed, in the order: list, calculator, new note, last note.
        private Keys[] PickedKeys = new Keys[4];
        /// <summary>
        /// Parallel to PickedKeys: entry i holds the modifier flags of hotkey i and is always
        /// filled and read together with it.
        /// </summary>
        private KeyModifiers[] PickedModifiers = new KeyModifiers[4];
        /// <summary>
        /// Read-only boxes that display the picked hotkeys, in the same index order as PickedKeys
        /// and the hotkey buttons' Tag values.
        /// </summary>
        private TextBox[] HotKeyBoxes;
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
            this.gbNotes = new System.Windows.Forms.GroupBox();
            this.lSize = new System.Windows.Forms.Label();
            this.numWidth = new System.Windows.Forms.NumericUpDown();
            this.lX = new System.Windows.Forms.Label();
            this.numHeight = new System.Windows.Forms.NumericUpDown();
            this.lColor = new System.Windows.Forms.Label();
            this.bColor = new System.Windows.Forms.Button();
            this.lShowTime = new System.Windows.Forms.Label();
            this.numShowTime = new System.Windows.Forms.NumericUpDown();
            this.lFadeSteps = new System.Windows.Forms.Label();
            this.numFadeSteps = new System.Windows.Forms.NumericUpDown();
            this.chkDeleteOldNotes = new System.Windows.Forms.CheckBox();
            this.numDeleteInterval = new System.Windows.Forms.NumericUpDown();
            this.chkPinByDefault = new System.Windows.Forms.CheckBox();
            this.gbSound = new System.Windows.Forms.GroupBox();
            this.chkSoundOn = new System.Windows.Forms.CheckBox();
            this.tbSound = new System.Windows.Forms.TextBox();
            this.bSound = new System.Windows.Forms.Button();
            this.gbCommon = new System.Windows.Forms.GroupBox();
            this.chkResultAutoCopy = new System.Windows.Forms.CheckBox();
            this.chkHideOnClose = new System.Windows.Forms.CheckBox();
            this.chkAutoRun = new System.Windows.Forms.CheckBox();
            this.lBasePath = new System.Windows.Forms.Label();
            this.tbBasePath = new System.Windows.Forms.TextBox();
            this.bBasePath = new System.Windows.Forms.Button();
            this.gbKeys = new System.Windows.Forms.GroupBox();
            this.lKeyList = new System.Windows.Forms.Label();
            this.tbKeyList = new System.Windows.Forms.TextBox();
            this.bKeyList = new System.Windows.Forms.Button();
            this.lKeyCalculator = new System.Windows.Forms.Label();
            this.tbKeyCalculator = new System.Windows.Forms.TextBox();
            this.bKeyCalculator = new System.Windows.Forms.Button();
            this.lKeyNewNote = new System.Windows.Forms.Label();
            this.tbKeyNewNote = new System.Windows.Forms.TextBox();
            this.bKeyNewNote = new System.Windows.Forms.Button();
            this.lKeyLastNote = new System.Windows.Forms.Label();
            this.tbKeyLastNote = new System.Windows.Forms.TextBox();
            this.bKeyLastNote = new System.Windows.Forms.Button();
            this.bOK = new System.Windows.Forms.Button();
            this.bCancel = new System.Windows.Forms.Button();
            this.dlgColor = new System.Windows.Forms.ColorDialog();
            this.dlgSound = new System.Windows.Forms.OpenFileDialog();
            this.dlgBasePath = new System.Windows.Forms.SaveFileDialog();
            this.gbNotes.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numWidth)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numHeight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numShowTime)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numFadeSteps)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numDeleteInterval)).BeginInit();
            this.gbSound.SuspendLayout();
            this.gbCommon.SuspendLayout();
            this.gbKeys.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbNotes
            // 
            this.gbNotes.Controls.Add(this.lSize);
            this.gbNotes.Controls.Add(this.numWidth);
            this.gbNotes.Controls.Add(this.lX);
            this.gbNotes.Controls.Add(this.numHeight);
            this.gbNotes.Controls.Add(this.lColor);
            this.gbNotes.Controls.Add(this.bColor);
            this.gbNotes.Controls.Add(this.lShowTime);
            this.gbNotes.Controls.Add(this.numShowTime);
            this.gbNotes.Controls.Add(this.lFadeSteps);
            this.gbNotes.Controls.Add(this.numFadeSteps);
            this.gbNotes.Controls.Add(this.chkDeleteOldNotes);
            this.gbNotes.Controls.Add(this.numDeleteInterval);
            this.gbNotes.Controls.Add(this.chkPinByDefault);
            this.gbNotes.Location = new System.Drawing.Point(12, 12);
            this.gbNotes.Name = "gbNotes";
            this.gbNotes.Size = new System.Drawing.Size(416, 184);
            this.gbNotes.TabIndex = 0;
            this.gbNotes.TabStop = false;
            this.gbNotes.Text = "Заметки";
            // 
            // lSize
            // 
            this.lSize.AutoSize = true;
            this.lSize.Location = new System.Drawing.Point(8, 24);
            this.lSize.Name = "lSize";
            this.lSize.Size = new System.Drawing.Size(120, 13);
            this.lSize.Text = "Размер напоминания:";
            // 
            // numWidth
            // 
            this.numWidth.Location = new System.Drawing.Point(230, 20);
            this.numWidth.Maximum = new decimal(new int[] { 2000, 0, 0, 0 });
            this.numWidth.Minimum = new decimal(new int[] { 50, 0, 0, 0 });
            this.numWidth.Name = "numWidth";
            this.numWidth.Size = new System.Drawing.Size(70, 20);
            this.numWidth.TabIndex = 0;
            this.numWidth.Value = new decimal(new int[] { 200, 0, 0, 0 });
            // 
            // lX
            // 
            this.lX.AutoSize = true;
            this.lX.Location = new System.Drawing.Point(304, 24);
            this.lX.Name = "lX";
            this.lX.Size = new System.Drawing.Size(13, 13);
            this.lX.Text = "×";
            // 
            // numHeight
            // 
            this.numHeight.Location = new System.Drawing.Point(322, 20);
            this.numHeight.Maximum = new decimal(new int[] { 2000, 0, 0, 0 });
            this.numHeight.Minimum = new decimal(new int[] { 50, 0, 0, 0 });
            this.numHeight.Name = "numHeight";
            this.numHeight.Size = new System.Drawing.Size(70, 20);
            this.numHeight.TabIndex = 1;
            this.numHeight.Value = new decimal(new int[] { 150, 0, 0, 0 });
            // 
            // lColor
            // 
            this.lColor.AutoSize = true;
            this.lColor.Location = new System.Drawing.Point(8, 51);
            this.lColor.Name = "lColor";
            this.lColor.Size = new System.Drawing.Size(110, 13);
            this.lColor.Text = "Цвет по умолчанию:";
            // 
            // bColor
            // 
            this.bColor.Location = new System.Drawing.Point(230, 46);
            this.bColor.Name = "bColor";
            this.bColor.Size = new System.Drawing.Size(162, 23);
            this.bColor.TabIndex = 2;
            this.bColor.Click += new System.EventHandler(this.bColor_Click);
            // 
            // lShowTime
            // 
            this.lShowTime.AutoSize = true;
            this.lShowTime.Location = new System.Drawing.Point(8, 79);
            this.lShowTime.Name = "lShowTime";
            this.lShowTime.Size = new System.Drawing.Size(180, 13);
            this.lShowTime.Text = "Время показа напоминания, сек:";
            // 
            // numShowTime
            // 
            this.numShowTime.Location = new System.Drawing.Point(230, 75);
            this.numShowTime.Maximum = new decimal(new int[] { 3600, 0, 0, 0 });
            this.numShowTime.Name = "numShowTime";
            this.numShowTime.Size = new System.Drawing.Size(70, 20);
            this.numShowTime.TabIndex = 3;
            // 
            // lFadeSteps
            // 
            this.lFadeSteps.AutoSize = true;
            this.lFadeSteps.Location = new System.Drawing.Point(8, 105);
            this.lFadeSteps.Name = "lFadeSteps";
            this.lFadeSteps.Size = new System.Drawing.Size(150, 13);
            this.lFadeSteps.Text = "Шагов затухания:";
            // 
            // numFadeSteps
            // 
            this.numFadeSteps.Location = new System.Drawing.Point(230, 101);
            this.numFadeSteps.Maximum = new decimal(new int[] { 1000, 0, 0, 0 });
            this.numFadeSteps.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.numFadeSteps.Name = "numFadeSteps";
            this.numFadeSteps.Size = new System.Drawing.Size(70, 20);
            this.numFadeSteps.TabIndex = 4;
            this.numFadeSteps.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // chkDeleteOldNotes
            // 
            this.chkDeleteOldNotes.AutoSize = true;
            this.chkDeleteOldNotes.Location = new System.Drawing.Point(11, 129);
            this.chkDeleteOldNotes.Name = "chkDeleteOldNotes";
            this.chkDeleteOldNotes.Size = new System.Drawing.Size(210, 17);
            this.chkDeleteOldNotes.TabIndex = 5;
            this.chkDeleteOldNotes.Text = "Удалять старые заметки через, час:";
            this.chkDeleteOldNotes.UseVisualStyleBackColor = true;
            // 
            // numDeleteInterval
            // 
            this.numDeleteInterval.Location = new System.Drawing.Point(230, 127);
            this.numDeleteInterval.Maximum = new decimal(new int[] { 87600, 0, 0, 0 });
            this.numDeleteInterval.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.numDeleteInterval.Name = "numDeleteInterval";
            this.numDeleteInterval.Size = new System.Drawing.Size(70, 20);
            this.numDeleteInterval.TabIndex = 6;
            this.numDeleteInterval.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // chkPinByDefault
            // 
            this.chkPinByDefault.AutoSize = true;
            this.chkPinByDefault.Location = new System.Drawing.Point(11, 155);
            this.chkPinByDefault.Name = "chkPinByDefault";
            this.chkPinByDefault.Size = new System.Drawing.Size(270, 17);
            this.chkPinByDefault.TabIndex = 7;
            this.chkPinByDefault.Text = "Новые заметки удаляются только вручную";
            this.chkPinByDefault.UseVisualStyleBackColor = true;
            // 
            // gbSound
            // 
            this.gbSound.Controls.Add(this.chkSoundOn);
            this.gbSound.Controls.Add(this.tbSound);
            this.gbSound.Controls.Add(this.bSound);
            this.gbSound.Location = new System.Drawing.Point(12, 202);
            this.gbSound.Name = "gbSound";
            this.gbSound.Size = new System.Drawing.Size(416, 74);
            this.gbSound.TabIndex = 1;
            this.gbSound.TabStop = false;
            this.gbSound.Text = "Звук";
            // 
            // chkSoundOn
            // 
            this.chkSoundOn.AutoSize = true;
            this.chkSoundOn.Location = new System.Drawing.Point(11, 20);
            this.chkSoundOn.Name = "chkSoundOn";
            this.chkSoundOn.Size = new System.Drawing.Size(220, 17);
            this.chkSoundOn.TabIndex = 0;
            this.chkSoundOn.Text = "Звуковой сигнал при показе заметки";
            this.chkSoundOn.UseVisualStyleBackColor = true;
            // 
            // tbSound
            // 
            this.tbSound.Location = new System.Drawing.Point(11, 44);
            this.tbSound.Name = "tbSound";
            this.tbSound.Size = new System.Drawing.Size(357, 20);
            this.tbSound.TabIndex = 1;
            // 
            // bSound
            // 
            this.bSound.Location = new System.Drawing.Point(374, 42);
            this.bSound.Name = "bSound";
            this.bSound.Size = new System.Drawing.Size(30, 23);
            this.bSound.TabIndex = 2;
            this.bSound.Text = "...";
            this.bSound.UseVisualStyleBackColor = true;
            this.bSound.Click += new System.EventHandler(this.bSound_Click);
            // 
            // gbCommon
            // 
            this.gbCommon.Controls.Add(this.chkResultAutoCopy);
            this.gbCommon.Controls.Add(this.chkHideOnClose);
            this.gbCommon.Controls.Add(this.chkAutoRun);
            this.gbCommon.Controls.Add(this.lBasePath);
            this.gbCommon.Controls.Add(this.tbBasePath);
            this.gbCommon.Controls.Add(this.bBasePath);
            this.gbCommon.Location = new System.Drawing.Point(12, 282);
            this.gbCommon.Name = "gbCommon";
            this.gbCommon.Size = new System.Drawing.Size(416, 122);
            this.gbCommon.TabIndex = 2;
            this.gbCommon.TabStop = false;
            this.gbCommon.Text = "Общие";
            // 
            // chkResultAutoCopy
            // 
            this.chkResultAutoCopy.AutoSize = true;
            this.chkResultAutoCopy.Location = new System.Drawing.Point(11, 20);
            this.chkResultAutoCopy.Name = "chkResultAutoCopy";
            this.chkResultAutoCopy.Size = new System.Drawing.Size(330, 17);
            this.chkResultAutoCopy.TabIndex = 0;
            this.chkResultAutoCopy.Text = "Копировать результат калькулятора в буфер обмена";
            this.chkResultAutoCopy.UseVisualStyleBackColor = true;
            // 
            // chkHideOnClose
            // 
            this.chkHideOnClose.AutoSize = true;
            this.chkHideOnClose.Location = new System.Drawing.Point(11, 43);
            this.chkHideOnClose.Name = "chkHideOnClose";
            this.chkHideOnClose.Size = new System.Drawing.Size(280, 17);
            this.chkHideOnClose.TabIndex = 1;
            this.chkHideOnClose.Text = "При закрытии списка сворачивать в трей";
            this.chkHideOnClose.UseVisualStyleBackColor = true;
            // 
            // chkAutoRun
            // 
            this.chkAutoRun.AutoSize = true;
            this.chkAutoRun.Location = new System.Drawing.Point(11, 66);
            this.chkAutoRun.Name = "chkAutoRun";
            this.chkAutoRun.Size = new System.Drawing.Size(230, 17);
            this.chkAutoRun.TabIndex = 2;
            this.chkAutoRun.Text = "Запускать при входе в систему";
            this.chkAutoRun.UseVisualStyleBackColor = true;
            // 
            // lBasePath
            // 
            this.lBasePath.AutoSize = true;
            this.lBasePath.Location = new System.Drawing.Point(8, 95);
            this.lBasePath.Name = "lBasePath";
            this.lBasePath.Size = new System.Drawing.Size(80, 13);
            this.lBasePath.Text = "Файл заметок:";
            // 
            // tbBasePath
            // 
            this.tbBasePath.Location = new System.Drawing.Point(100, 91);
            this.tbBasePath.Name = "tbBasePath";
            this.tbBasePath.Size = new System.Drawing.Size(268, 20);
            this.tbBasePath.TabIndex = 3;
            // 
            // bBasePath
            // 
            this.bBasePath.Location = new System.Drawing.Point(374, 89);
            this.bBasePath.Name = "bBasePath";
            this.bBasePath.Size = new System.Drawing.Size(30, 23);
            this.bBasePath.TabIndex = 4;
            this.bBasePath.Text = "...";
            this.bBasePath.UseVisualStyleBackColor = true;
            this.bBasePath.Click += new System.EventHandler(this.bBasePath_Click);
            // 
            // gbKeys
            // 
            this.gbKeys.Controls.Add(this.lKeyList);
            this.gbKeys.Controls.Add(this.tbKeyList);
            this.gbKeys.Controls.Add(this.bKeyList);
            this.gbKeys.Controls.Add(this.lKeyCalculator);
            this.gbKeys.Controls.Add(this.tbKeyCalculator);
            this.gbKeys.Controls.Add(this.bKeyCalculator);
            this.gbKeys.Controls.Add(this.lKeyNewNote);
            this.gbKeys.Controls.Add(this.tbKeyNewNote);
            this.gbKeys.Controls.Add(this.bKeyNewNote);
            this.gbKeys.Controls.Add(this.lKeyLastNote);
            this.gbKeys.Controls.Add(this.tbKeyLastNote);
            this.gbKeys.Controls.Add(this.bKeyLastNote);
            this.gbKeys.Location = new System.Drawing.Point(12, 410);
            this.gbKeys.Name = "gbKeys";
            this.gbKeys.Size = new System.Drawing.Size(416, 132);
            this.gbKeys.TabIndex = 3;
            this.gbKeys.TabStop = false;
            this.gbKeys.Text = "Горячие клавиши";
            // 
            // lKeyList
            // 
            this.lKeyList.AutoSize = true;
            this.lKeyList.Location = new System.Drawing.Point(8, 24);
            this.lKeyList.Name = "lKeyList";
            this.lKeyList.Size = new System.Drawing.Size(170, 13);
            this.lKeyList.Text = "Показать/скрыть список:";
            // 
            // tbKeyList
            // 
            this.tbKeyList.Location = new System.Drawing.Point(190, 20);
            this.tbKeyList.Name = "tbKeyList";
            this.tbKeyList.ReadOnly = true;
            this.tbKeyList.Size = new System.Drawing.Size(178, 20);
            this.tbKeyList.TabStop = false;
            // 
            // bKeyList
            // 
            this.bKeyList.Location = new System.Drawing.Point(374, 18);
            this.bKeyList.Name = "bKeyList";
            this.bKeyList.Size = new System.Drawing.Size(30, 23);
            this.bKeyList.TabIndex = 0;
            this.bKeyList.Tag = 0;
            this.bKeyList.Text = "...";
            this.bKeyList.UseVisualStyleBackColor = true;
            this.bKeyList.Click += new System.EventHandler(this.bHotKey_Click);
            // 
            // lKeyCalculator
            // 
            this.lKeyCalculator.AutoSize = true;
            this.lKeyCalculator.Location = new System.Drawing.Point(8, 51);
            this.lKeyCalculator.Name = "lKeyCalculator";
            this.lKeyCalculator.Size = new System.Drawing.Size(170, 13);
            this.lKeyCalculator.Text = "Показать/скрыть калькулятор:";
            // 
            // tbKeyCalculator
            // 
            this.tbKeyCalculator.Location = new System.Drawing.Point(190, 47);
            this.tbKeyCalculator.Name = "tbKeyCalculator";
            this.tbKeyCalculator.ReadOnly = true;
            this.tbKeyCalculator.Size = new System.Drawing.Size(178, 20);
            this.tbKeyCalculator.TabStop = false;
            // 
            // bKeyCalculator
            // 
            this.bKeyCalculator.Location = new System.Drawing.Point(374, 45);
            this.bKeyCalculator.Name = "bKeyCalculator";
            this.bKeyCalculator.Size = new System.Drawing.Size(30, 23);
            this.bKeyCalculator.TabIndex = 1;
            this.bKeyCalculator.Tag = 1;
            this.bKeyCalculator.Text = "...";
            this.bKeyCalculator.UseVisualStyleBackColor = true;
            this.bKeyCalculator.Click += new System.EventHandler(this.bHotKey_Click);
            // 
            // lKeyNewNote
            // 
            this.lKeyNewNote.AutoSize = true;
            this.lKeyNewNote.Location = new System.Drawing.Point(8, 78);
            this.lKeyNewNote.Name = "lKeyNewNote";
            this.lKeyNewNote.Size = new System.Drawing.Size(170, 13);
            this.lKeyNewNote.Text = "Новая заметка:";
            // 
            // tbKeyNewNote
            // 
            this.tbKeyNewNote.Location = new System.Drawing.Point(190, 74);
            this.tbKeyNewNote.Name = "tbKeyNewNote";
            this.tbKeyNewNote.ReadOnly = true;
            this.tbKeyNewNote.Size = new System.Drawing.Size(178, 20);
            this.tbKeyNewNote.TabStop = false;
            // 
            // bKeyNewNote
            // 
            this.bKeyNewNote.Location = new System.Drawing.Point(374, 72);
            this.bKeyNewNote.Name = "bKeyNewNote";
            this.bKeyNewNote.Size = new System.Drawing.Size(30, 23);
            this.bKeyNewNote.TabIndex = 2;
            this.bKeyNewNote.Tag = 2;
            this.bKeyNewNote.Text = "...";
            this.bKeyNewNote.UseVisualStyleBackColor = true;
            this.bKeyNewNote.Click += new System.EventHandler(this.bHotKey_Click);
            // 
            // lKeyLastNote
            // 
            this.lKeyLastNote.AutoSize = true;
            this.lKeyLastNote.Location = new System.Drawing.Point(8, 105);
            this.lKeyLastNote.Name = "lKeyLastNote";
            this.lKeyLastNote.Size = new System.Drawing.Size(170, 13);
            this.lKeyLastNote.Text = "Последняя заметка:";
            // 
            // tbKeyLastNote
            // 
            this.tbKeyLastNote.Location = new System.Drawing.Point(190, 101);
            this.tbKeyLastNote.Name = "tbKeyLastNote";
            this.tbKeyLastNote.ReadOnly = true;
            this.tbKeyLastNote.Size = new System.Drawing.Size(178, 20);
            this.tbKeyLastNote.TabStop = false;
            // 
            // bKeyLastNote
            // 
            this.bKeyLastNote.Location = new System.Drawing.Point(374, 99);
            this.bKeyLastNote.Name = "bKeyLastNote";
            this.bKeyLastNote.Size = new System.Drawing.Size(30, 23);
            this.bKeyLastNote.TabIndex = 3;
            this.bKeyLastNote.Tag = 3;
            this.bKeyLastNote.Text = "...";
            this.bKeyLastNote.UseVisualStyleBackColor = true;
            this.bKeyLastNote.Click += new System.EventHandler(this.bHotKey_Click);
            // 
            // bOK
            // 
            this.bOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.bOK.Location = new System.Drawing.Point(272, 552);
            this.bOK.Name = "bOK";
            this.bOK.Size = new System.Drawing.Size(75, 23);
            this.bOK.TabIndex = 4;
            this.bOK.Text = "ОК";
            this.bOK.UseVisualStyleBackColor = true;
            this.bOK.Click += new System.EventHandler(this.bOK_Click);
            // 
            // bCancel
            // 
            this.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.bCancel.Location = new System.Drawing.Point(353, 552);
            this.bCancel.Name = "bCancel";
            this.bCancel.Size = new System.Drawing.Size(75, 23);
            this.bCancel.TabIndex = 5;
            this.bCancel.Text = "Отмена";
            this.bCancel.UseVisualStyleBackColor = true;
            // 
            // dlgColor
            // 
            this.dlgColor.FullOpen = true;
            // 
            // dlgSound
            // 
            this.dlgSound.DefaultExt = "wav";
            this.dlgSound.Filter = "Звуковые файлы *.wav|*.wav|Все файлы|*.*";
            // 
            // dlgBasePath
            // 
            this.dlgBasePath.DefaultExt = "dat";
            this.dlgBasePath.Filter = "Файлы заметок *.dat|*.dat|Все файлы|*.*";
            this.dlgBasePath.OverwritePrompt = false;
            // 
            // fSettings
            // 
            this.AcceptButton = this.bOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.bCancel;
            this.ClientSize = new System.Drawing.Size(440, 587);
            this.Controls.Add(this.gbNotes);
            this.Controls.Add(this.gbSound);
            this.Controls.Add(this.gbCommon);
            this.Controls.Add(this.gbKeys);
            this.Controls.Add(this.bOK);
            this.Controls.Add(this.bCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "fSettings";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Настройки";
            this.VisibleChanged += new System.EventHandler(this.fSettings_VisibleChanged);
            this.gbNotes.ResumeLayout(false);
            this.gbNotes.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numWidth)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numHeight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numShowTime)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numFadeSteps)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numDeleteInterval)).EndInit();
            this.gbSound.ResumeLayout(false);
            this.gbSound.PerformLayout();
            this.gbCommon.ResumeLayout(false);
            this.gbCommon.PerformLayout();
            this.gbKeys.ResumeLayout(false);
            this.gbKeys.PerformLayout();
            this.ResumeLayout(false);

        }
        #endregion
        public fSettings()
        {
            InitializeComponent();
            // Built after InitializeComponent, because the boxes are null before it; box i must
            // sit next to the button whose Tag is i, from 0 to 3.
            HotKeyBoxes = new TextBox[] { tbKeyList, tbKeyCalculator, tbKeyNewNote, tbKeyLastNote };
        }

        /// <summary>
        /// The same form can be shown many times, so every showing starts from cBase's values and
        /// whatever was left from a cancelled one is dropped.
        /// </summary>
        private void fSettings_VisibleChanged(object sender, EventArgs e)
        {
            // VisibleChanged also fires when the form is hidden, and then there is nothing to
            // load.
            if (!Visible)
                return;
            // Stored values go straight into the NumericUpDowns, so a number outside a box's range
            // (50 to 2000 for the size, 0 to 3600 for show time, 1 to 1000 for fade steps) makes
            // the setter throw.
            numWidth.Value = cBase.ReminderSize.Width;
            numHeight.Value = cBase.ReminderSize.Height;
            bColor.BackColor = cBase.DefaultColor;
            numShowTime.Value = cBase.ReminderShowTime;
            numFadeSteps.Value = cBase.ReminderFadeSteps;
            chkDeleteOldNotes.Checked = cBase.DeleteOldNotes;
            // The box counts hours while the setting is a TimeSpan; a value outside 1 to 87600
            // hours throws here.
            numDeleteInterval.Value = (decimal)cBase.DeleteOldNotesInterval.TotalHours;
            chkPinByDefault.Checked = cBase.PinByDefault;
            chkSoundOn.Checked = cBase.NoteViewSoundOn;
            tbSound.Text = cBase.NoteViewSound;
            chkResultAutoCopy.Checked = cBase.ResultAutoCopy;
            chkHideOnClose.Checked = cBase.HideOnClose;
            chkAutoRun.Checked = cBase.AutoRun;
            tbBasePath.Text = cBase.NoteBasePath;

            // Keys and KeyModifiers are enums and are copied by value, so picking new hotkeys
            // leaves cBase.KeyboardSettings unchanged until OK.
            PickedKeys[0] = cBase.KeyboardSettings.HK_ShowHideNoteList;
            PickedModifiers[0] = cBase.KeyboardSettings.HM_ShowHideNoteList;
            PickedKeys[1] = cBase.KeyboardSettings.HK_ShowHideCalculator;
            PickedModifiers[1] = cBase.KeyboardSettings.HM_ShowHideCalculator;
            PickedKeys[2] = cBase.KeyboardSettings.HK_NewNote;
            PickedModifiers[2] = cBase.KeyboardSettings.HM_NewNote;
            PickedKeys[3] = cBase.KeyboardSettings.HK_LastNote;
            PickedModifiers[3] = cBase.KeyboardSettings.HM_LastNote;
            for (int i = 0; i < PickedKeys.Length; i++)
                ShowHotKey(i);
        }

        private void ShowHotKey(int i)
        {
            // Modifiers are prepended Shift first, then Alt, then Ctrl, so the text reads Ctrl,
            // Alt, Shift, key; for example Control|Shift with Keys.N gives "Ctrl + Shift + N".
            string text = PickedKeys[i].ToString();
            if ((PickedModifiers[i] & KeyModifiers.Shift) == KeyModifiers.Shift)
                text = "Shift + " + text;
            if ((PickedModifiers[i] & KeyModifiers.Alt) == KeyModifiers.Alt)
                text = "Alt + " + text;
            if ((PickedModifiers[i] & KeyModifiers.Control) == KeyModifiers.Control)
                text = "Ctrl + " + text;
            HotKeyBoxes[i].Text = text;
        }

        private void bHotKey_Click(object sender, EventArgs e)
        {
            // The Tag (0 to 3, set in the designer) picks which hotkey slot this click edits.
            int i = (int)((Button)sender).Tag;
            fSetHotKey f = new fSetHotKey();
            f.ShowDialog();
            // A result of Keys.None leaves the slot and its displayed text unchanged.
            if (f.resKey == Keys.None)
                return;
            PickedKeys[i] = f.resKey;
            // fSetHotKey gives the Keys modifier flags; RegisterHotKey takes KeyModifiers.
            PickedModifiers[i] = KeyModifiers.None;
            // Each flag is tested on its own, so any combination carries over; for example resMod
            // Control|Shift becomes KeyModifiers Control|Shift.
            if ((f.resMod & Keys.Alt) == Keys.Alt)
                PickedModifiers[i] |= KeyModifiers.Alt;
            if ((f.resMod & Keys.Control) == Keys.Control)
                PickedModifiers[i] |= KeyModifiers.Control;
            if ((f.resMod & Keys.Shift) == Keys.Shift)
                PickedModifiers[i] |= KeyModifiers.Shift;
            ShowHotKey(i);
        }

        private void bColor_Click(object sender, EventArgs e)
        {
            // Seeding the dialog with the button's colour opens it on the current choice, and
            // Cancel keeps that colour.
            dlgColor.Color = bColor.BackColor;
            if (dlgColor.ShowDialog() == DialogResult.OK)
                bColor.BackColor = dlgColor.Color;
        }

        private void bSound_Click(object sender, EventArgs e)
        {
            // Seeding the file name opens the dialog on the current sound, and a cancelled dialog
            // leaves the typed text as it is.
            dlgSound.FileName = tbSound.Text;
            if (dlgSound.ShowDialog() == DialogResult.OK)
                tbSound.Text = dlgSound.FileName;
        }

        private void bBasePath_Click(object sender, EventArgs e)
        {
            // OverwritePrompt is off in the designer, so choosing an existing notes file brings no
            // overwrite question.
            dlgBasePath.FileName = tbBasePath.Text;
            if (dlgBasePath.ShowDialog() == DialogResult.OK)
                tbBasePath.Text = dlgBasePath.FileName;
        }

        private void bOK_Click(object sender, EventArgs e)
        {
            cBase.ReminderSize = new Size((int)numWidth.Value, (int)numHeight.Value);
            cBase.DefaultColor = bColor.BackColor;
            cBase.ReminderShowTime = (int)numShowTime.Value;
            cBase.ReminderFadeSteps = (int)numFadeSteps.Value;
            cBase.DeleteOldNotes = chkDeleteOldNotes.Checked;
            // Only whole hours are stored, because the cast drops any fraction of the box's value.
            cBase.DeleteOldNotesInterval = TimeSpan.FromHours((int)numDeleteInterval.Value);
            cBase.PinByDefault = chkPinByDefault.Checked;
            cBase.NoteViewSoundOn = chkSoundOn.Checked;
            cBase.NoteViewSound = tbSound.Text;
            cBase.ResultAutoCopy = chkResultAutoCopy.Checked;
            cBase.HideOnClose = chkHideOnClose.Checked;
            cBase.AutoRun = chkAutoRun.Checked;
            cBase.NoteBasePath = tbBasePath.Text;

            // Each registered hotkey is found by its old keys, so it is moved before the new keys
            // are stored.
            cBase.HotKeys.ReRegister(cBase.KeyboardSettings.HK_ShowHideNoteList, cBase.KeyboardSettings.HM_ShowHideNoteList, PickedKeys[0], PickedModifiers[0]);
            cBase.KeyboardSettings.HK_ShowHideNoteList = PickedKeys[0];
            cBase.KeyboardSettings.HM_ShowHideNoteList = PickedModifiers[0];
            // The calculator, new-note and last-note hotkeys follow the same move-then-store
            // order, using slots 1 to 3.
            cBase.HotKeys.ReRegister(cBase.KeyboardSettings.HK_ShowHideCalculator, cBase.KeyboardSettings.HM_ShowHideCalculator, PickedKeys[1], PickedModifiers[1]);
            cBase.KeyboardSettings.HK_ShowHideCalculator = PickedKeys[1];
            cBase.KeyboardSettings.HM_ShowHideCalculator = PickedModifiers[1];
            cBase.HotKeys.ReRegister(cBase.KeyboardSettings.HK_NewNote, cBase.KeyboardSettings.HM_NewNote, PickedKeys[2], PickedModifiers[2]);
            cBase.KeyboardSettings.HK_NewNote = PickedKeys[2];
            cBase.KeyboardSettings.HM_NewNote = PickedModifiers[2];
            cBase.HotKeys.ReRegister(cBase.KeyboardSettings.HK_LastNote, cBase.KeyboardSettings.HM_LastNote, PickedKeys[3], PickedModifiers[3]);
            cBase.KeyboardSettings.HK_LastNote = PickedKeys[3];
            cBase.KeyboardSettings.HM_LastNote = PickedModifiers[3];

            // Saving comes last so that it writes every value and hotkey set above.
            cBase.SaveSettings();
        }
    }
}
