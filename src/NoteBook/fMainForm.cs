/*
 * Runs the tray-based note list: it builds a ListView from cBase.aNotes and offers add, view,
 * edit, delete, pin, search, filter, import and export, plus helper windows. Two 200 ms timers
 * drive the background work: timerMain refreshes the moon button about once a minute, removes
 * expired auto-clearable notes and queues due reminders in aReminds, and timerQueue shows those
 * reminders one at a time. Every note's OnChange leads to FillNoteList, which rebuilds the rows
 * and then re-syncs the buttons and the tray menu. SetButtonsOnList stores the pin action in
 * tsbPin.Tag, and Pin reads it back. ShowHideList, Resize, Shown and FormClosing share the
 * NeedMinimize, FirstShow and ForceClose flags, so the window starts hidden and a close hides it
 * unless it comes from the tray menu.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    public partial class fMainForm: Form
    {
        /// <summary>
        /// Built from the list's own font in the constructor and shared by every row: bold marks
        /// notes with HandClearing set, which timerMain_Tick never removes automatically; regular
        /// marks all other notes.
        /// </summary>
        private Font RegularFont;
        private Font BoldFont;

        /// <summary>
        /// Depth-first search that returns true when c or any nested child control has focus.
        /// ShowHideList calls it on the whole form to choose between hiding the window and bringing
        /// it forward.
        /// </summary>
        private bool SomeWhereFocus(Control c)
        {
            if (c.Focused)
                return true;
            foreach (Control cc in c.Controls)
            {
                if (SomeWhereFocus(cc))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Hot key callbacks registered in the constructor; each one forwards to the same method as
        /// the matching tray menu item.
        /// </summary>
        private void ShowHideKeyHandler(object o, EventArgs args)
        {
            ShowHideList();
        }

        private void NewNoteKeyHandler(object o, EventArgs args)
        {
            AddNote();
        }

        private void LastNoteKeyHandler(object o, EventArgs args)
        {
            ShowLastNote();
        }

        /// <summary>
        /// Re-dated about once a minute by timerMain_Tick; it supplies the moon button's icon and
        /// tooltip.
        /// </summary>
        private cMoon MoonPhase = new cMoon();
        private fMoonCalendar MoonCalendarForm = new fMoonCalendar();

        private ItemComparer itemComparer = new ItemComparer();

        /// <summary>
        /// Number of timerMain ticks between moon refreshes; the constructor replaces this starting
        /// value.
        /// </summary>
        int MoonPhaseTimerInterval = 100000;
        /// <summary>
        /// Countdown to the next moon refresh; because it starts at 0, the first tick refreshes at
        /// once.
        /// </summary>
        private int MoonPhaseTimerCount;

        /// <summary>
        /// Used by the toolbar settings button, while the tray menu opens a new fSettings each
        /// time. CalculatorForm lives as long as the form, so every ShowHide call acts on one
        /// instance.
        /// </summary>
        fSettings SettingsForm = new fSettings();
        fCalculator CalculatorForm = new fCalculator();

        /// <summary>
        /// Notes waiting for a reminder: timerMain_Tick fills it without duplicates, and
        /// timerQueue_Tick drains it.
        /// </summary>
        Queue<cNote> aReminds = new Queue<cNote>();

        /// <summary>
        /// FirstShow limits the hiding to the first Shown event. ForceClose lets the tray close
        /// item get past the hide-on-close rule in fMainForm_FormClosing.
        /// </summary>
        bool FirstShow = true;
        bool ForceClose = false;

 

        public fMainForm()
        {
            InitializeComponent();
            // Converts one minute into timer ticks: with the 200 ms designer interval, 60000 / 200
            // = 300. This must follow InitializeComponent, which sets Interval.
            MoonPhaseTimerInterval = 60000 / timerMain.Interval;

            // Registers four global hot keys, each with its key and modifier taken from
            // cBase.KeyboardSettings, bound to the handlers above and to CalculatorHandler.
            cBase.HotKeys.RegisterHotKey(cBase.KeyboardSettings.HK_ShowHideNoteList, cBase.KeyboardSettings.HM_ShowHideNoteList, new EventHandler(ShowHideKeyHandler));
            cBase.HotKeys.RegisterHotKey(cBase.KeyboardSettings.HK_NewNote, cBase.KeyboardSettings.HM_NewNote, new EventHandler(NewNoteKeyHandler));
            cBase.HotKeys.RegisterHotKey(cBase.KeyboardSettings.HK_LastNote, cBase.KeyboardSettings.HM_LastNote, new EventHandler(LastNoteKeyHandler));
            cBase.HotKeys.RegisterHotKey(cBase.KeyboardSettings.HK_ShowHideCalculator, cBase.KeyboardSettings.HM_ShowHideCalculator, new EventHandler(CalculatorHandler));

            // Needs lvNotes from InitializeComponent; FillNoteList below uses both fonts.
            RegularFont = new Font(lvNotes.Font, FontStyle.Regular);
            BoldFont = new Font(lvNotes.Font, FontStyle.Bold);

            aReminds.Clear();
            // Installed before the first fill; lvNotes_ColumnClick casts ListViewItemSorter back
            // to ItemComparer.
            lvNotes.ListViewItemSorter = itemComparer;

            // Subscribing before the first fill makes any later change to a loaded note rebuild
            // the list.
            SubscribeToPresentNotes();
            FillNoteList();
            timerMain.Start();
            timerQueue.Start();
        }

        private void SubscribeToPresentNotes()
        {
            foreach (cNote n in cBase.aNotes)
            {
                n.OnChange += new EventHandler(n_OnChange);
            }
        }

        /// <summary>
        /// Rebuilds every row from cBase.aNotes. With the filter button checked, only notes whose
        /// text contains the search text get a row; string.Contains compares ordinally and is
        /// case-sensitive. Each row holds reminder time, creation time and text, takes the note's
        /// color, and keeps the note in Tag, which the selection handlers cast back to cNote. It
        /// ends by re-syncing the buttons, because clearing the items drops the selection.
        /// </summary>
        private void FillNoteList()
        {
            this.lvNotes.Items.Clear();
            foreach (cNote n in cBase.aNotes)
            {
                if (!tschkFilter.Checked || n.Text.Contains(tstbSearch.Text))
                {
                    ListViewItem i = this.lvNotes.Items.Add(n.ActivateTime.ToString());
                    i.SubItems.Add(n.CreationTime.ToString());
                    i.SubItems.Add(n.Text);
                    i.BackColor = n.ReminderColor;
                    i.Tag = n;
                    i.ImageIndex = 2;
                    if (n.HandClearing)
                        i.Font = BoldFont;
                    else
                        i.Font = RegularFont;
                }
            }
            SetButtonsOnList();
            SetContextMenuSysBar();
        }

        private void button1_Click(object sender, EventArgs e)
        {
            AddNote();
        }

        private void AddNote()
        {
            // Passes the current time plus one hour, a one-hour span, 0, and the default color and
            // pin setting from cBase. Clipboard text becomes the starting text only when its
            // length is within cBase.MaxClipboardTextLenght. Clipboard.GetText returns an empty
            // string when the clipboard holds no text, which leaves the note empty.
            cNote n = new cNote("", DateTime.Now + new TimeSpan(1, 0, 0), new TimeSpan(1, 0, 0), 0, cBase.DefaultColor, cBase.PinByDefault);
            if (Clipboard.GetText().Length <= cBase.MaxClipboardTextLenght)
                n.Text = Clipboard.GetText();
            // Subscribed before Show, so edits made in the note window already refresh the list.
            n.OnChange += new EventHandler(n_OnChange);
            n.Show(true, fNoteShow.NoteViewMode.NoteEditText);
            // The window is not modal: a note still empty here is added to cBase once its text is
            // saved, and one never given text is not added.
            if (n.Text == "")
            {
                // The Contains check stops later saves of the same note from adding it again.
                n.OnChange += delegate { if (n.Text != "" && !cBase.aNotes.Contains(n)) { cBase.AddNote(n); FillNoteList(); } };
                return;
            }
            cBase.AddNote(n);
            FillNoteList();
        }

        /// <summary>
        /// Shared by every note's OnChange: any change to any note rebuilds the whole list.
        /// </summary>
        private void n_OnChange(object sender, EventArgs e)
        {
            FillNoteList();
        }

        /// <summary>
        /// Runs every 200 ms and does three jobs in order: moon refresh, removal of old notes,
        /// queueing of due reminders.
        /// </summary>
        private void timerMain_Tick(object sender, EventArgs e)
        {
            // The post-decrement compares before it subtracts, so after a reset to 300 the next
            // refresh comes on the 301st tick, about 60.2 s later.
            if (MoonPhaseTimerCount-- <= 0)
            {
                MoonPhaseTimerCount = MoonPhaseTimerInterval;
                MoonPhase.Date = DateTime.Now;
                tsbMoon.Image = MoonPhase.Image16;
                tsbMoon.ToolTipText = MoonPhase.PhaseName + "\r\n" + Math.Round(MoonPhase.AG,0) + "-й лунный день";
            }

            // A note is removed only when cBase allows auto-deletion, its HandClearing is off, and
            // its LastActivateTime plus DeleteOldNotesInterval has passed. For example, a note
            // last active at 10:00 with a one-day interval goes on the first tick after 10:00 the
            // next day.
            if (cBase.DeleteOldNotes)
            {
                bool retry = false;
                bool UpdateNeeded = false;
                do
                {
                    retry = false;
                    // The scan restarts at index 0 after each removal because RemoveNote shifts
                    // cBase.aNotes under the index. The do loop ends after a full pass that
                    // removes nothing.
                    for (int i = 0; i < cBase.aNotes.Count; i++)
                    {
                        if (!cBase.aNotes[i].HandClearing && cBase.aNotes[i].LastActivateTime + cBase.DeleteOldNotesInterval < DateTime.Now)
                        {
                            cBase.RemoveNote(cBase.aNotes[i]);
                            retry = true;
                            UpdateNeeded = true;
                            break;
                        }
                    }
                } while (retry);
                // The list is rebuilt once, after all removals.
                if (UpdateNeeded)
                {
                    FillNoteList();
                }
            }

            // A note is due while the current time lies between its NextActivateTime and its
            // LastActivateTime and it still has reminds left.
            foreach (cNote n in cBase.aNotes)
            {
                if (n.LastActivateTime >= DateTime.Now && n.NextActivateTime <= DateTime.Now && n.RemindsLeft > 0)
                {
                    bool found = false;
                    // This reference search keeps each note in the queue at most once.
                    foreach (cNote na in aReminds)
                    {
                        if (na == n)
                        {
                            found = true;
                            break;
                        }
                    }
                    if (!found)
                        aReminds.Enqueue(n);
                }
            }
        }

        /// <summary>
        /// Shows at most one queued reminder per tick, and none while cBase.CurrentlyReminding is
        /// set, so reminders appear one after another in queue order.
        /// </summary>
        private void timerQueue_Tick(object sender, EventArgs e)
        {
            if (aReminds.Count == 0)
                return;
            if (cBase.CurrentlyReminding)
                return;
            cNote n = aReminds.Dequeue();
            n.Show();
            this.Focus();
            return;
        }

        private void tsbAdd_Click(object sender, EventArgs e)
        {
            AddNote();
        }

        private void tsbDelete_Click(object sender, EventArgs e)
        {
            DeleteNotes();
        }

        private void tsbEdit_Click(object sender, EventArgs e)
        {
            EditNote();
        }

        /// <summary>
        /// Does nothing without a selection. A single note gets a plain yes/no question; several
        /// notes get a question with their count and a plural form. Each selected note is removed
        /// from cBase, and then the list is rebuilt once.
        /// </summary>
        private void DeleteNotes()
        {
            if (lvNotes.SelectedItems.Count == 0)
                return;

            if (lvNotes.SelectedItems.Count == 1 && MessageBox.Show("Уверены, что хотите удалить заметку?", "Удаление", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                return;

            if (lvNotes.SelectedItems.Count > 1)
            {
                // The plural form follows the count: a count ending in 1, except 11, gives
                // "заметку" (21); one ending in 2 to 4 outside 10 to 20 gives "заметки" (3, 22);
                // any other count keeps "заметок" (5, 11, 12).
                string noteWord = "заметок";
                if (lvNotes.SelectedItems.Count % 10 == 1 && lvNotes.SelectedItems.Count != 11)
                    noteWord = "заметку";
                if (lvNotes.SelectedItems.Count % 10 >= 2 && lvNotes.SelectedItems.Count % 10 <= 4)
                {
                    if (lvNotes.SelectedItems.Count < 10 || lvNotes.SelectedItems.Count > 20)
                        noteWord = "заметки";
                }
                if (MessageBox.Show("Уверены, что хотите удалить " + lvNotes.SelectedItems.Count.ToString() + " " + noteWord + "?", "Удаление", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                    return;
            }

           
            foreach (ListViewItem i in lvNotes.SelectedItems)
            {
                cBase.RemoveNote(i.Tag as cNote);
            }
            FillNoteList();
        }

        private void lvNotes_SelectedIndexChanged(object sender, EventArgs e)
        {
            SetButtonsOnList();
        }

        /// <summary>
        /// The tray item's label follows Visible: "hide list" while the form is shown, "show list"
        /// while it is hidden.
        /// </summary>
        private void SetContextMenuSysBar()
        {
            if (Visible)
                miShowHide.Text = "Скрыть список заметок";
            else
                miShowHide.Text = "Показать список заметок";
        }

        /// <summary>
        /// Syncs the toolbar and the context menu with the selection. Delete, pin and show need at
        /// least one note; edit needs exactly one.
        /// </summary>
        private void SetButtonsOnList()
        {
            if (lvNotes.SelectedItems.Count == 0)
            {
                tsbDelete.Enabled = false;
                tsbDelete.ToolTipText = "Чтобы удалить заметку, выберите её";
                miDelete.Enabled = false;
                tsbEdit.ToolTipText = "Чтобы редактировать заметку, выберите её";
                tsbPin.Enabled = false;
                tsbPin.Text = "Вкл. автоочистку";
                tsbPin.ToolTipText = "Отметить заметки как удаляемые автоматически";
                miPin.Enabled = false;
                miPin.Text = "Вкл. автоочистку";
                miPin.ToolTipText = "Отметить заметки как удаляемые автоматически";
                miShowNote.Enabled = false;
            }
            else
            {
                tsbDelete.Enabled = true;
                tsbDelete.ToolTipText = "Удалить заметку";
                miDelete.Enabled = true;
                tsbPin.Enabled = true;
                miPin.Enabled = true;
                miShowNote.Enabled = true;

                bool AllHandClearing = true;
                foreach (ListViewItem i in lvNotes.SelectedItems)
                {
                    if (!(i.Tag as cNote).HandClearing)
                    {
                        AllHandClearing = false;
                        break;
                    }
                }
                // When every selected note is already hand-cleared, the pin action turns
                // auto-clearing back on, so Tag is false. If even one is not, Tag is true and the
                // action marks them all as hand-cleared.
                if (AllHandClearing)
                {
                    tsbPin.Text = "Вкл. автоочистку";
                    tsbPin.ToolTipText = "Отметить заметки как удаляемые автоматически";
                    tsbPin.Tag = false;
                    miPin.Text = "Разрешить автоочистку";
                    miPin.ToolTipText = "Отметить заметки как удаляемые автоматически";
                    miPin.Tag = false;
                }
                else
                {
                    tsbPin.Text = "Выкл. автоочистку";
                    tsbPin.ToolTipText = "Отметить заметки как удаляемые только вручную";
                    tsbPin.Tag = true;
                    miPin.Text = "Запретить автоочистку";
                    miPin.ToolTipText = "Отметить заметки как удаляемые только вручную";
                    miPin.Tag = true;
                }
            }
            if (lvNotes.SelectedItems.Count != 1)
            {
                miEdit.Enabled = false;
                tsbEdit.Enabled = false;
                if (lvNotes.SelectedItems.Count > 1)
                    tsbEdit.ToolTipText = "Для редактирования выберите одну заметку";
            }
            else
            {
                miEdit.Enabled = true;
                tsbEdit.Enabled = true;
                tsbEdit.ToolTipText = "Редактировать заметку";
            }
            miDelete.Text = "Удалить заметку";
            // Uses the same plural rule as DeleteNotes; for example, 4 selected notes give
            // "Удалить 4 заметки".
            if (lvNotes.SelectedItems.Count > 1)
            {
                string noteWord = "заметок";
                if (lvNotes.SelectedItems.Count % 10 == 1 && lvNotes.SelectedItems.Count != 11)
                    noteWord = "заметку";
                if (lvNotes.SelectedItems.Count % 10 >= 2 && lvNotes.SelectedItems.Count % 10 <= 4)
                {
                    if (lvNotes.SelectedItems.Count < 10 || lvNotes.SelectedItems.Count > 20)
                        noteWord = "заметки";
                }
                tsbDelete.ToolTipText = "Удалить " + lvNotes.SelectedItems.Count.ToString() + " " + noteWord;
                miDelete.Text = "Удалить " + lvNotes.SelectedItems.Count.ToString() + " " + noteWord;
            }
        }

        /// <summary>
        /// Opens the note read-only, and only when exactly one row is selected. EditNote below does
        /// the same in text-edit mode.
        /// </summary>
        private void lvNotes_DoubleClick(object sender, EventArgs e)
        {
            if (lvNotes.SelectedItems.Count != 1)
                return;
            cNote n = lvNotes.SelectedItems[0].Tag as cNote;
            n.Show(true, fNoteShow.NoteViewMode.NoteView);
            return;
        }

        private void EditNote()
        {
            if (lvNotes.SelectedItems.Count != 1)
                return;
            cNote n = lvNotes.SelectedItems[0].Tag as cNote;
            n.Show(true, fNoteShow.NoteViewMode.NoteEditText);
            return;
        }

        private void miAdd_Click(object sender, EventArgs e)
        {
            AddNote();
        }

        private void удалитьЗаметкуToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DeleteNotes();
        }

        private void редактироватьЗаметкуToolStripMenuItem_Click(object sender, EventArgs e)
        {
            EditNote();
        }

        private void показатьСписокЗаметокToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ShowHideList();
        }

        private void закрытьToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ForceClose = true;
            Close();
        }

 

        /// <summary>
        /// While this is false, fMainForm_Resize leaves Visible alone.
        /// </summary>
        private bool NeedMinimize = true;

        private void ShowHideList()
        {
            // From minimized or hidden the list is restored and shown. If it is normal and holds
            // focus, it is hidden to the tray. If it is normal but unfocused, it is only brought
            // forward. Visible is for Mono: with no window manager Minimized does not stick.
            if (WindowState != FormWindowState.Normal || !Visible)
            {
                Visible = true;
                WindowState = FormWindowState.Normal;
                Activate();
            }
            else
            {
                if (SomeWhereFocus(this))
                {
                    // Changing WindowState raises Resize. Clearing the flag keeps fMainForm_Resize
                    // out of this step, and Visible is then set false explicitly.
                    NeedMinimize = false;
                    WindowState = FormWindowState.Minimized;
                    NeedMinimize = true;
                    Visible = false;
                }
                else
                {
                    Visible = true;
                    Activate();
                }
            }
            SetContextMenuSysBar();
        }

        /// <summary>
        /// Only a left click toggles the list; the right button opens contextMenuStrip2, which the
        /// designer ties to the icon.
        /// </summary>
        private void notifyIcon1_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                Activate();
                ShowHideList();
            }
        }

        /// <summary>
        /// Only a user close of this form is intercepted; closes for other reasons, such as
        /// shutdown or Application.Exit, go through. With HideOnClose set and no close from the
        /// tray item, the close is cancelled, and ShowHideList hides the focused window to the
        /// tray.
        /// </summary>
        private void fMainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (sender != this)
                return;
            if (e.CloseReason != System.Windows.Forms.CloseReason.UserClosing)
                return;
            if (cBase.HideOnClose && !ForceClose)
            {
                e.Cancel = true;
                ShowHideList();
            }
        }

        /// <summary>
        /// Starts the program in the tray: the first Shown hides the window and then minimizes it,
        /// and fMainForm_Resize keeps a minimized form hidden. Later Shown events skip the hiding.
        /// </summary>
        private void fMainForm_Shown(object sender, EventArgs e)
        {
            if (FirstShow)
                Visible = false;
            SetContextMenuSysBar();
            WindowState = FormWindowState.Minimized;
            FirstShow = false;
        }

        private void добавитьЗаметкуToolStripMenuItem_Click(object sender, EventArgs e)
        {
            AddNote();
        }

        private void toolStripButton2_Click(object sender, EventArgs e)
        {
            SettingsForm.ShowDialog();
        }

        /// <summary>
        /// Sets the clicked column on the shared ItemComparer and re-sorts. Every other column
        /// loses its arrow (ImageIndex -1); the clicked one gets image 0 of ilSorter when
        /// sortAscending is true, otherwise image 1.
        /// </summary>
        private void lvNotes_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            ((ItemComparer)((ListView)sender).ListViewItemSorter).ColumnIndex = e.Column;
            ((ListView)sender).Sort();
            for (int i = 0; i < ((ListView)sender).Columns.Count; i++)
            {
                if (i != e.Column)
                    ((ListView)sender).Columns[i].ImageIndex = -1;
            }
            if (((ItemComparer)((ListView)sender).ListViewItemSorter).sortAscending)
                ((ListView)sender).Columns[e.Column].ImageIndex = 0;
            else
                ((ListView)sender).Columns[e.Column].ImageIndex = 1;
        }

        /// <summary>
        /// Shows or hides the export strip to match the button and resizes the list: at the
        /// designer width, 938 - 90 - 3 = 845 px with the strip and 935 px without it.
        /// </summary>
        private void tsbExportPanel_Click(object sender, EventArgs e)
        {
            tsExport.Visible = tsbExportPanel.Checked;
            lvNotes.Width = ClientRectangle.Width - tsExport.Width * (tsExport.Visible ? 1 : 0) - 3;
        }

        /// <summary>
        /// Export handler: nothing happens when there are no notes or the dialog is cancelled;
        /// otherwise the chosen file name goes to cBase.Save.
        /// </summary>
        private void toolStripButton3_Click(object sender, EventArgs e)
        {
            if (cBase.aNotes.Count == 0)
                return;
            if (dlgSaveNotes.ShowDialog() == DialogResult.Cancel)
                return;
            cBase.Save(dlgSaveNotes.FileName);
        }

        private void tsbImport_Click(object sender, EventArgs e)
        {
            if (dlgOpenNotes.ShowDialog() == DialogResult.Cancel)
                return;
            // A file that is not a notes file leaves the present notes as they were. Save and the
            // list refresh run either way; loaded notes get their OnChange refresh again.
            if (!cBase.Load(dlgOpenNotes.FileName))
            {
                MessageBox.Show("Указанный файл не является файлом заметок, или создан более ранней версией", "Ошибка открытия файла", MessageBoxButtons.OK, MessageBoxIcon.Error);
                // Reloads the notes from cBase.NoteBasePath after the failed load.
                cBase.Load(cBase.NoteBasePath);
            }
            SubscribeToPresentNotes();
            cBase.Save();
            FillNoteList();
        }

        private void настройкиToolStripMenuItem_Click(object sender, EventArgs e)
        {
            using (fSettings SettingsForm= new fSettings())
                SettingsForm.ShowDialog();
        }

        /// <summary>
        /// Pin applies the action prepared by SetButtonsOnList. Running SetButtonsOnList again
        /// afterwards switches the labels to the opposite action.
        /// </summary>
        private void tsbPin_Click(object sender, EventArgs e)
        {
            Pin();
            SetButtonsOnList();
        }

        /// <summary>
        /// Sets HandClearing on each selected note from tsbPin.Tag, for the menu item as well, and
        /// restyles the row in place so the selection is kept. The Tag is unboxed only inside the
        /// loop, and cBase.Save runs only when at least one note was changed.
        /// </summary>
        void Pin()
        {
            bool save = false;
            foreach (ListViewItem i in lvNotes.SelectedItems)
            {
                (i.Tag as cNote).HandClearing = (bool)tsbPin.Tag;
                if ((i.Tag as cNote).HandClearing)
                    i.Font = BoldFont;
                else
                    i.Font = RegularFont;
                save = true;
            }
            if (save)
                cBase.Save();
        }

        private void miPin_Click(object sender, EventArgs e)
        {
            Pin();
            SetButtonsOnList();
        }

        /// <summary>
        /// The About, moon calendar and stopwatch windows are each created new, shown modally and
        /// disposed on close.
        /// </summary>
        private void tsbHelp_Click(object sender, EventArgs e)
        {
            using (About af = new About())
                af.ShowDialog();
        }

        /// <summary>
        /// Hides the form whenever it is minimized, except while ShowHideList does the minimizing
        /// itself.
        /// </summary>
        private void fMainForm_Resize(object sender, EventArgs e)
        {
            if (!NeedMinimize)
                return;
            if (WindowState == FormWindowState.Minimized)
                Visible = false;
        }

        /// <summary>
        /// With the filter on, an empty box restores the full list; otherwise the list is rebuilt
        /// from the matching notes and the first row is selected. With the filter off, the list
        /// stays as it is and only the first matching note in cBase.aNotes order is selected. Since
        /// every string contains "", an empty box then selects the first note.
        /// </summary>
        private void tstbSearch_TextChanged(object sender, EventArgs e)
        {
            lvNotes.SelectedItems.Clear();
            if (tschkFilter.Checked && tstbSearch.Text == "")
            {
                FillNoteList();
                return;
            }
            if (tschkFilter.Checked)
                lvNotes.Items.Clear();
            foreach (cNote n in cBase.aNotes)
            {
                if (n.Text.Contains(tstbSearch.Text))
                {
                    if (tschkFilter.Checked)
                    {
                        ListViewItem i = this.lvNotes.Items.Add(n.ActivateTime.ToString());
                        i.SubItems.Add(n.CreationTime.ToString());
                        i.SubItems.Add(n.Text);
                        i.BackColor = n.ReminderColor;
                        i.Tag = n;
                        i.ImageIndex = 2;
                        if (n.HandClearing)
                            i.Font = BoldFont;
                        else
                            i.Font = RegularFont;
                    }
                    else
                    {
                        foreach (ListViewItem i in lvNotes.Items)
                        {
                            if (i.Tag as cNote == n)
                            {
                                i.Selected = true;
                                break;
                            }
                        }
                        // Leaves the note loop, so with the filter off at most one note is ever
                        // selected.
                        break;
                    }
                }
            }
            SetButtonsOnList();
            if (tschkFilter.Checked && lvNotes.Items.Count != 0)
            {
                lvNotes.Items[0].Selected = true;
            }
        }

        /// <summary>
        /// Toggling the filter rebuilds the list with or without the search text applied.
        /// </summary>
        private void tschkFilter_CheckedChanged(object sender, EventArgs e)
        {
            FillNoteList();
        }

        /// <summary>
        /// The toolbar button and the hot key both call ShowHide on the same CalculatorForm.
        /// </summary>
        private void toolStripButton1_Click(object sender, EventArgs e)
        {
            CalculatorForm.ShowHide();
        }

        void CalculatorHandler(object o, EventArgs args)
        {
            CalculatorForm.ShowHide();
        }

        /// <summary>
        /// Picks the note with the latest CreationTime. On a tie the earlier note in cBase.aNotes
        /// wins, and with no notes nothing is shown.
        /// </summary>
        void ShowLastNote()
        {
            DateTime maxDate = DateTime.MinValue;
            cNote lastnote = null;
            foreach (cNote n in cBase.aNotes)
            {
                if (n.CreationTime > maxDate)
                {
                    maxDate = n.CreationTime;
                    lastnote = n;
                }
            }
            if (lastnote != null)
            {
                lastnote.Show(true, fNoteShow.NoteViewMode.NoteView);
            }
        }

        private void miShowNote_Click(object sender, EventArgs e)
        {
            if (lvNotes.SelectedItems.Count != 1)
                return;
            cNote n = lvNotes.SelectedItems[0].Tag as cNote;
            n.Show(true, fNoteShow.NoteViewMode.NoteView);
            return;
        }

        private void показатьПоследнююЗаметкуToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ShowLastNote();
        }

        private void tsbMoon_Click(object sender, EventArgs e)
        {
            using (fMoonCalendar MoonCalendarForm = new fMoonCalendar())
                MoonCalendarForm.ShowDialog();
        }

        private void tsbTimer_Click(object sender, EventArgs e)
        {
            using (fTimer TimerForm = new fTimer())
                TimerForm.ShowDialog();
        }
    }
}
