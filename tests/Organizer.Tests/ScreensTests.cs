using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Notebook;
using Xunit;

namespace Organizer.Tests
{
    /// <summary>
    /// fCalculator, fSettings and About as fMainForm opens them, then cCalculator's rules and the
    /// settings round trip. cBase, cCalculator and cHotKey are internal, so they are reached by
    /// reflection.
    /// </summary>
    public class ScreensTests
    {
        const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;
        static readonly Type Base = typeof(fMainForm).Assembly.GetType("Notebook.cBase");
        static readonly Type Keyboard = Base.GetNestedType("KeyboardSettings");
        static readonly Type Calculator = typeof(fMainForm).Assembly.GetType("Notebook.cCalculator");
        static readonly fMainForm Main;

        static ScreensTests()
        {
            // Without a settings file cBase's first use waits on a message box; one setting is
            // enough for it to load the file instead.
            string path = Path.Combine(Application.StartupPath, "Settings_" + Environment.UserName + ".xml");
            if (!File.Exists(path))
                File.WriteAllText(path, "<Settings><CommonSettings><ProgramVersion>3</ProgramVersion></CommonSettings></Settings>");
            Main = new fMainForm();
        }

        static object Field(object o, string name)
        {
            return o.GetType().GetField(name, Any).GetValue(o);
        }

        /// <summary>Calls a method of an object, or a static one of a type.</summary>
        static object Call(object target, string name, params object[] args)
        {
            Type t = target as Type ?? target.GetType();
            try { return t.GetMethod(name, Any).Invoke(target is Type ? null : target, args); }
            catch (TargetInvocationException e) { throw e.InnerException; }
        }

        static object Get(Type t, string name)
        {
            return t.GetProperty(name).GetValue(null);
        }

        static void Set(Type t, string name, object value)
        {
            t.GetProperty(name).SetValue(null, value);
        }

        /// <summary>
        /// Acts on the first visible form of type T from a timer, which keeps ticking inside the
        /// modal loop that shows it.
        /// </summary>
        static void When<T>(Action<T> act) where T : Form
        {
            Timer timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                T f = Application.OpenForms.OfType<T>().FirstOrDefault(x => x.Visible);
                if (f == null)
                    return;
                timer.Stop();
                act(f);
            };
            timer.Start();
        }

        static void Click(Form f, string button)
        {
            ((Button)Field(f, button)).PerformClick();
        }

        static string Calc(string expression)
        {
            return (string)Call(Calculator, "Calculate", Call(Calculator, "ConvertToRPN", expression));
        }

        [Fact]
        public void Calculator_ToolbarShowsAndHides_GivesResultOrMessage_CopiesWhenAsked()
        {
            fCalculator calc = (fCalculator)Field(Main, "CalculatorForm");
            object autoCopy = Get(Base, "ResultAutoCopy");
            try
            {
                Call(Main, "toolStripButton1_Click", null, EventArgs.Empty);
                Assert.True(calc.Visible);
                TextBox expression = (TextBox)Field(calc, "tbExpression");
                TextBox result = (TextBox)Field(calc, "tbResult");

                Set(Base, "ResultAutoCopy", true);
                expression.Text = "5/2";
                Click(calc, "bCalculate");
                Assert.Equal("2,5", result.Text);
                Assert.Equal("2,5", Clipboard.GetText());

                Set(Base, "ResultAutoCopy", false);
                expression.Text = "1+2*3";
                Click(calc, "bCalculate");
                Assert.Equal("7", result.Text);
                Assert.Equal("2,5", Clipboard.GetText());

                expression.Text = "(1+2";
                Click(calc, "bCalculate");
                Assert.Equal("Несогласованные скобки", result.Text);

                Call(Main, "toolStripButton1_Click", null, EventArgs.Empty);
                Assert.False(calc.Visible);
            }
            finally
            {
                Set(Base, "ResultAutoCopy", autoCopy);
            }
        }

        [Fact]
        public void Settings_CancelChangesNothing_OkSavesAndTakesEffectAtOnce()
        {
            string path = (string)Get(Base, "SettingPath");
            Size size = (Size)Get(Base, "ReminderSize");
            object hideOnClose = Get(Base, "HideOnClose");
            Keys key = (Keys)Get(Keyboard, "HK_ShowHideCalculator");
            KeyModifiers mod = (KeyModifiers)Get(Keyboard, "HM_ShowHideCalculator");
            IMessageFilter hotKeys = (IMessageFilter)Base.GetField("HotKeys").GetValue(null);
            try
            {
                Call(Base, "SaveSettings");
                byte[] before = File.ReadAllBytes(path);
                When<fSettings>(f =>
                {
                    ((NumericUpDown)Field(f, "numWidth")).Value = 999;
                    Click(f, "bCancel");
                });
                Call(Main, "toolStripButton2_Click", null, EventArgs.Empty);
                Assert.Equal(before, File.ReadAllBytes(path));
                Assert.Equal(size, Get(Base, "ReminderSize"));

                decimal shownWidth = 0;
                When<fSettings>(f =>
                {
                    shownWidth = ((NumericUpDown)Field(f, "numWidth")).Value;
                    ((NumericUpDown)Field(f, "numWidth")).Value = 321;
                    ((CheckBox)Field(f, "chkHideOnClose")).Checked = false;
                    When<fSetHotKey>(k =>
                    {
                        Call(k, "fSetHotKey_KeyDown", k, new KeyEventArgs(Keys.F7 | Keys.Control | Keys.Shift));
                        Call(k, "fSetHotKey_KeyUp", k, new KeyEventArgs(Keys.F7));
                    });
                    Click(f, "bKeyCalculator");
                    Click(f, "bOK");
                });
                Call(Main, "toolStripButton2_Click", null, EventArgs.Empty);
                Assert.Equal(size.Width, (int)shownWidth);

                DataSet saved = new DataSet();
                saved.ReadXml(path);
                Assert.Equal("321", saved.Tables["NotesSettings"].Rows[0]["ReminderWidth"]);
                Assert.Equal("False", saved.Tables["CommonSettings"].Rows[0]["HideOnClose"]);
                Assert.Equal(((uint)Keys.F7).ToString(), saved.Tables["KeySettings"].Rows[0]["HK_ShowHideCalculator"]);
                Assert.Equal("6", saved.Tables["KeySettings"].Rows[0]["HM_ShowHideCalculator"]);

                // In force at once: a user's close is no longer turned into hiding, and the new
                // hotkey reaches a calculator.
                FormClosingEventArgs closing = new FormClosingEventArgs(CloseReason.UserClosing, false);
                Call(Main, "fMainForm_FormClosing", Main, closing);
                Assert.False(closing.Cancel);
                Func<int> shown = () => Application.OpenForms.OfType<fCalculator>().Count(c => c.Visible);
                int shownBefore = shown();
                Message m = Message.Create(IntPtr.Zero, 0x0312, IntPtr.Zero, (IntPtr)(((int)Keys.F7 << 16) | 6));
                hotKeys.PreFilterMessage(ref m);
                Assert.NotEqual(shownBefore, shown());
                hotKeys.PreFilterMessage(ref m);
            }
            finally
            {
                Call(hotKeys, "ReRegister", Keys.F7, KeyModifiers.Control | KeyModifiers.Shift, key, mod);
                Set(Keyboard, "HK_ShowHideCalculator", key);
                Set(Keyboard, "HM_ShowHideCalculator", mod);
                Set(Base, "ReminderSize", size);
                Set(Base, "HideOnClose", hideOnClose);
                Call(Base, "SaveSettings");
            }
        }

        [Fact]
        public void About_OpensFromHelpButtonWithVersion_ClosesWithOk()
        {
            string version = null;
            When<About>(a =>
            {
                version = ((Label)Field(a, "lVersion")).Text;
                Click(a, "bOK");
            });
            Call(Main, "tsbHelp_Click", null, EventArgs.Empty);
            Assert.Equal("Версия " + Get(Base, "ProgramVersion"), version);
        }

        [Theory]
        [InlineData("1+2*3", "7")]
        [InlineData("(1+2)*3", "9")]
        [InlineData("2-3-4", "-5")]
        [InlineData("2^3", "8")]
        [InlineData("3*-2", "-6")]
        [InlineData("-1,5+1", "-0,5")]
        [InlineData("1.5*2", "3")]
        public void CalculatorRules_PrecedenceBracketsUnaryMinusDecimals(string expression, string expected)
        {
            Assert.Equal(expected, Calc(expression));
        }

        [Theory]
        [InlineData("(1+2", "Несогласованные скобки")]
        [InlineData("1+2)", "Несогласованные скобки")]
        [InlineData("1+", "Недостаточно операндов")]
        [InlineData("", "Ошибка в выражении")]
        [InlineData("1 2", "Ошибка в выражении")]
        public void CalculatorRules_EachError(string expression, string message)
        {
            Assert.Equal(message, Assert.ThrowsAny<Exception>(() => Calc(expression)).Message);
        }

        [Fact]
        public void Settings_SavedThenLoaded_ComeBackWithTheirTypes()
        {
            string[] names = { "ReminderSize", "DefaultColor", "DeleteOldNotesInterval", "DeleteOldNotes", "NoteViewSound", "ReminderFadeSteps" };
            object[] original = names.Select(n => Get(Base, n)).ToArray();
            Keys key = (Keys)Get(Keyboard, "HK_NewNote");
            KeyModifiers mod = (KeyModifiers)Get(Keyboard, "HM_NewNote");
            object[] stored = { new Size(310, 220), Color.FromArgb(255, 10, 20, 30), new TimeSpan(1, 2, 3, 4), !(bool)original[3], "x\\y.wav", 7 };
            try
            {
                for (int i = 0; i < names.Length; i++)
                    Set(Base, names[i], stored[i]);
                Set(Keyboard, "HK_NewNote", Keys.F11);
                Set(Keyboard, "HM_NewNote", KeyModifiers.Alt | KeyModifiers.Shift);
                Assert.True((bool)Call(Base, "SaveSettings"));

                for (int i = 0; i < names.Length; i++)
                    Set(Base, names[i], original[i]);
                Set(Keyboard, "HK_NewNote", key);
                Set(Keyboard, "HM_NewNote", mod);
                // LoadSettings runs once a process, into an empty set; emptying it stands for the
                // restart.
                ((DataSet)Base.GetField("LoadedSettingData", Any).GetValue(null)).Reset();
                Assert.True((bool)Call(Base, "LoadSettings"));

                Assert.Equal(stored, names.Select(n => Get(Base, n)).ToArray());
                Assert.Equal(Keys.F11, Get(Keyboard, "HK_NewNote"));
                Assert.Equal(KeyModifiers.Alt | KeyModifiers.Shift, Get(Keyboard, "HM_NewNote"));
            }
            finally
            {
                for (int i = 0; i < names.Length; i++)
                    Set(Base, names[i], original[i]);
                Set(Keyboard, "HK_NewNote", key);
                Set(Keyboard, "HM_NewNote", mod);
                Call(Base, "SaveSettings");
            }
        }
    }
}
