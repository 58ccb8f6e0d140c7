/*
 * Drives the calculator, settings and about screens through the toolbar handlers of one shared
 * fMainForm, then checks the calculator's parsing and error messages directly. Static settings
 * changed by a test are saved first and put back in a finally block, because the form and those
 * values are shared by every test. The calculator checks turn an expression into reverse Polish
 * notation and then evaluate it.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Notebook;
using Xunit;

namespace Organizer.Tests
{
    /// <summary>
    /// fCalculator, fSettings and About as fMainForm opens them, then cCalculator's rules. cBase,
    /// cCalculator and cHotKey are internal, so they are reached by reflection.
    /// </summary>
    public class ScreensTests
    {
        static readonly Type Keyboard = T.Base.GetNestedType("KeyboardSettings");
        static readonly Type Calculator = typeof(fMainForm).Assembly.GetType("Notebook.cCalculator");
        static readonly fMainForm Main;

        /// <summary>
        /// Runs once before any test. The settings call comes before the form is built, so the
        /// single fMainForm shared by all tests starts from a settings file.
        /// </summary>
        static ScreensTests()
        {
            T.WriteSettingsIfMissing();
            Main = new fMainForm();
        }

        /// <summary>
        /// Passes null as the target, so this works only for static properties.
        /// </summary>
        static object Get(Type t, string name)
        {
            return t.GetProperty(name).GetValue(null);
        }

        static void Set(Type t, string name, object value)
        {
            t.GetProperty(name).SetValue(null, value);
        }

        static void Click(Form f, string button)
        {
            (T.F<Button>(f, button)).PerformClick();
        }

        static string Calc(string expression)
        {
            // Evaluation takes two steps: ConvertToRPN's output is passed straight into Calculate,
            // so an exception from either step reaches the caller.
            return (string)T.Call(Calculator, "Calculate", T.Call(Calculator, "ConvertToRPN", expression));
        }

        [Fact]
        public void Calculator_ToolbarShowsAndHides_GivesResultOrMessage_CopiesWhenAsked()
        {
            fCalculator calc = T.F<fCalculator>(Main, "CalculatorForm");
            // ResultAutoCopy is static and shared, so its old value is kept here and restored in
            // finally.
            object autoCopy = Get(T.Base, "ResultAutoCopy");
            try
            {
                // The same toolbar handler toggles the calculator: this call shows it, and the
                // later call hides it.
                T.Call(Main, "toolStripButton1_Click", null, EventArgs.Empty);
                Assert.True(calc.Visible);
                TextBox expression = T.F<TextBox>(calc, "tbExpression");
                TextBox result = T.F<TextBox>(calc, "tbResult");

                Set(T.Base, "ResultAutoCopy", true);
                expression.Text = "5/2";
                Click(calc, "bCalculate");
                // "2,5" assumes the test culture uses a comma as its decimal separator. The en-US
                // test below gets "2.5" for the same kind of value.
                Assert.Equal("2,5", result.Text);
                Assert.Equal("2,5", Clipboard.GetText());

                Set(T.Base, "ResultAutoCopy", false);
                expression.Text = "1+2*3";
                Click(calc, "bCalculate");
                Assert.Equal("7", result.Text);
                // The clipboard still holds the earlier "2,5", which shows that "7" was not copied
                // while ResultAutoCopy was false.
                Assert.Equal("2,5", Clipboard.GetText());

                expression.Text = "(1+2";
                Click(calc, "bCalculate");
                // On the button path, a bracket error appears as text in the result box, not as an
                // exception.
                Assert.Equal("Несогласованные скобки", result.Text);

                T.Call(Main, "toolStripButton1_Click", null, EventArgs.Empty);
                Assert.False(calc.Visible);
            }
            finally
            {
                Set(T.Base, "ResultAutoCopy", autoCopy);
            }
        }

        [Fact]
        public void Settings_CancelChangesNothing_OkSavesAndTakesEffectAtOnce()
        {
            string path = (string)Get(T.Base, "SettingPath");
            Size size = (Size)Get(T.Base, "ReminderSize");
            object hideOnClose = Get(T.Base, "HideOnClose");
            Keys key = (Keys)Get(Keyboard, "HK_ShowHideCalculator");
            KeyModifiers mod = (KeyModifiers)Get(Keyboard, "HM_ShowHideCalculator");
            IMessageFilter hotKeys = (IMessageFilter)T.Base.GetField("HotKeys").GetValue(null);
            try
            {
                // Saving first makes the file match the settings in memory. Cancel must then leave
                // its bytes exactly as they are.
                T.Call(T.Base, "SaveSettings");
                byte[] before = File.ReadAllBytes(path);
                T.When(x => x is fSettings, f =>
                {
                    (T.F<NumericUpDown>(f, "numWidth")).Value = 999;
                    Click(f, "bCancel");
                });
                T.Call(Main, "toolStripButton2_Click", null, EventArgs.Empty);
                Assert.Equal(before, File.ReadAllBytes(path));
                Assert.Equal(size, Get(T.Base, "ReminderSize"));

                decimal shownWidth = 0;
                T.When(x => x is fSettings, f =>
                {
                    shownWidth = (T.F<NumericUpDown>(f, "numWidth")).Value;
                    (T.F<NumericUpDown>(f, "numWidth")).Value = 321;
                    (T.F<CheckBox>(f, "chkHideOnClose")).Checked = false;
                    T.When(x => x is fSetHotKey, k =>
                    {
                        T.Call(k, "fSetHotKey_KeyDown", k, new KeyEventArgs(Keys.F7 | Keys.Control | Keys.Shift));
                        T.Call(k, "fSetHotKey_KeyUp", k, new KeyEventArgs(Keys.F7));
                    });
                    Click(f, "bKeyCalculator");
                    Click(f, "bOK");
                });
                T.Call(Main, "toolStripButton2_Click", null, EventArgs.Empty);
                // On reopening, the width shown is the original width, not 999, so the cancelled
                // value never reached the settings.
                Assert.Equal(size.Width, (int)shownWidth);

                DataSet saved = new DataSet();
                saved.ReadXml(path);
                Assert.Equal("321", saved.Tables["NotesSettings"].Rows[0]["ReminderWidth"]);
                Assert.Equal("False", saved.Tables["CommonSettings"].Rows[0]["HideOnClose"]);
                Assert.Equal(((uint)Keys.F7).ToString(), saved.Tables["KeySettings"].Rows[0]["HK_ShowHideCalculator"]);
                // The key is stored as its numeric Keys value (F7 is 118). The modifier "6" is
                // Control|Shift, matching the combination pressed in the hotkey dialog.
                Assert.Equal("6", saved.Tables["KeySettings"].Rows[0]["HM_ShowHideCalculator"]);

                // In force at once: a user's close is no longer turned into hiding, and the new
                // hotkey reaches a calculator.
                FormClosingEventArgs closing = new FormClosingEventArgs(CloseReason.UserClosing, false);
                T.Call(Main, "fMainForm_FormClosing", Main, closing);
                Assert.False(closing.Cancel);
                Func<int> shown = () => Application.OpenForms.OfType<fCalculator>().Count(c => c.Visible);
                int shownBefore = shown();
                // 0x0312 is the Windows WM_HOTKEY message. Its lParam holds the modifiers in the
                // low word and the key in the high word: (118 << 16) | 6 is Ctrl+Shift+F7.
                Message m = Message.Create(IntPtr.Zero, 0x0312, IntPtr.Zero, (IntPtr)(((int)Keys.F7 << 16) | 6));
                hotKeys.PreFilterMessage(ref m);
                Assert.NotEqual(shownBefore, shown());
                // The second press is not asserted on. It only runs the same handler once more
                // before cleanup.
                hotKeys.PreFilterMessage(ref m);
            }
            finally
            {
                // The hotkey is swapped back from Ctrl+Shift+F7 to the saved key before the
                // properties are reset. SaveSettings runs last so the file gets the restored
                // values.
                T.Call(hotKeys, "ReRegister", Keys.F7, KeyModifiers.Control | KeyModifiers.Shift, key, mod);
                Set(Keyboard, "HK_ShowHideCalculator", key);
                Set(Keyboard, "HM_ShowHideCalculator", mod);
                Set(T.Base, "ReminderSize", size);
                Set(T.Base, "HideOnClose", hideOnClose);
                T.Call(T.Base, "SaveSettings");
            }
        }

        [Fact]
        public void About_OpensFromHelpButtonWithVersion_ClosesWithOk()
        {
            string version = null;
            T.When(x => x is About, a =>
            {
                version = (T.F<Label>(a, "lVersion")).Text;
                Click(a, "bOK");
            });
            T.Call(Main, "tsbHelp_Click", null, EventArgs.Empty);
            // The label must read exactly the fixed prefix followed by ProgramVersion.
            Assert.Equal("Версия " + Get(T.Base, "ProgramVersion"), version);
        }

        [Theory]
        [InlineData("1+2*3", "7")]
        [InlineData("(1+2)*3", "9")]
        [InlineData("2-3-4", "-5")]
        [InlineData("2^3", "8")]
        [InlineData("3*-2", "-6")]
        [InlineData("(1+2)-3", "0")]
        [InlineData("5 - 3", "2")]
        [InlineData("-(2+3)*2", "-10")]
        [InlineData("-1,5+1", "-0,5")]
        [InlineData("1.5*2", "3")]
        public void CalculatorRules_PrecedenceBracketsUnaryMinusDecimals(string expression, string expected)
        {
            // "2-3-4" giving -5 proves left associativity: (2-3)-4, not 2-(3-4)=3. "3*-2" and
            // "-(2+3)*2" cover minus as a unary sign, and "1.5*2" shows a dot is accepted even
            // where the expected output uses a comma.
            Assert.Equal(expected, Calc(expression));
        }

        [Fact]
        public void CalculatorRules_DecimalsReadAlikeWhereTheCultureUsesADot()
        {
            System.Globalization.CultureInfo was = System.Threading.Thread.CurrentThread.CurrentCulture;
            // en-US uses a dot as its decimal separator, so 0.5*3+1 must be read and printed with
            // dots. The old culture is restored because the thread is shared.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("en-US");
            try
            {
                Assert.Equal("2.5", Calc("0.5*3+1"));
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = was;
            }
        }

        [Theory]
        [InlineData("(1+2", "Несогласованные скобки")]
        [InlineData("1+2)", "Несогласованные скобки")]
        [InlineData("1+", "Недостаточно операндов")]
        [InlineData("", "Ошибка в выражении")]
        [InlineData("1 2", "Ошибка в выражении")]
        public void CalculatorRules_EachError(string expression, string message)
        {
            // ThrowsAny accepts any exception type; only the message text is compared. "1 2" fails
            // because it has two operands and no operator.
            Assert.Equal(message, Assert.ThrowsAny<Exception>(() => Calc(expression)).Message);
        }
    }
}
