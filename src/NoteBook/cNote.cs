/*
 * Holds a reminder note that is shown a set number of times, spaced by an interval from its
 * activation time, and reports text and colour edits to listeners. NoteChangeEventArgs carries the
 * before and after values of both text and colour for each change. The note is serializable, but
 * its change handlers and its NowShowing flag are excluded, so after loading no listeners are
 * attached and NowShowing is false. Showing an unpinned note uses up one remaining reminder and
 * saves through cBase, which moves NextActivateTime forward.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Notebook
{
    public class NoteChangeEventArgs : EventArgs {
        public string OldText = null;
        public string NewText;
        public System.Drawing.Color OldColor;
        public System.Drawing.Color NewColor;

        /// <summary>
        /// On a text change both colour values hold the current colour, and on a colour change both
        /// text values hold the current text.
        /// </summary>
        public NoteChangeEventArgs (string OldText, string NewText, System.Drawing.Color OldColor,System.Drawing.Color NewColor)
        {
            this.OldText = OldText;
            this.NewText = NewText;
            this.OldColor = OldColor;
            this.NewColor = NewColor;
        }
    }

    [Serializable]
    public class cNote
    {
        [NonSerialized]
        private EventHandler _OnChange;
        private System.Drawing.Color _ReminderColor = System.Drawing.Color.Khaki;
        public bool HandClearing = false;
        public TimeSpan RemindInterval = new TimeSpan(0,0,5);
        private DateTime _CreationTime;
        private string _Text;   // private field
        public DateTime ActivateTime;
        private int _Reminds = 2;
        private int _RemindsLeft  = 2;
        [NonSerialized]
        public bool NowShowing;

        /// <summary>
        /// Text and ReminderColor go through their properties, but no handler can be attached yet,
        /// so no change event fires here. The remaining count starts equal to Reminds.
        /// </summary>
        public cNote (string Text, DateTime ActivateTime, TimeSpan RemindInterval, int Reminds, System.Drawing.Color ReminderColor, bool Pinned)
        {
            this.Text = Text;
            this.ActivateTime = ActivateTime;
            this.RemindInterval = RemindInterval;
            this._Reminds = Reminds;
            this.ReminderColor = ReminderColor;
            this.HandClearing = Pinned;
            this.NowShowing = false;
            this._RemindsLeft = Reminds;
            this._CreationTime = DateTime.Now;
        }

        public DateTime CreationTime
        {
            get { return _CreationTime; }
        }

        public System.Drawing.Color ReminderColor
        {
            get { return _ReminderColor; }
            // The event args are built before the field is overwritten, so they still hold the old
            // colour.
            set { if (_ReminderColor != value) { NoteChangeEventArgs e = new NoteChangeEventArgs(_Text, _Text, _ReminderColor, value); _ReminderColor = value; if (_OnChange != null) _OnChange(this, e); } }
        }

        public string Text
        {
            get { return _Text; }
            // Assigning an equal string does nothing. Otherwise the args are built before the
            // field is overwritten, so they keep the old text.
            set { if (_Text != value) { NoteChangeEventArgs e = new NoteChangeEventArgs(_Text, value, ReminderColor, ReminderColor); _Text = value; if (_OnChange != null) _OnChange(this, e); } }
        }

        public int Reminds
        {
            get { return _Reminds; }
            // Changing the count restarts the reminder cycle by refilling the remaining count.
            set { _Reminds = value; _RemindsLeft = value; }
        }

        public int RemindsLeft
        {
            get { return _RemindsLeft; }
        }

        public DateTime NextActivateTime
        {
            get
            {
                DateTime a = ActivateTime;
                // Adds one interval for each reminder already used. With Reminds 3, RemindsLeft 1
                // and a 5 second interval, the result is ActivateTime plus 10 seconds.
                for (int i = 0; i < (_Reminds - RemindsLeft); i++)
                {
                    a += RemindInterval;
                }
                return a;
            }
        }
        public DateTime LastActivateTime
        {
            get
            {
                DateTime a = ActivateTime;
                // With Reminds 2 and a 5 second interval, the result is ActivateTime plus 10
                // seconds.
                for (int i = 0; i < (_Reminds); i++)
                {
                    a += RemindInterval;
                }
                return a;
            }
        }

        public override string ToString()
        {
            return Text;
        }

        public void Show(bool Pinned,fNoteShow.NoteViewMode EditMode)
        {
            if (NowShowing) return;

            // A pinned note opens in the requested mode without using up a reminder. An unpinned
            // note always opens in note view, and only while reminders remain.
            if (Pinned)
            {
                fNoteShow w = new fNoteShow(this, true,EditMode);
                w.Show();
            }
            else
            {
                if (_RemindsLeft > 0)
                {
                    fNoteShow w = new fNoteShow(this, false, fNoteShow.NoteViewMode.NoteView);
                    w.Show();
                    _RemindsLeft--;
                    cBase.Save();
                }
            }
        }

        public void Show()
        {
            Show(false,fNoteShow.NoteViewMode.NoteView);
        }
        public event EventHandler OnChange
        {
            // The synchronized accessors lock on the note itself while they combine or remove
            // handlers.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _OnChange = (EventHandler)Delegate.Combine(_OnChange, value);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _OnChange = (EventHandler)Delegate.Remove(_OnChange, value);
            }
        }
    }
}
