/*
 * Drives the organizer's forms in-process through reflection. OrganizerFixture creates one shared
 * fMainForm and points the notes at a temporary file. Most tests begin with Start, which refills
 * cBase's note list and redraws the list view, then compare the listed texts, the note objects and
 * the notes file read back with BinaryFormatter. Helpers in T read and write cBase's static
 * members, call private handlers directly, and answer modal dialogs by starting a WinForms timer
 * before the call that opens them, because that timer keeps ticking inside the modal loop. The
 * fixture restores the original notes and path when the class is done, and disposes the forms
 * before the process exits.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;
using System.Threading;
using System.Windows.Forms;
using Notebook;
using Xunit;

namespace Organizer.Tests
{
    /// <summary>
    /// One fMainForm for the class. cBase keeps its settings beside the running exe, which under
    /// the xunit console is the runner's folder; the notes go to a file of their own meanwhile.
    /// </summary>
    public sealed class OrganizerFixture : IDisposable
    {
        /// <summary>
        /// The single form shared by every test in the class, so any state a test changes on it
        /// (filter, visibility, selection) stays for the next test unless that test resets it.
        /// </summary>
        public readonly fMainForm Main;
        /// <summary>
        /// The temporary notes file for this run; the process id in the name keeps parallel runs
        /// apart. Not to be confused with notesPath below, which holds the path that was set before
        /// the tests.
        /// </summary>
        public readonly string NotesPath = Path.Combine(Path.GetTempPath(), "OrganizerTests_" + System.Diagnostics.Process.GetCurrentProcess().Id + ".dat");
        readonly string notesPath;
        /// <summary>
        /// A copy of cBase's notes taken before the tests clear the live list, put back by Dispose.
        /// </summary>
        readonly List<cNote> notes;

        public OrganizerFixture()
        {
            // This must come before the first T.Get, because that call is cBase's first use and
            // would otherwise block on a message box.
            T.WriteSettingsIfMissing();
            notesPath = (string)T.Get("NoteBasePath");
            notes = new List<cNote>(T.Notes);
            // From here on, every save by the program goes to NotesPath, which Saved() reads back.
            T.Set("NoteBasePath", NotesPath);
            T.Notes.Clear();
            // Shown as Application.Run shows it, it hides itself to the tray.
            Main = new fMainForm();
            Main.Show();
            // The handler runs at process exit, after all tests, so forms still open then are
            // released before Mono's finalizers run.
            AppDomain.CurrentDomain.ProcessExit += ReleaseForms;
        }

        /// <summary>
        /// Mono finalizes every form at exit, after the X connection has gone, and a finalizer
        /// that still reaches X (a shown tray icon) fails the run. So before that the forms, with
        /// their icons, are disposed and the rest finalized. Each fMainForm registered its
        /// hotkeys, so they are found there.
        /// </summary>
        static void ReleaseForms(object sender, EventArgs e)
        {
            // HotKeys is a public static field of cBase; each registered key holds the handler it
            // dispatches to, and a handler whose Target is an fMainForm leads back to a form to
            // dispose.
            object hotKeys = T.Base.GetField("HotKeys").GetValue(null);
            foreach (object k in T.F<System.Collections.IEnumerable>(hotKeys, "aRegistredKeys"))
            {
                fMainForm f = T.F<EventHandler>(k, "Handler").Target as fMainForm;
                if (f != null)
                    f.Dispose();
            }
            // Collecting and then waiting runs the pending finalizers now, while the X connection
            // still exists.
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        public void Dispose()
        {
            // The list is refilled in place rather than replaced, so cBase keeps the same list
            // object.
            T.Notes.Clear();
            T.Notes.AddRange(notes);
            T.Set("NoteBasePath", notesPath);
            File.Delete(NotesPath);
        }
    }

    /// <summary>Reflection on the program's internal and private parts, and modal answers.</summary>
    static class T
    {
        /// <summary>
        /// Lets the reflection helpers reach public and non-public, instance and static members
        /// with one set of flags.
        /// </summary>
        public const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;
        /// <summary>
        /// Assembly.GetType returns null when no type has this name, and every helper below then
        /// fails with a NullReferenceException.
        /// </summary>
        public static readonly Type Base = typeof(fMainForm).Assembly.GetType("Notebook.cBase");

        /// <summary>
        /// Without a settings file cBase's first use waits on a message box; one setting is enough
        /// for it to load the file instead.
        /// </summary>
        public static void WriteSettingsIfMissing()
        {
            // Application.StartupPath is the folder of the running exe, which here is the test
            // runner's.
            string path = Path.Combine(Application.StartupPath, "Settings_" + Environment.UserName + ".xml");
            if (!File.Exists(path))
                File.WriteAllText(path, "<Settings><CommonSettings><ProgramVersion>3</ProgramVersion></CommonSettings></Settings>");
        }

        public static List<cNote> Notes
        {
            // GetField with no flags finds only public fields, so aNotes must be a public static
            // field; the result is the live list, not a copy.
            get { return (List<cNote>)Base.GetField("aNotes").GetValue(null); }
        }

        public static bool Reminding
        {
            get { return (bool)Base.GetField("CurrentlyReminding").GetValue(null); }
            set { Base.GetField("CurrentlyReminding").SetValue(null, value); }
        }

        public static object Get(string name)
        {
            // GetProperty without flags finds only public properties; the null target reads a
            // static one.
            return Base.GetProperty(name).GetValue(null);
        }

        public static void Set(string name, object value)
        {
            Base.GetProperty(name).SetValue(null, value);
        }

        public static TF F<TF>(object o, string name)
        {
            // The field is looked up on o's runtime type; private fields declared only on a base
            // class are not found this way.
            return (TF)o.GetType().GetField(name, Any).GetValue(o);
        }

        public static void Save()
        {
            Base.GetMethod("Save", Type.EmptyTypes).Invoke(null, null);
        }

        public static object Call(object target, string name, params object[] args)
        {
            // A Type as target means a static method: the Type gives the lookup and null is passed
            // as the instance.
            Type t = target as Type ?? target.GetType();
            // The name must pick out one method, since GetMethod throws on overloads. Unwrapping
            // TargetInvocationException lets the handler's own exception reach the test's
            // assertions.
            try { return t.GetMethod(name, Any).Invoke(target is Type ? null : target, args); }
            catch (TargetInvocationException e) { throw e.InnerException; }
        }

        /// <summary>Calls an event handler with empty arguments.</summary>
        public static void Click(object form, string handler)
        {
            // The handler must take two parameters; the sender passed is null.
            Call(form, handler, null, EventArgs.Empty);
        }

        /// <summary>Acts on the first visible form that fits, from a timer that ticks inside the modal loop.</summary>
        public static void When(Func<Form, bool> pick, Action<Form> act)
        {
            // A Windows Forms timer ticks on the UI thread, including inside the message loop of a
            // modal dialog. So When must be called before the call that opens the dialog, and act
            // runs while that call is still blocked.
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                Form f = Application.OpenForms.Cast<Form>().FirstOrDefault(x => x.Visible && pick(x));
                if (f == null)
                    return;
                // Stopping before act means the action runs only once, even if act itself opens
                // another form.
                timer.Stop();
                act(f);
            };
            timer.Start();
        }

        /// <summary>Answers the next message box; returns a cell that gets its text.</summary>
        public static string[] Answer(DialogResult r)
        {
            // A one-element array lets the lambda fill in the text after Answer has returned; the
            // caller reads asked[0] once the modal call that showed the box has come back.
            string[] text = new string[1];
            When(f => f.GetType().Name == "MessageBoxForm", f =>
            {
                // MessageBoxForm and msgbox_text are Mono's own message box form and its private
                // field; setting DialogResult on a form shown modally closes it with that result.
                text[0] = (string)f.GetType().GetField("msgbox_text", Any).GetValue(f);
                f.DialogResult = r;
            });
            return text;
        }

        /// <summary>Types a file name into the next file dialog and confirms it.</summary>
        public static void ChooseFile(FileDialog d, string path)
        {
            // Mono's dialog otherwise opens in ~/Desktop and complains when there is none.
            d.InitialDirectory = Path.GetDirectoryName(path);
            // DialogForm, fileNameComboBox and openSaveButton are Mono's file dialog form and
            // private controls; putting the path in the combo box and clicking the button confirms
            // the dialog as a user would.
            When(f => f.GetType().Name == "DialogForm", f =>
            {
                ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", Any).GetValue(d)).Text = path;
                ((Button)typeof(FileDialog).GetField("openSaveButton", Any).GetValue(d)).PerformClick();
            });
        }
    }

    /// <summary>
    /// xunit builds the fixture once for the class but a new OrganizerTests for each test, so the
    /// constructor below runs before every test.
    /// </summary>
    public class OrganizerTests : IClassFixture<OrganizerFixture>
    {
        readonly OrganizerFixture fx;
        readonly fMainForm Main;

        public OrganizerTests(OrganizerFixture fx)
        {
            this.fx = fx;
            Main = fx.Main;
            // ToList takes a snapshot first, because closing a form removes it from
            // Application.OpenForms while the loop is running.
            foreach (fNoteShow w in Application.OpenForms.OfType<fNoteShow>().ToList())
                w.Close();
            // Clears the reminding flag in case a reminder window from an earlier test left it
            // set.
            T.Reminding = false;
        }

        /// <summary>Starts from the given notes, as the program starts from its loaded file.</summary>
        void Start(params cNote[] notes)
        {
            // The list is refilled in place so cBase and the main form keep working on the same
            // list object; the two private calls that follow redo the subscription to the notes
            // and the list view.
            T.Notes.Clear();
            T.Notes.AddRange(notes);
            T.Call(Main, "SubscribeToPresentNotes");
            T.Call(Main, "FillNoteList");
        }

        static cNote Note(string text, DateTime activate, int reminds = 0, bool handClearing = true)
        {
            // Every test note has a 10-second remind interval and the Khaki colour; handClearing
            // defaults to true.
            return new cNote(text, activate, new TimeSpan(0, 0, 10), reminds, Color.Khaki, handClearing);
        }

        ListView List
        {
            get { return T.F<ListView>(Main, "lvNotes"); }
        }

        /// <summary>The listed texts in the list's order.</summary>
        string[] Order()
        {
            // Column 2 of the list view holds the note text.
            return List.Items.Cast<ListViewItem>().Select(i => i.SubItems[2].Text).ToArray();
        }

        /// <summary>The listed texts, sorted: the list's own order follows its column sorter.</summary>
        string[] Listed()
        {
            // Sorting ordinally makes the comparison independent of the column the list is
            // currently sorted by and of the culture.
            return Order().OrderBy(x => x, StringComparer.Ordinal).ToArray();
        }

        List<cNote> Saved()
        {
            // Reads the temporary file that the fixture set as NoteBasePath, as the program last
            // saved it.
            using (FileStream fs = File.OpenRead(fx.NotesPath))
                return (List<cNote>)new BinaryFormatter().Deserialize(fs);
        }

        void Select(params string[] texts)
        {
            foreach (ListViewItem i in List.Items)
                i.Selected = texts.Contains(i.SubItems[2].Text);
            // Setting Selected in code does not go through the handler the tests check, so the
            // handler is called directly to update the menu and toolbar.
            T.Click(Main, "lvNotes_SelectedIndexChanged");
        }

        static fNoteShow Window(cNote n)
        {
            // Last picks the most recently opened window for the note; Single would fail on a
            // leftover.
            return Application.OpenForms.OfType<fNoteShow>().Last(w => T.F<cNote>(w, "Note") == n);
        }

        static T2 Control<T2>(Form f, string name)
        {
            return T.F<T2>(f, name);
        }

        [Fact]
        public void AddNote_FromClipboardOrTypedIntoEmptyNote_IsListedAndSaved()
        {
            Start();
            Clipboard.SetText("Купить хлеб");
            T.Click(Main, "tsbAdd_Click");
            Assert.Equal(new[] { "Купить хлеб" }, Listed());
            // Adding from the clipboard is expected both to list the note and to save it.
            Assert.Equal("Купить хлеб", Saved().Single().Text);

            // Clipboard text over 300 characters is not taken; the user types the text instead.
            Clipboard.SetText(new string('x', 301));
            T.Click(Main, "miAdd_Click");
            fNoteShow w = Application.OpenForms.OfType<fNoteShow>().Last();
            // The count is still 1 because the note window only adds the note when it is saved.
            Assert.Equal(1, T.Notes.Count);
            Control<TextBox>(w, "tbText").Text = "Позвонить маме";
            T.Click(w, "bSave_Click");
            Assert.Equal(new[] { "Купить хлеб", "Позвонить маме" }, Listed());
            Assert.Equal(new[] { "Купить хлеб", "Позвонить маме" }, Saved().Select(n => n.Text));

            // A note saved without text is not added.
            T.Click(Main, "добавитьЗаметкуToolStripMenuItem_Click");
            w = Application.OpenForms.OfType<fNoteShow>().Last();
            // Saving with an empty text box, then closing, must leave the count at 2.
            T.Click(w, "bSave_Click");
            T.Click(w, "bClose_Click");
            Assert.Equal(2, T.Notes.Count);
        }

        [Fact]
        public void NoteWindow_EditsTextReminderColourCopiesPinsAndCloses()
        {
            cNote n = Note("Старый текст", DateTime.Now.AddHours(1));
            Start(n);
            Select("Старый текст");
            T.Click(Main, "tsbEdit_Click");
            fNoteShow w = Window(n);
            // Opened through the edit button, the window is expected to show the editable text
            // box.
            Assert.True(Control<TextBox>(w, "tbText").Visible);
            Control<TextBox>(w, "tbText").Text = "Новый текст";
            T.Click(w, "bSave_Click");
            Assert.Equal("Новый текст", n.Text);
            Assert.Equal(new[] { "Новый текст" }, Listed());

            // Text typed before turning to the reminder is kept with it.
            T.Click(w, "bEdit_Click");
            Control<TextBox>(w, "tbText").Text = "Текст";
            T.Click(w, "редактироватьНапоминаниеToolStripMenuItem_Click");
            // A fixed future date, so the value read back is known exactly.
            DateTime when = new DateTime(2030, 5, 6, 7, 8, 9);
            Control<DateTimePicker>(w, "dtpDate").Value = when;
            Control<NumericUpDown>(w, "numReminds").Value = 3;
            // The test expects interval unit index 1 with a value of 5 to give a RemindInterval of
            // 5 minutes.
            Control<ComboBox>(w, "cbRemindIntervalValue").SelectedIndex = 1;
            Control<NumericUpDown>(w, "numRemindInterval").Value = 5;
            // Unchecking the box is expected to turn HandClearing off.
            Control<CheckBox>(w, "chkPinned").Checked = false;
            T.Click(w, "bSave_Click");
            Assert.Equal("Текст", n.Text);
            Assert.Equal(when, n.ActivateTime);
            Assert.Equal(3, n.RemindsLeft);
            Assert.Equal(new TimeSpan(0, 5, 0), n.RemindInterval);
            Assert.False(n.HandClearing);
            Assert.Equal(when, Saved().Single().ActivateTime);

            ColorDialog dlg = Control<ColorDialog>(w, "dlgSetColor");
            dlg.Color = Color.LightGreen;
            // The timer finds the colour dialog's form and clicks its OK button, looking among the
            // top-level controls and their direct children, so the preset dlg.Color is accepted.
            T.When(f => f.GetType().Name == "DialogForm", f => f.Controls.Cast<Control>().SelectMany(c => c.Controls.Cast<Control>().Concat(new[] { c }))
                .OfType<Button>().First(b => b.Text == "OK").PerformClick());
            T.Click(w, "bColor_Click");
            // ToArgb is compared because Color equality also compares the name, and a named colour
            // is not equal to the same ARGB value read back.
            Assert.Equal(Color.LightGreen.ToArgb(), n.ReminderColor.ToArgb());
            Assert.Equal(Color.LightGreen.ToArgb(), List.Items[0].BackColor.ToArgb());

            T.Click(w, "копироватьВБуферToolStripMenuItem_Click");
            Assert.Equal("Текст", Clipboard.GetText());

            // Pinned, the window does not count down to its fade.
            int showTime = T.F<int>(w, "ShowTime");
            // The first tick is expected to leave ShowTime unchanged; after miPin_Click the next
            // tick lowers it by exactly one.
            T.Click(w, "timerShow_Tick");
            Assert.Equal(showTime, T.F<int>(w, "ShowTime"));
            T.Click(w, "miPin_Click");
            T.Click(w, "timerShow_Tick");
            Assert.Equal(showTime - 1, T.F<int>(w, "ShowTime"));

            T.Click(w, "bClose_Click");
            // Closing is expected to dispose the window and to clear both the note's NowShowing
            // flag and the global Reminding flag.
            Assert.True(w.IsDisposed);
            Assert.False(n.NowShowing);
            Assert.False(T.Reminding);
        }

        [Fact]
        public void List_ShowsAndEditsSelectedNote_OneWindowANote()
        {
            cNote n = Note("Текст", DateTime.Now.AddHours(1));
            Start(n);
            Select("Текст");
            T.Click(Main, "lvNotes_DoubleClick");
            fNoteShow w = Window(n);
            // A double click is expected to open the note read-only, with the label shown instead
            // of the text box.
            Assert.True(Control<Label>(w, "lText").Visible);
            T.Click(Main, "miShowNote_Click");
            T.Click(Main, "редактироватьЗаметкуToolStripMenuItem_Click");
            // Asking again to show or edit the same note must not open a second window.
            Assert.Single(Application.OpenForms.OfType<fNoteShow>());
            T.Click(w, "bClose_Click");
            T.Click(Main, "редактироватьЗаметкуToolStripMenuItem_Click");
            // Once the first window has been closed, edit is expected to open a new window in edit
            // mode.
            Assert.True(Control<TextBox>(Window(n), "tbText").Visible);
        }

        [Fact]
        public void Delete_OneOrSeveralSelected_AfterConfirmationInRussianPlural()
        {
            Start(Note("a", DateTime.Now), Note("b", DateTime.Now), Note("c", DateTime.Now), Note("d", DateTime.Now));
            Select("a");
            // The answer is armed before the click because the confirmation box is modal and
            // T.Click returns only after it closes.
            string[] asked = T.Answer(DialogResult.No);
            T.Click(Main, "tsbDelete_Click");
            Assert.Equal("Уверены, что хотите удалить заметку?", asked[0]);
            Assert.Equal(4, T.Notes.Count);

            Select("b", "c", "d");
            // Selecting through the helper is what updates this menu text to name the count.
            Assert.Equal("Удалить 3 заметки", T.F<ToolStripMenuItem>(Main, "miDelete").Text);
            asked = T.Answer(DialogResult.Yes);
            T.Click(Main, "удалитьЗаметкуToolStripMenuItem_Click");
            Assert.Equal("Уверены, что хотите удалить 3 заметки?", asked[0]);
            Assert.Equal(new[] { "a" }, Listed());
            Assert.Equal("a", Saved().Single().Text);
        }

        [Fact]
        public void DeleteWording_TakesTheRussianPluralOfTheCount()
        {
            // Notes named 0 to 24, so selecting the first k names selects exactly k notes.
            Start(Enumerable.Range(0, 25).Select(i => Note(i.ToString(), DateTime.Now)).ToArray());
            // These counts test the edges of the Russian plural: 11 and 12 take the many-form even
            // though they end in 1 and 2, while 21 and 22 follow their last digit.
            var expected = new Dictionary<int, string> { { 2, "заметки" }, { 5, "заметок" }, { 11, "заметок" },
                { 12, "заметок" }, { 21, "заметку" }, { 22, "заметки" } };
            foreach (var e in expected)
            {
                Select(Enumerable.Range(0, e.Key).Select(i => i.ToString()).ToArray());
                Assert.Equal("Удалить " + e.Key + " " + e.Value, T.F<ToolStripButton>(Main, "tsbDelete").ToolTipText);
            }
        }

        [Fact]
        public void AutoClearing_ToggledForSelectedNotes_FromToolbarAndMenu()
        {
            // With one note hand-cleared and one not, the mixed selection must end with both set
            // by the toolbar and both cleared by the menu.
            cNote kept = Note("kept", DateTime.Now), open = Note("open", DateTime.Now, 0, false);
            Start(kept, open);
            Select("kept", "open");
            T.Click(Main, "tsbPin_Click");
            Assert.True(kept.HandClearing && open.HandClearing);
            // Hand-cleared notes are expected to be listed in bold.
            Assert.True(List.Items.Cast<ListViewItem>().All(i => i.Font.Bold));
            Assert.True(Saved().All(n => n.HandClearing));
            T.Click(Main, "miPin_Click");
            Assert.False(kept.HandClearing || open.HandClearing);
            Assert.False(List.Items.Cast<ListViewItem>().Any(i => i.Font.Bold));
        }

        [Fact]
        public void Search_SelectsFirstMatch_Filter_ListsMatchesOnly()
        {
            Start(Note("молоко", DateTime.Now), Note("купить хлеб", DateTime.Now), Note("хлеб и соль", DateTime.Now));
            ToolStripTextBox search = T.F<ToolStripTextBox>(Main, "tstbSearch");
            ToolStripButton filter = T.F<ToolStripButton>(Main, "tschkFilter");
            search.Text = "хлеб";
            // Typing in the search box alone keeps all 3 notes listed and selects the first match
            // in list order.
            Assert.Equal(3, List.Items.Count);
            Assert.Equal("купить хлеб", List.SelectedItems.Cast<ListViewItem>().Single().SubItems[2].Text);
            filter.Checked = true;
            // With the filter on, only notes containing the search text remain; an empty search
            // lists all 3 again.
            Assert.Equal(new[] { "купить хлеб", "хлеб и соль" }, Listed());
            search.Text = "соль";
            Assert.Equal(new[] { "хлеб и соль" }, Listed());
            search.Text = "";
            Assert.Equal(3, List.Items.Count);
            // The filter is turned off again because Main is shared with the other tests.
            filter.Checked = false;
        }

        [Fact]
        public void ColumnClick_SortsByDateThenReverses_WithArrow()
        {
            Start(Note("b", new DateTime(2026, 2, 5)), Note("a", new DateTime(2026, 1, 10)), Note("c", new DateTime(2025, 12, 31)));
            ColumnClickEventArgs column0 = new ColumnClickEventArgs(0), column2 = new ColumnClickEventArgs(2);
            // Sorting by text gives a, b, c. Sorting by date then gives c (31 Dec 2025), a (10 Jan
            // 2026), b (5 Feb 2026).
            T.Call(Main, "lvNotes_ColumnClick", List, column2);
            Assert.Equal(new[] { "a", "b", "c" }, Order());
            T.Call(Main, "lvNotes_ColumnClick", List, column0);
            Assert.Equal(new[] { "c", "a", "b" }, Order());
            // The sorted column shows arrow image 0 and the other column none (-1); clicking the
            // same column again reverses the order and shows image 1.
            Assert.Equal(0, List.Columns[0].ImageIndex);
            Assert.Equal(-1, List.Columns[2].ImageIndex);
            T.Call(Main, "lvNotes_ColumnClick", List, column0);
            Assert.Equal(new[] { "b", "a", "c" }, Order());
            Assert.Equal(1, List.Columns[0].ImageIndex);
        }

        [Fact]
        public void ItemComparer_OrdersDatesNumbersAndText_SameColumnReverses()
        {
            ListView lv = new ListView();
            // Column tags mark the kind of value: "d" a date, "n" a number, no tag plain text.
            lv.Columns.Add("d").Tag = "d";
            lv.Columns.Add("n").Tag = "n";
            lv.Columns.Add("s");
            ListViewItem x = lv.Items.Add("05.02.2026 0:00:00"), y = lv.Items.Add("10.01.2026 0:00:00");
            x.SubItems.Add("9"); y.SubItems.Add("10");
            x.SubItems.Add("b"); y.SubItems.Add("a");
            Type t = typeof(fMainForm).Assembly.GetType("Notebook.ItemComparer");
            // true lets Activator use a non-public parameterless constructor.
            System.Collections.IComparer c = (System.Collections.IComparer)Activator.CreateInstance(t, true);
            Action<int> column = i => t.GetProperty("ColumnIndex").SetValue(c, i);

            column(1);
            // Compared as numbers, 9 < 10, although as text "9" sorts after "10".
            Assert.True(c.Compare(x, y) < 0);
            x.SubItems[1].Text = "нет";
            // A value that is not a number is expected to sort before 10.
            Assert.True(c.Compare(x, y) < 0);
            column(1);
            // Choosing the same column a second time reverses the order.
            Assert.True(c.Compare(x, y) > 0);
            column(2);
            // On the text column "b" comes after "a", so moving to another column is expected to
            // sort it ascending again.
            Assert.True(c.Compare(x, y) > 0);
            column(5);
            // An index past the last column is expected to compare as equal.
            Assert.Equal(0, c.Compare(x, y));
        }

        [Fact]
        public void Reminder_QueuedWhenDue_ShownOnceAtATime_FadesAndCloses()
        {
            // Both notes fell due a second ago, each with 2 reminds left.
            cNote due = Note("Пора", DateTime.Now.AddSeconds(-1), 2, false), next = Note("Тоже", DateTime.Now.AddSeconds(-1), 2, false);
            Start(due, next);
            T.Click(Main, "timerMain_Tick");
            // The second tick must not queue either note twice: the queue holds each one once, in
            // order.
            T.Click(Main, "timerMain_Tick");
            Queue<cNote> queue = T.F<Queue<cNote>>(Main, "aReminds");
            Assert.Equal(new[] { due, next }, queue);

            T.Click(Main, "timerQueue_Tick");
            fNoteShow w = Window(due);
            // Showing a reminder is expected to lower RemindsLeft from 2 to 1 and to save that.
            Assert.Equal(1, due.RemindsLeft);
            Assert.Equal(1, Saved().First().RemindsLeft);
            Assert.True(T.Reminding);
            // While one reminder is on screen, this tick must not show the next; the following
            // main tick must not queue the shown note again, since its next reminder comes 10
            // seconds later.
            T.Click(Main, "timerQueue_Tick");
            // The shown note's next reminder is due after the interval, not now.
            T.Click(Main, "timerMain_Tick");
            Assert.Equal(new[] { next }, queue);

            // The loop runs ReminderShowTime + 1 ticks; after that the window is expected to stop
            // counting as a reminder but still be fully opaque.
            for (int i = 0; i <= (int)T.Get("ReminderShowTime"); i++)
                T.Click(w, "timerShow_Tick");
            Assert.False(T.Reminding);
            Assert.True(w.Opacity > 0.9);
            T.Click(w, "timerOpacity_Tick");
            Assert.True(w.Opacity < 1);
            // One opacity tick plus ReminderFadeSteps more are expected to fade the window out and
            // dispose it, after which the queue tick shows the next note.
            for (int i = 0; i < (int)T.Get("ReminderFadeSteps"); i++)
                T.Click(w, "timerOpacity_Tick");
            Assert.True(w.IsDisposed);
            T.Click(Main, "timerQueue_Tick");
            Assert.Equal(1, next.RemindsLeft);
            Assert.True(Window(next).Visible);
        }

        [Fact]
        public void ReminderTimes_FollowIntervalAndRemindsLeft()
        {
            DateTime start = new DateTime(2030, 1, 1, 12, 0, 0);
            cNote n = Note("n", start, 1, false);
            Start(n);
            // With 1 remind and a 10-second interval, the expected times are start and start + 10
            // s.
            Assert.Equal(start, n.NextActivateTime);
            Assert.Equal(start.AddSeconds(10), n.LastActivateTime);
            // Closing the shown window uses up the single remind, moving NextActivateTime to start
            // + 10 s.
            n.Show();
            Window(n).Close();
            Assert.Equal(0, n.RemindsLeft);
            Assert.Equal(start.AddSeconds(10), n.NextActivateTime);
            n.Show();
            // With no reminds left, Show is expected to open no window.
            Assert.Empty(Application.OpenForms.OfType<fNoteShow>());
            n.Reminds = 2;
            // Raising Reminds to 2 is expected to bring NextActivateTime back to start.
            Assert.Equal(start, n.NextActivateTime);
        }

        [Fact]
        public void OldNotes_DeletedAfterInterval_UnlessKeptByHandOrSwitchedOff()
        {
            object on = T.Get("DeleteOldNotes"), interval = T.Get("DeleteOldNotesInterval");
            try
            {
                // With a one-day interval: "old" (2 days ago, not hand-cleared) is due for
                // deletion, "kept" is hand-cleared, and "recent" (23 hours ago) is still inside
                // the interval.
                T.Set("DeleteOldNotesInterval", new TimeSpan(1, 0, 0, 0));
                T.Set("DeleteOldNotes", false);
                cNote old = Note("old", DateTime.Now.AddDays(-2), 0, false), kept = Note("kept", DateTime.Now.AddDays(-2)),
                    recent = Note("recent", DateTime.Now.AddHours(-23), 0, false);
                Start(old, kept, recent);
                T.Click(Main, "timerMain_Tick");
                // With deletion switched off, the tick must leave all three notes.
                Assert.Equal(3, T.Notes.Count);
                T.Set("DeleteOldNotes", true);
                T.Click(Main, "timerMain_Tick");
                Assert.Equal(new[] { "kept", "recent" }, Listed());
                Assert.Equal(2, Saved().Count);
            }
            finally
            {
                // These are global settings, so the finally block restores them even if an
                // assertion fails.
                T.Set("DeleteOldNotes", on);
                T.Set("DeleteOldNotesInterval", interval);
            }
        }

        [Fact]
        public void MoonButton_ShowsTodaysPhase_CalendarShowsEachDayMonthByMonth()
        {
            Start();
            // The test sets the private counter to 0 before the tick, then expects that tick to
            // have written today's phase into the button's tooltip.
            Main.GetType().GetField("MoonPhaseTimerCount", T.Any).SetValue(Main, 0);
            T.Click(Main, "timerMain_Tick");
            cMoon today = new cMoon(DateTime.Now);
            Assert.Equal(today.PhaseName + "\r\n" + Math.Round(today.AG, 0) + "-й лунный день", T.F<ToolStripButton>(Main, "tsbMoon").ToolTipText);

            string fullMoon = null;
            int february = 0, march = 0;
            // The calendar dialog is modal, so its checks run from the timer while tsbMoon_Click
            // waits.
            T.When(f => f is fMoonCalendar, f =>
            {
                Pabo.Calendar.MonthCalendar c = T.F<Pabo.Calendar.MonthCalendar>(f, "mCalendar");
                february = c.Dates.Count;
                // Single requires exactly one item for 28 February 2010 among the dates the form
                // has filled.
                fullMoon = c.Dates.Single(d => d.Date == new DateTime(2010, 2, 28)).Text;
                // Setting the month goes through the calendar's GoTo, which raises MonthChanged;
                // the count is then read again.
                c.ActiveMonth.Month = 3;
                march = c.Dates.Count;
                f.Close();
            });
            T.Click(Main, "tsbMoon_Click");
            // The expected counts are three months of days around the one shown: 31 + 28 + 31 = 90
            // around February, 28 + 31 + 30 = 89 around March.
            Assert.Equal(31 + 28 + 31, february);
            Assert.Equal(28 + 31 + 30, march);
            Assert.StartsWith("Полнолуние\r\n\r\n", fullMoon);
            Assert.EndsWith("-й день", fullMoon);
        }

        [Theory]
        [InlineData(2000, 1, 6, "Новолуние", 22)]
        [InlineData(2000, 1, 14, "Первая четверть", 6)]
        [InlineData(2000, 1, 21, "Полнолуние", 11)]
        [InlineData(2000, 1, 29, "Последняя четверть", 17)]
        public void MoonPhases_FollowTheMoonsAge(int y, int m, int d, string phase, int image)
        {
            cMoon moon = new cMoon(new DateTime(y, m, d));
            Assert.Equal(phase, moon.PhaseName);
            // ImageIndex is read through reflection because it may be non-public.
            int index = (int)moon.GetType().GetProperty("ImageIndex", T.Any).GetValue(moon);
            Assert.Equal(image, index);
        }

        [Fact]
        public void Stopwatch_StartsLapsStopsResets_EscCloses()
        {
            string running = null, lap = null;
            int afterReset = -1;
            T.When(f => f is fTimer, f =>
            {
                ListView lv = T.F<ListView>(f, "lvTimer");
                T.Click(f, "bStart_Click");
                // The 30 ms pause makes the elapsed time visibly non-zero at the next tick.
                Thread.Sleep(30);
                T.Click(f, "timer1_Tick");
                running = lv.Columns[0].Text;
                // Reset while running is expected to record a lap equal to the time shown in the
                // column header.
                T.Click(f, "bReset_Click");
                lap = lv.Items[0].Text;
                T.Click(f, "bStart_Click");
                T.Click(f, "bReset_Click");
                // The value is 0 only when the list is empty and the header is back at zero; 100
                // is added when the header is not reset.
                afterReset = lv.Items.Count + (lv.Columns[0].Text == "00:00:00.00" ? 0 : 100);
                T.Call(f, "fTimer_KeyUp", f, new KeyEventArgs(Keys.Escape));
            });
            // Returns once Esc has closed the dialog.
            T.Click(Main, "tsbTimer_Click");
            // The checks run after the dialog has closed, on values the timer action copied out.
            Assert.NotEqual("00:00:00.00", running);
            Assert.Equal(running, lap);
            Assert.Equal(0, afterReset);
        }

        [Fact]
        public void ExportImport_RoundTrip_ImportedNotesRefreshList_BadFileKeepsNotes()
        {
            string file = Path.Combine(Path.GetTempPath(), "OrganizerTests_export.dat");
            try
            {
                Start(Note("экспорт", DateTime.Now.AddHours(1)));
                T.ChooseFile(T.F<SaveFileDialog>(Main, "dlgSaveNotes"), file);
                // Exports the single note to the chosen file; the next Start replaces it with
                // another note.
                T.Click(Main, "toolStripButton3_Click");
                Start(Note("другое", DateTime.Now.AddHours(1)));

                T.ChooseFile(T.F<OpenFileDialog>(Main, "dlgOpenNotes"), file);
                T.Click(Main, "tsbImport_Click");
                // Importing is expected to list the exported note and save it as the current
                // notes.
                Assert.Equal(new[] { "экспорт" }, Listed());
                Assert.Equal("экспорт", Saved().Single().Text);
                T.Notes[0].Text = "изменено";
                // Editing the note's text is expected to show in the list at once, without a
                // refill.
                Assert.Equal(new[] { "изменено" }, Listed());
                T.Save();

                File.WriteAllText(file, "не заметки");
                T.ChooseFile(T.F<OpenFileDialog>(Main, "dlgOpenNotes"), file);
                // The error box is answered OK, and its text is captured for the check that
                // follows.
                string[] asked = T.Answer(DialogResult.OK);
                T.Click(Main, "tsbImport_Click");
                Assert.Equal("Указанный файл не является файлом заметок, или создан более ранней версией", asked[0]);
                // A failed import must leave the notes, the saved file and the list's following of
                // note edits as they were.
                Assert.Equal(new[] { "изменено" }, Listed());
                Assert.Equal("изменено", Saved().Single().Text);
                T.Notes[0].Text = "снова";
                Assert.Equal(new[] { "снова" }, Listed());
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void Start_WithADamagedNotesFile_CopiesItAside()
        {
            // The program itself starts beside its settings and a file that is no notes file.
            string dir = Path.GetDirectoryName(typeof(fMainForm).Assembly.Location);
            string settings = Path.Combine(dir, "Settings_" + Environment.UserName + ".xml");
            string notes = Path.Combine(dir, "Notes_" + Environment.UserName + ".dat");
            File.WriteAllText(settings, "<Settings><CommonSettings><ProgramVersion>3</ProgramVersion></CommonSettings></Settings>");
            File.WriteAllText(notes, "не заметки");
            // A separate process is needed because the damaged file has to be met at startup; it
            // runs from the assembly's folder, where the settings and notes files above were
            // written.
            System.Diagnostics.Process organizer = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("mono", "Organizer.exe") { UseShellExecute = false, WorkingDirectory = dir });
            try
            {
                // Polls at most 100 × 200 ms, about 20 seconds, for the copy to appear.
                for (int i = 0; i < 100 && !File.Exists(notes + ".bak"); i++)
                    Thread.Sleep(200);
                Assert.Equal("не заметки", File.ReadAllText(notes + ".bak"));
            }
            finally
            {
                // The program keeps running after it starts, so it is killed before its files are
                // removed.
                if (!organizer.HasExited)
                    organizer.Kill();
                organizer.WaitForExit();
                File.Delete(settings);
                File.Delete(notes);
                File.Delete(notes + ".bak");
            }
        }

        [Fact]
        public void ShowLastNote_FromTrayMenuOrHotkey_OpensNewestNote()
        {
            cNote first = Note("first", DateTime.Now);
            Thread.Sleep(20);
            cNote last = Note("last", DateTime.Now);
            // The notes are passed newest first, so aNotes does not hold them in creation order;
            // the 20 ms sleep makes their times differ.
            Start(last, first);
            T.Click(Main, "показатьПоследнююЗаметкуToolStripMenuItem_Click");
            T.Click(Window(last), "bClose_Click");

            // Ctrl+Alt+L, as WM_HOTKEY brings it: modifiers in the low word, the key in the high.
            IMessageFilter hotKeys = (IMessageFilter)T.Base.GetField("HotKeys").GetValue(null);
            // Message 0x0312 carries the modifiers in the low word, the key in the high; 3 is Alt
            // (1) plus Control (2) in the Win32 modifier bits.
            Message m = Message.Create(IntPtr.Zero, 0x0312, IntPtr.Zero, (IntPtr)(((int)Keys.L << 16) | 3));
            // true means the filter took the message, and exactly one note window is expected to
            // be open.
            Assert.True(hotKeys.PreFilterMessage(ref m));
            Assert.Equal(last, T.F<cNote>(Application.OpenForms.OfType<fNoteShow>().Single(), "Note"));
        }

        [Fact]
        public void HotKeys_DispatchOnlyTheRegisteredCombination_ReRegisterMovesIt()
        {
            Type t = typeof(fMainForm).Assembly.GetType("Notebook.cHotKey");
            // A separate instance, so this test's keys do not reach the fixture's forms.
            IMessageFilter hk = (IMessageFilter)Activator.CreateInstance(t, true);
            int calls = 0;
            t.GetMethod("RegisterHotKey", new[] { typeof(Keys), typeof(KeyModifiers), typeof(EventHandler) })
                .Invoke(hk, new object[] { Keys.F9, KeyModifiers.Shift, new EventHandler((s, e) => calls++) });
            Func<Keys, int, int, bool> send = (key, mod, msg) =>
            {
                Message m = Message.Create(IntPtr.Zero, msg, IntPtr.Zero, (IntPtr)(((int)key << 16) | mod));
                return hk.PreFilterMessage(ref m);
            };
            // Modifier 4 is Shift, so F9 with Shift reaches the handler once.
            Assert.True(send(Keys.F9, 4, 0x0312));
            Assert.Equal(1, calls);
            // Control+F9 is expected to be taken as a hot-key message without calling the handler,
            // and 0x0100 (a key-down) to be left to others.
            Assert.True(send(Keys.F9, 2, 0x0312));
            Assert.False(send(Keys.F9, 4, 0x0100));
            Assert.Equal(1, calls);
            T.Call(hk, "ReRegister", Keys.F9, KeyModifiers.Shift, Keys.F10, KeyModifiers.Control | KeyModifiers.Alt);
            send(Keys.F9, 4, 0x0312);
            send(Keys.F10, 3, 0x0312);
            // calls reaching 2 means exactly one of the two sends dispatched.
            Assert.Equal(2, calls);
            T.Call(hk, "UnregisterHotKeyAll");
            Application.RemoveMessageFilter(hk);
        }

        [Fact]
        public void LoadSettings_TakesWhatTheFileHolds_RefusesADamagedFile()
        {
            string path = (string)T.Get("SettingPath"), saved = File.ReadAllText(path);
            object size = T.Get("ReminderSize"), fade = T.Get("ReminderFadeSteps");
            System.Data.DataSet loaded = (System.Data.DataSet)T.Base.GetField("LoadedSettingData", T.Any).GetValue(null);
            try
            {
                File.WriteAllText(path, "<Settings><NotesSettings><ReminderFadeSteps>4</ReminderFadeSteps></NotesSettings></Settings>");
                // Resetting the DataSet empties the data that LoadSettings would otherwise reuse,
                // so the file is read afresh.
                loaded.Reset();
                Assert.True((bool)T.Call(T.Base, "LoadSettings"));
                Assert.Equal(4, T.Get("ReminderFadeSteps"));
                // A setting missing from the file is expected to keep its current value.
                Assert.Equal(size, T.Get("ReminderSize"));
                File.WriteAllText(path, "<Settings><NotesSettings>");
                loaded.Reset();
                // Truncated XML is expected to make LoadSettings return false.
                Assert.False((bool)T.Call(T.Base, "LoadSettings"));
            }
            finally
            {
                loaded.Reset();
                // Restores the file and the one value the first load changed.
                File.WriteAllText(path, saved);
                T.Set("ReminderFadeSteps", fade);
            }
        }

        [Fact]
        public void TrayClick_ShowsHidesAndShowsListAgain_CloseHidesToTray()
        {
            MouseEventArgs left = new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0);
            // The form starts hidden in the tray, so three left clicks are expected to show it,
            // hide it and show it again.
            foreach (bool shown in new[] { true, false, true })
            {
                T.Call(Main, "notifyIcon1_MouseClick", null, left);
                Assert.Equal(shown, Main.Visible);
            }
            Assert.Equal("Скрыть список заметок", T.F<ToolStripMenuItem>(Main, "miShowHide").Text);

            object hide = T.Get("HideOnClose");
            T.Set("HideOnClose", true);
            FormClosingEventArgs closing = new FormClosingEventArgs(CloseReason.UserClosing, false);
            T.Call(Main, "fMainForm_FormClosing", Main, closing);
            T.Set("HideOnClose", hide);
            // With HideOnClose on, a user close is expected to be cancelled; Hide then puts the
            // shared form back in the tray for later tests.
            Assert.True(closing.Cancel);
            Main.Hide();
        }

        [Fact]
        public void Quit_FromTrayMenu_ClosesAndDisposesTrayIcon()
        {
            // A second form, so quitting does not close the shared Main.
            fMainForm other = new fMainForm();
            other.Show();
            bool iconDisposed = false;
            T.F<NotifyIcon>(other, "notifyIcon1").Disposed += (s, e) => iconDisposed = true;
            T.Click(other, "закрытьToolStripMenuItem_Click");
            Assert.True(other.IsDisposed);
            // Quitting is expected to dispose the form together with its tray icon.
            Assert.True(iconDisposed);
        }
    }
}
