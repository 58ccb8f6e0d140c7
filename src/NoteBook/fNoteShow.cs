/*
 * Shows one note as a borderless, topmost popup near the bottom-right corner of the primary
 * screen, where the user can read it, edit its text or reminder schedule, recolor, copy, pin, drag
 * or close it. Every mode change goes through the EditMode setter, which swaps which controls are
 * visible and, when an edit mode is left, writes the edited text or schedule back into the cNote
 * and calls cBase.Save. Two timers handle auto-dismissal: timerShow counts ShowTime down on each
 * one-second tick, then hands over to timerOpacity, which fades the window over FadeTime steps and
 * calls CloseNote. Pinning pauses both countdowns, and unpinning resets them.
 * cBase.CurrentlyReminding is set on construction and cleared when the display ends, the note is
 * dragged or it is closed, while Note.NowShowing stays true for the form's lifetime.
 */
using System;
using System.Drawing;
using System.Data;
using System.Windows.Forms;

namespace Notebook
{
    public partial class fNoteShow : Form
    {

        /// <summary>
        /// Each value selects a set of visible controls in the EditMode setter: the read-only label
        /// with the view buttons, the text box with the color/save buttons, or the clock panel with
        /// its own save button.
        /// </summary>
        public enum NoteViewMode
        {
            NoteView,
            NoteEditText,
            NoteEditClock
        }

        /// <summary>
        /// The note being shown. Edits are written into this object directly, and cBase.Save is
        /// what persists them.
        /// </summary>
        cNote Note;
        private NoteViewMode _EditMode;
        private bool _Pinned;
        /// <summary>
        /// Remaining timerShow ticks before fading starts. timerShow's Interval is 1000 ms, so this
        /// is roughly seconds. The Pinned setter resets it to the configured value on unpin.
        /// </summary>
        private int ShowTime = cBase.ReminderShowTime;
        /// <summary>
        /// Remaining fade steps; Opacity is set to FadeTime divided by cBase.ReminderFadeSteps, so
        /// it goes from 1.0 down to 0.
        /// </summary>
        private int FadeTime = cBase.ReminderFadeSteps;
        /// <summary>
        /// Cursor position inside the pressed control, recorded on left mouse-down and used as the
        /// drag anchor by lHeader_MouseMove.
        /// </summary>
        private Point LastMousePosition = new Point(-1000, -1000);

        /// <summary>
        /// Re-entrancy guards for the two date pickers: each ValueChanged handler clears its own
        /// flag while it copies its value into the other picker, so the other picker's handler does
        /// not copy it back.
        /// </summary>
        bool NeedChangeTime = true;
        bool NeedChangeDate = true;

        /// <summary>
        /// Отображает напоминание из списка
        /// </summary>
        /// <param name="Note"></param>
        public fNoteShow(cNote Note, bool Pinned, NoteViewMode EditMode)
        {

            // Set before anything else so the rest of the program sees a reminder on screen while
            // this form is being built.
            cBase.CurrentlyReminding = true;

            this.Note = Note;

            Note.NowShowing = true;

            InitializeComponent();

            // The three button columns are stacked on the same spot; EditMode then shows only one
            // of them at a time.
            panEditClock.Location = panView.Location;
            panEditText.Location = panView.Location;

            this.Size = cBase.ReminderSize;
            // Places the window 5 px from the right and bottom of the working area, e.g. a
            // 1920x1040 working area and a 452x354 note give (1463, 681).
            this.Location = new Point(Screen.PrimaryScreen.WorkingArea.Width - this.Size.Width - 5, Screen.PrimaryScreen.WorkingArea.Height - this.Size.Height - 5);

            // Assigned while _EditMode still holds its default NoteView, so the setter only
            // switches visibility and saves nothing. SetNoteProperties and FillClockInfo run
            // afterwards, so the text and clock controls are filled after the first mode switch.
            this.EditMode = EditMode;
            this.Pinned = Pinned;

            SetNoteProperties();

            FillClockInfo();

            timerShow.Start();

        }

        /// <summary>
        /// Устанавливает свойства формы, согласно свойствам заметки
        /// </summary>
        private void SetNoteProperties()
        {

            // Also reloads tbText from Note.Text, so calling this from the color handlers replaces
            // whatever is currently in the text box.
            lText.Text = Note.Text;
            tbText.Text = Note.Text;

            lHeader.Text = Note.ActivateTime.ToString("yyyy.MM.dd HH:mm:ss");
            lBagroundPanel.BackColor = Note.ReminderColor;
            lText.BackColor = Note.ReminderColor;
            tbText.BackColor = Note.ReminderColor;
            lHeader.BackColor = Note.ReminderColor;


            //Устанавливаем цвета панелям
            SetControlAp(panEditText);
            SetControlAp(panEditClock);
            SetControlAp(panClock);
            SetControlAp(panView);

            //Устанавливаем цвета кнопкам
            SetControlAp(bClose);
            SetControlAp(bEdit);
            SetControlAp(bCopy);
            SetControlAp(bClock);
            SetControlAp(bColor);
            SetControlAp(bSave);
            SetControlAp(bSaveClock);
            SetControlAp(chkPin);

        }

        /// <summary>
        /// Устанавливает цвет панелям
        /// </summary>
        /// <param name="c"></param>
        private void SetControlAp(Panel c)
        {
            // Overloads are picked by the static type of the argument, so chkPin goes to the
            // CheckBox version and each button to the Button version.
            c.BackColor = Note.ReminderColor;
        }

        /// <summary>
        /// Устанавливает цвет кнопкам
        /// </summary>
        /// <param name="c"></param>
        private void SetControlAp(Button c)
        {
            // Hover, pressed and checked colors all equal the note color, so the flat buttons show
            // no colored highlight; press feedback comes from the image swap in
            // bButton_MouseDown/MouseUp instead.
            c.BackColor = Note.ReminderColor;
            c.FlatAppearance.CheckedBackColor = Note.ReminderColor;
            c.FlatAppearance.BorderColor = Note.ReminderColor;
            c.FlatAppearance.MouseDownBackColor = Note.ReminderColor;
            c.FlatAppearance.MouseOverBackColor = Note.ReminderColor;
        }

        /// <summary>
        /// Устанавливает цвет флажкам
        /// </summary>
        /// <param name="c"></param>
        private void SetControlAp(CheckBox c)
        {
            c.BackColor = Note.ReminderColor;
            c.FlatAppearance.CheckedBackColor = Note.ReminderColor;
            c.FlatAppearance.BorderColor = Note.ReminderColor;
            c.FlatAppearance.MouseDownBackColor = Note.ReminderColor;
            c.FlatAppearance.MouseOverBackColor = Note.ReminderColor;
        }

        /// <summary>
        /// Устанавливает режим просмотра заметки
        /// </summary>
        private NoteViewMode EditMode
        {
            get
            {
                return _EditMode;
            }
            set
            {
                // Leaving one edit mode for another first saves it, as leaving for NoteView does.
                if (_EditMode != NoteViewMode.NoteView && value != NoteViewMode.NoteView)
                    EditMode = NoteViewMode.NoteView;

                // After the guard above, _EditMode is either NoteView or the mode being
                // re-entered, so the save blocks below run only when value is NoteView and an edit
                // mode is being left.
                switch (value)
                {
                    //Режим отображения текста
                    case NoteViewMode.NoteView:
                        {
                            panView.Visible = true;
                            panEditClock.Visible = false;
                            panEditText.Visible = false;

                            lText.Visible = true;
                            tbText.Visible = false;

                            panClock.Visible = false;

                            //Сохраняем текст, при выходе из режима
                            //редактирования текста
                            if (_EditMode == NoteViewMode.NoteEditText)
                            {
                                // The label takes the edited text first and the note copies it
                                // from the label, so both end up with the same string before
                                // saving.
                                lText.Text = tbText.Text;
                                Note.Text = lText.Text;

                                cBase.Save();
                            }

                            //Сохраняем дату и интервал напоминаний
                            //при выходе из режима редактирования напоминания
                            if (_EditMode == NoteViewMode.NoteEditClock)
                            {
                                // Only dtpDate.Value is stored; the time part typed into dtpTime
                                // reaches it through dtpTime_ValueChanged, which copies the full
                                // DateTime across.
                                Note.ActivateTime = dtpDate.Value;
                                Note.HandClearing = chkPinned.Checked;
                                // Maps the unit list (seconds, minutes, hours, days) to a
                                // TimeSpan, e.g. 5 with index 1 gives TimeSpan(0, 5, 0), and 2
                                // with index 3 gives 2 days. With no unit selected (index -1) no
                                // case matches and RemindInterval keeps its previous value.
                                switch (cbRemindIntervalValue.SelectedIndex)
                                {
                                    case 0:
                                        Note.RemindInterval = new TimeSpan(0, 0, Convert.ToInt32(numRemindInterval.Value));
                                        break;

                                    case 1:
                                        Note.RemindInterval = new TimeSpan(0, Convert.ToInt32(numRemindInterval.Value), 0);
                                        break;

                                    case 2:
                                        Note.RemindInterval = new TimeSpan(Convert.ToInt32(numRemindInterval.Value), 0, 0);
                                        break;

                                    case 3:
                                        Note.RemindInterval = new TimeSpan(Convert.ToInt32(numRemindInterval.Value), 0, 0, 0);
                                        break;
                                }
                                Note.Reminds = Convert.ToInt32(numReminds.Value);
                                cBase.Save();
                            }
                            break;
                        }


                    //Редактирование текста
                    case NoteViewMode.NoteEditText:
                        {
                            panView.Visible = false;
                            panEditClock.Visible = false;
                            panEditText.Visible = true;

                            lText.Visible = false;
                            tbText.Visible = true;

                            panClock.Visible = false;

                            //Вносим текст заметки, для дальнейшего
                            //редактирования
                            tbText.Text = Note.Text;

                            //Выделяем весь текст в текстовом поле
                            tbText.Select();

                            // Selects from 0 to the note's length, which covers the whole box
                            // because tbText was just loaded from Note.Text.
                            tbText.Select(0, Note.Text.Length);

                            break;
                        }

                    //Редактирование напоминаний
                    case NoteViewMode.NoteEditClock:
                        {
                            lText.Visible = false;
                            tbText.Visible = false;

                            panClock.Visible = true;

                            panView.Visible = false;
                            panEditClock.Visible = true;
                            panEditText.Visible = false;
                            break;
                        }

                }

                // Stored last, so the save checks above can still see the mode being left.
                _EditMode = value;
            }
        }


        /// <summary>
        /// Проводит циклы отображения напоминания
        /// </summary>
        private void timerShow_Tick(object sender, EventArgs e)
        {
            //Если заметку закреплени, пропускаем
            if (chkPin.Checked) return;
            // Post-decrement: with ShowTime = 3 the checks see 3, 2, 1, 0, so fading starts on the
            // fourth tick and ShowTime ends at -1.
            if (ShowTime-- <= 0)
            {
                // timerOpacity has no Interval set, so it ticks at the WinForms Timer default.
                // From here on only the fade timer drives the form.
                timerOpacity.Start();

                timerShow.Stop();
                //Отображение завершено
                cBase.CurrentlyReminding = false;

                //Устанавливаем прозрачность в полной,
                //так как мы ее позже уменьшим
                Opacity = (double)FadeTime / cBase.ReminderFadeSteps;
            }
        }

        /// <summary>
        /// Производит анимацию исчезновения окна с напоминанием
        /// </summary>
        private void timerOpacity_Tick(object sender, EventArgs e)
        {
            //Если заметку закреплени, пропускаем
            if (chkPin.Checked) return;
            // With 10 steps the opacity goes 0.9, 0.8 … 0.0, and the tick after reaching 0 sees
            // FadeTime = 0 and closes the note.
            if (FadeTime-- <= 0) CloseNote();
            else Opacity = (double)FadeTime / cBase.ReminderFadeSteps;
        }

        private void fNoteShow_Shown(object sender, EventArgs e)
        {
            //Включается звковое оповещение, если настройки это разрешают
            if (cBase.NoteViewSoundOn) Sound.Play(cBase.NoteViewSound);
        }

        /// <summary>
        /// Копирует информацию в буфер обмена
        /// </summary>
        private void bCopy_Click(object sender, EventArgs e)
        {
            Clipboard.SetText(Note.Text);
        }

        /// <summary>
        /// Устанавливает цвет напоминания
        /// </summary>
        private void bColor_Click(object sender, EventArgs e)
        {
            if (dlgSetColor.ShowDialog() == DialogResult.OK)
            {
                Note.ReminderColor = dlgSetColor.Color;
                SetNoteProperties();
            }
        }

        /// <summary>
        /// Двигает напоминание по экрану
        /// </summary>
        private void lHeader_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                //Если мышь была смещена от начального положения, тогда
                //изменяем флаг отображения напоминания отображенным.
                if (e.X != 0 || e.Y != 0) cBase.CurrentlyReminding = false;
                // e.X and e.Y are relative to the control, which moves with the form, so the
                // offset from the press point is the drag delta, e.g. pressed at (10,5) and now at
                // (15,8) moves the window by (+5,+3).
                this.Location = new Point(this.Location.X + e.X - LastMousePosition.X, this.Location.Y + e.Y - LastMousePosition.Y);
            }

        }

        /// <summary>
        /// Запоминает положение курсора при нажатии кнопки мыши
        /// на напоминании (для дальнейшего перетаскивания)
        /// </summary>
        private void lHeader_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                LastMousePosition.X = e.X;
                LastMousePosition.Y = e.Y;
            }

        }

        /// <summary>
        /// Обработчики событий для переключения напоминания в
        /// режим редактирования и закрытия.
        /// </summary>
        private void lText_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                EditMode = NoteViewMode.NoteEditText;
            }
        }

        private void lText_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                cBase.CurrentlyReminding = false;
                CloseNote();
            }
        }

        /// <summary>
        /// Переключает напоминание в режим закрепления, когда оно
        /// не закрывается автоматически.
        /// </summary>
        private void chkPin_CheckedChanged(object sender, EventArgs e)
        {
            // The Pinned setter assigns _Pinned before touching chkPin.Checked, so when the setter
            // itself changes the checkbox, this handler finds them equal and does not call the
            // setter again.
            if (chkPin.Checked != this.Pinned)
                this.Pinned = chkPin.Checked;
        }

        /// <summary>
        /// Устанавливает / возвращает состояние закрепления напоминания
        /// </summary>
        private bool Pinned
        {
            get { return _Pinned; }
            set
            {
                _Pinned = value;
                if (chkPin.Checked != value) chkPin.Checked = value;

                if (value)
                {
                    chkPin.ImageIndex = 9;
                    toolTip1.SetToolTip(chkPin, "Открепить заметку");
                    miPin.Text = "Открепить";
                }
                else
                {
                    toolTip1.SetToolTip(chkPin, "Прикрепить заметку");
                    miPin.Text = "Закрепить";
                    chkPin.ImageIndex = 8;


                    // Unpinning restarts both countdowns from the configured values, so the note
                    // gets its full display time again even if the fade had already begun.
                    ShowTime = cBase.ReminderShowTime;
                    FadeTime = cBase.ReminderFadeSteps;
                }

            }
        }

        /// <summary>
        /// Отображает на кнопках, нажаты ли они
        /// </summary>
        private void bButton_MouseDown(object sender, MouseEventArgs e)
        {
            // ilButtons stores each icon as a pair, normal at an even index and its pressed
            // variant at the next odd index, e.g. bEdit goes 6 to 7 on press and back to 6 on
            // release; ilClose follows the same layout with 0 and 1.
            if ((sender as Button).ImageIndex % 2 == 0) (sender as Button).ImageIndex += 1;
        }

        private void bButton_MouseUp(object sender, MouseEventArgs e)
        {
            if ((sender as Button).ImageIndex % 2 != 0) (sender as Button).ImageIndex -= 1;
        }

        /// <summary>
        /// Закрывает напоминание
        /// </summary>
        private void bClose_Click(object sender, EventArgs e)
        {
            CloseNote();
            // Close has already run, so the flag is cleared after the form is closed.
            cBase.CurrentlyReminding = false;
        }

        /// <summary>
        /// Переключает напоминание в режим редактирования, при нажатии
        /// на кнопку редактирования
        /// </summary>
        private void bEdit_Click(object sender, EventArgs e)
        {
            EditMode = NoteViewMode.NoteEditText;
        }

        /// <summary>
        /// Переключает напоминание в режим редактирования, при нажатии
        /// на кнопку редактирования напоминания
        /// </summary>
        private void bClock_Click(object sender, EventArgs e)
        {
            EditMode = NoteViewMode.NoteEditClock;
        }

        private void lText_DoubleClick(object sender, EventArgs e)
        {
            EditMode = NoteViewMode.NoteEditText;
        }

        private void tbText_TextChanged(object sender, EventArgs e)
        {
            lText.Text = tbText.Text;
            SetEditSize();
        }

        /// <summary>
        /// Устанавливает размер и положение текстового поля,
        /// в зависимости от размера введенного текста
        /// </summary>
        private void SetEditSize()
        {
            // The background label is anchored on all four sides, so the width difference stays
            // fixed; with the designer sizes (452 - 450) / 2 it is 1.
            var Margin = (Size.Width - lBagroundPanel.Width) / 2;
            var HeaderSize = lHeader.Height;
            var SpaceSize = panView.Width;
            // Estimated text height: font line height times the number of lines, plus the box's
            // vertical margin, e.g. 3 lines at a 16 px line height plus a 6 px margin gives 54.
            var necessaryHeight = tbText.Font.Height * tbText.Lines.Length + tbText.Margin.Vertical;
            var usefullHeight = Size.Height - Margin * 2 - HeaderSize;
            // With a 354 px high window, a 1 px margin and a 25 px header, the usable height is
            // 354 - 2 - 25 = 327; taller text is clipped to that height.
            if (necessaryHeight > usefullHeight)
            {

                tbText.Location = new Point(Margin, Margin + HeaderSize);
                tbText.Size = new Size(Size.Width - Margin * 2 - SpaceSize, usefullHeight);
            }
            else
            {
                var check = (this.Height - Margin * 2 - HeaderSize) / 2;
                tbText.Location = new Point(Margin, check - necessaryHeight / 2 + tbText.Margin.Vertical / 2 + Margin + HeaderSize);
                tbText.Size = new Size(Size.Width - Margin * 2 - SpaceSize, necessaryHeight);
                tbText.Location = new Point(Margin, Margin + HeaderSize);
                tbText.Size = new Size(Size.Width - Margin * 2 - SpaceSize, usefullHeight);
            }

        }

        /// <summary>
        /// Закрепляет напоминание, при нажатии соответствующую кнопку
        /// </summary>
        private void miPin_Click(object sender, EventArgs e)
        {
            Pinned = !Pinned;
        }

        /// <summary>
        /// Копирует текст заметки в буфер обмена, при нажатии
        /// на соответствующую кнопку
        /// </summary>
        private void копироватьВБуферToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Clipboard.SetText(Note.Text);
        }

        /// <summary>
        /// Устанавливает цвет заметки, при нажатии
        /// на соответствующую кнопку
        /// </summary>
        private void выбратьЦветToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (dlgSetColor.ShowDialog() == DialogResult.OK)
            {
                Note.ReminderColor = dlgSetColor.Color;
                SetNoteProperties();
            }
        }

        /// <summary>
        /// Закрывает напоминание, при нажатии
        /// на соответствующую кнопку
        /// </summary>
        private void закрытьToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CloseNote();
            cBase.CurrentlyReminding = false;
        }

        /// <summary>
        /// Закрывает напоминание
        /// </summary>
        private void CloseNote()
        {
            // Switching to view mode first runs the setter's save for any edit still open, so
            // closing never drops an in-progress edit.
            EditMode = NoteViewMode.NoteView;
            cBase.Save();
            Close();
        }

        private void bSave_Click(object sender, EventArgs e)
        {
            // Shared by bSave and bSaveClock; the setter saves whichever edit mode is being left,
            // and the extra Save runs even when nothing was edited.
            EditMode = NoteViewMode.NoteView;
            cBase.Save();
        }

        /// <summary>
        /// Переводит напоминание в режим редактирования, при нажатии
        /// на соответствующую кнопку
        /// </summary>
        private void редактироватьНаМестеToolStripMenuItem_Click(object sender, EventArgs e)
        {
            EditMode = NoteViewMode.NoteEditText;
        }

        private void FillClockInfo()
        {
            dtpDate.Value = Note.ActivateTime;
            numReminds.Value = Note.Reminds;
            chkPinned.Checked = Note.HandClearing;

            // The checks run from smallest to largest unit and each overwrites the previous one,
            // so the largest non-zero component wins, e.g. 1 day 2 hours shows as 1 with the days
            // unit selected.
            if (Note.RemindInterval.Seconds != 0)
            {
                cbRemindIntervalValue.SelectedIndex = 0;
                numRemindInterval.Value = Note.RemindInterval.Seconds;
            }
            if (Note.RemindInterval.Minutes != 0)
            {
                cbRemindIntervalValue.SelectedIndex = 1;
                numRemindInterval.Value = Note.RemindInterval.Minutes;
            }
            if (Note.RemindInterval.Hours != 0)
            {
                cbRemindIntervalValue.SelectedIndex = 2;
                numRemindInterval.Value = Note.RemindInterval.Hours;
            }
            if (Note.RemindInterval.Days != 0)
            {
                cbRemindIntervalValue.SelectedIndex = 3;
                numRemindInterval.Value = Note.RemindInterval.Days;
            }
        }

        private void dtpTime_ValueChanged(object sender, EventArgs e)
        {
            // While this flag is false, the dtpDate handler triggered below does not copy its
            // value back into dtpTime.
            NeedChangeTime = false;
            if (NeedChangeDate)
                dtpDate.Value = dtpTime.Value;
            NeedChangeTime = true;
        }

        private void dtpDate_ValueChanged(object sender, EventArgs e)
        {
            NeedChangeDate = false;
            if (NeedChangeTime)
                dtpTime.Value = dtpDate.Value;
            NeedChangeDate = true;
        }

        /// <summary>
        /// Редактирует напоминания, при нажатии
        /// на соответствующую кнопку
        /// </summary>
        private void редактироватьНапоминаниеToolStripMenuItem_Click(object sender, EventArgs e)
        {
            EditMode = NoteViewMode.NoteEditClock;
        }

        /// <summary>
        /// Снимает у заметки признак отображения при закрытии формы.
        /// </summary>
        private void fNoteShow_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Runs on every close path, including CloseNote, so NowShowing only stays true while
            // this form exists.
            Note.NowShowing = false;
        }
    }
}
