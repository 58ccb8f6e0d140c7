/*
 * Runs disegno.Form1 on its own STA thread for each test and drives it through its menu strip by
 * item text. The tests check file, edit, format, view and help behaviour against temporary files,
 * the clipboard and the form's controls. Ui.Run builds the form and starts a timer whose Tick
 * answers each new modal window with the next queued action and records it in Seen. After
 * disposing every open form and deleting the temporary folder, Run rethrows any failure on the
 * test thread. Tests queue answers with Answer before the menu click that raises the window,
 * because the click blocks until the dialog closes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;
using disegno;
using Xunit;

// Drives disegno.Form1 through its menus, each test on a UI thread of its own. Modal windows
// (message boxes, file, font, colour and print dialogs) are answered from a timer in the order
// queued, Cancel when none is queued; each one seen is recorded as "FormType:Caption".
class Ui
{
	public Form1 F;
	public readonly List<string> Seen = new List<string>();
	/// <summary>
	/// Consumed in order, one per modal window; once the queue is empty, Press("Cancel") is used.
	/// </summary>
	readonly Queue<Action<Form>> answers = new Queue<Action<Form>>();
	/// <summary>
	/// handled holds windows already answered while shown; hooked holds windows whose
	/// VisibleChanged already has a handler, so each gets exactly one.
	/// </summary>
	readonly HashSet<Form> handled = new HashSet<Form>(), hooked = new HashSet<Form>();
	/// <summary>
	/// A folder unique to this Ui, created on demand by Temp and deleted with its contents in Run's
	/// finally.
	/// </summary>
	readonly string dir = Path.Combine(Path.GetTempPath(), "disegno-tests-" + Guid.NewGuid().ToString("N"));
	readonly System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 300 };
	/// <summary>
	/// The unanswered modal window seen on the previous tick; Tick answers a window only when it is
	/// still this one.
	/// </summary>
	Form settling;

	public static void Run(Action<Ui> body)
	{
		Exception error = null;
		// Clipboard and the common dialogs need a single-threaded apartment, hence a fresh STA
		// thread.
		var thread = new Thread(() =>
		{
			var ui = new Ui();
			try
			{
				ui.F = new Form1();
				ui.F.Show();
				ui.timer.Tick += ui.Tick;
				ui.timer.Start();
				body(ui);
			}
			catch (Exception e) { error = e; }
			finally
			{
				ui.timer.Dispose();
				if (ui.F != null && !ui.F.IsDisposed) { ui.F.textBox1.Text = ""; ui.F.Dispose(); }
				// ToArray takes a copy because disposing a form removes it from OpenForms while
				// the loop runs.
				foreach (Form o in Application.OpenForms.Cast<Form>().ToArray()) o.Dispose();
				if (Directory.Exists(ui.dir)) Directory.Delete(ui.dir, true);
			}
		});
		thread.SetApartmentState(ApartmentState.STA);
		thread.Start();
		// Join blocks the test thread until body and cleanup finish, while the modal loops on the
		// UI thread keep the timer ticking.
		thread.Join();
		// Capture keeps the original stack trace when the error is rethrown on the test thread.
		if (error != null) ExceptionDispatchInfo.Capture(error).Throw();
	}

	void Tick(object sender, EventArgs e)
	{
		// Only visible modal forms that have not been answered qualify, and the first in OpenForms
		// order is taken.
		var o = Application.OpenForms.Cast<Form>().FirstOrDefault(x => x.Modal && x.Visible && !handled.Contains(x));
		// A window is answered on the tick after it is first seen: a file dialog that is
		// closed while it still fills its list can hang in Mono.
		if (o == null || o != settling) { settling = o; return; }
		handled.Add(o);
		// A file dialog shows the same window again next time.
		if (hooked.Add(o)) o.VisibleChanged += delegate { if (!o.Visible) handled.Remove(o); };
		// An entry looks like "MessageBoxForm:Notebook".
		Seen.Add(o.GetType().Name + ":" + o.Text);
		var answer = answers.Count > 0 ? answers.Dequeue() : Press("Cancel");
		// BeginInvoke posts the answer to the window's message loop, so it runs after Tick returns
		// instead of inside the timer callback.
		o.BeginInvoke(new Action(() => answer(o)));
	}

	public void Answer(params Action<Form>[] a) { foreach (var x in a) answers.Enqueue(x); }

	// Presses the window's button with this text, after first has acted on the window.
	public static Action<Form> Press(string text, Action<Form> first = null)
	{
		return o =>
		{
			// Refresh and DoEvents let the window process the change before the button is pressed.
			if (first != null) { first(o); o.Refresh(); Application.DoEvents(); }
			// First throws when no button has exactly this text, which fails the test.
			All(o).OfType<Button>().First(b => b.Text == text).PerformClick();
		};
	}

	// Clicks the colour dialog's swatch of this colour.
	public static Action<Form> Pick(Color c)
	{
		return o =>
		{
			// Swatches are compared by ARGB value, so named and unnamed colours with equal
			// components match; InternalColor is read by reflection.
			var swatch = All(o).First(x => x.GetType().Name == "SmallColorControl" &&
				((Color)x.GetType().GetProperty("InternalColor").GetValue(x, null)).ToArgb() == c.ToArgb());
			// OnClick is protected, so it is invoked by reflection to simulate the click.
			typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance)
				.Invoke(swatch, new object[] { EventArgs.Empty });
		};
	}

	public static IEnumerable<Control> All(Control c)
	{
		// Depth-first: the control itself, then every descendant.
		return new[] { c }.Concat(c.Controls.Cast<Control>().SelectMany(All));
	}

	public void Menu(string menu, string item)
	{
		// First throws when the menu or the item text is missing.
		F.menuStrip1.Items.OfType<ToolStripMenuItem>().First(m => m.Text == menu)
			.DropDownItems.OfType<ToolStripMenuItem>().First(i => i.Text == item).PerformClick();
	}

	public string Temp(string content = null)
	{
		Directory.CreateDirectory(dir);
		var p = Path.Combine(dir, Guid.NewGuid().ToString("N") + ".txt");
		// Without content, only the path is returned and no file is created, which suits the
		// save-as tests.
		if (content != null) File.WriteAllText(p, content);
		return p;
	}

	// File > Apri... with the file chosen in the open dialog.
	public void Open(string path)
	{
		// The name is preset on the dialog so pressing Open accepts this file.
		F.openFileDialog1.FileName = path;
		Answer(Press("Open"));
		Menu("File", "Apri...");
	}

	/// <summary>
	/// Single throws unless panel1 holds exactly one status strip.
	/// </summary>
	public StatusStrip Strip { get { return F.panel1.Controls.OfType<StatusStrip>().Single(); } }
	public string Status { get { return Strip.Items[0].Text; } }
	public string Text { get { return F.textBox1.Text; } set { F.textBox1.Text = value; } }
}

public class FileMenu
{
	/// <summary>
	/// Seen entries, as type and caption, for the unsaved-changes message box, the open dialog and
	/// the save dialog.
	/// </summary>
	const string Prompt = "MessageBoxForm:Notebook", OpenDialog = "DialogForm:Open", SaveDialog = "DialogForm:Notebook";

	[Fact]
	public void Nuovo_ClearsTheBoxAndForgetsTheFile() => Ui.Run(ui =>
	{
		var p = ui.Temp("uno");
		ui.Open(p);
		ui.Menu("File", "Nuovo");
		Assert.Equal("", ui.Text);
		ui.Text = "due";
		ui.Menu("File", "Salva");
		// After Nuovo no file is bound, so Salva opens the save dialog; Cancel answers it by
		// default and leaves the first file unchanged.
		Assert.Equal(new[] { OpenDialog, SaveDialog }, ui.Seen);
		Assert.Equal("uno", File.ReadAllText(p));
	});

	[Fact]
	public void Apri_LoadsTheChosenFile() => Ui.Run(ui =>
	{
		ui.Open(ui.Temp("riga 1\r\nriga 2"));
		Assert.Equal("riga 1\r\nriga 2", ui.Text);
	});

	// Mono refuses a second handle on a file that one holds unshared, so the read fails.
	[Fact]
	public void Apri_AFileThatCannotBeReadIsNotSavedOver() => Ui.Run(ui =>
	{
		var p = ui.Temp("uno");
		using (File.Open(p, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
		{
			// Open for the dialog, then OK for the error box; the lock is held only while Apri
			// runs, because the click blocks until both are answered.
			ui.Answer(Ui.Press("Open"), Ui.Press("OK"));
			ui.F.openFileDialog1.FileName = p;
			ui.Menu("File", "Apri...");
		}
		ui.Text = "altro";
		// The failed read leaves no file bound, so Salva asks for a name instead of writing over
		// the file.
		ui.Menu("File", "Salva");
		Assert.Equal("uno", File.ReadAllText(p));
		Assert.Equal(new[] { OpenDialog, "MessageBoxForm:Errore", SaveDialog }, ui.Seen);
	});

	[Fact]
	public void Salva_RewritesTheOpenFileWhole() => Ui.Run(ui =>
	{
		var p = ui.Temp("un testo lungo");
		ui.Open(p);
		ui.Text = "corto";
		ui.Menu("File", "Salva");
		// The shorter text replaces the old content entirely, with no leftover tail.
		Assert.Equal("corto", File.ReadAllText(p));
		Assert.Equal(new[] { OpenDialog }, ui.Seen);
	});

	[Fact]
	public void SalvaConNome_WritesTheChosenFileAndBindsIt() => Ui.Run(ui =>
	{
		var p = ui.Temp();
		ui.Text = "nuovo testo";
		ui.F.saveFileDialog1.FileName = p;
		ui.Answer(Ui.Press("Save"));
		ui.Menu("File", "Salva con nome...");
		Assert.Equal("nuovo testo", File.ReadAllText(p));
		ui.Text = "altro";
		ui.Menu("File", "Salva");
		Assert.Equal("altro", File.ReadAllText(p));
		Assert.Equal(new[] { SaveDialog }, ui.Seen);
	});

	// The page is drawn on a bitmap through the document the print dialog was given.
	[Fact]
	public void Stampa_OpensThePrintDialogAndDrawsTheTextInsideTheMargins() => Ui.Run(ui =>
	{
		ui.Text = "da stampare";
		ui.Menu("File", "Stampa...");
		Assert.Equal(new[] { "DialogForm:Print" }, ui.Seen);
		// The dialog is a private field, read by reflection to reach the document it was given.
		var dialog = (PrintDialog)typeof(Form1).GetField("printDialog1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(ui.F);
		// The margins cover x 50 to 349 and y 50 to 249 on a 400 by 300 page.
		var margins = new Rectangle(50, 50, 300, 200);
		using (var page = new Bitmap(400, 300))
		using (var g = Graphics.FromImage(page))
		{
			g.Clear(Color.White);
			var args = new PrintPageEventArgs(g, margins, new Rectangle(0, 0, 400, 300), dialog.Document.DefaultPageSettings);
			typeof(PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(dialog.Document, new object[] { args });
			Assert.False(args.HasMorePages);
			// Pixel index i maps to x = i % 400 and y = i / 400; for example, i = 20050 is point
			// (50, 50).
			var inked = Enumerable.Range(0, 400 * 300).Where(i => page.GetPixel(i % 400, i / 400).ToArgb() != Color.White.ToArgb())
				.Select(i => new Point(i % 400, i / 400)).ToList();
			Assert.NotEmpty(inked);
			Assert.All(inked, pt => Assert.True(margins.Contains(pt)));
		}
	});

	[Fact]
	public void Esci_SavesTheChangesWhenAskedAndCloses() => Ui.Run(ui =>
	{
		var p = ui.Temp("vecchio");
		ui.Open(p);
		ui.Text = "nuovo";
		ui.Answer(Ui.Press("Yes"));
		ui.Menu("File", "Esci");
		Assert.Equal("nuovo", File.ReadAllText(p));
		Assert.Equal(new[] { OpenDialog, Prompt }, ui.Seen);
		Assert.True(ui.F.IsDisposed);
	});

	// The unsaved-changes check rereads the file and compares it with the box.
	[Fact]
	public void UnsavedChanges_AskOnlyWhenTheBoxDiffersFromTheFile() => Ui.Run(ui =>
	{
		var p = ui.Temp("uno");
		ui.Open(p);
		ui.Text = "due";
		// Cancel on the prompt stops Nuovo, keeping both the box and the file.
		ui.Answer(Ui.Press("Cancel"));
		ui.Menu("File", "Nuovo");
		Assert.Equal("due", ui.Text);
		Assert.Equal(new[] { OpenDialog, Prompt }, ui.Seen);
		Assert.Equal("uno", File.ReadAllText(p));
	});

	[Fact]
	public void UnsavedChanges_YesWritesTheFileBeforeApriChoosesAnother() => Ui.Run(ui =>
	{
		var p = ui.Temp("uno");
		var q = ui.Temp("altro file");
		ui.Open(p);
		ui.Text = "modificato";
		ui.F.openFileDialog1.FileName = q;
		// Yes saves the edit to p first; then the open dialog picks q, so the prompt comes before
		// the second dialog.
		ui.Answer(Ui.Press("Yes"), Ui.Press("Open"));
		ui.Menu("File", "Apri...");
		Assert.Equal("modificato", File.ReadAllText(p));
		Assert.Equal("altro file", ui.Text);
		Assert.Equal(new[] { OpenDialog, Prompt, OpenDialog }, ui.Seen);
	});

	[Fact]
	public void UnsavedChanges_NoDiscardsTheText() => Ui.Run(ui =>
	{
		var p = ui.Temp("uno");
		ui.Open(p);
		ui.Text = "scartato";
		ui.Answer(Ui.Press("No"));
		ui.Menu("File", "Nuovo");
		Assert.Equal("", ui.Text);
		Assert.Equal("uno", File.ReadAllText(p));
	});

	[Fact]
	public void UnsavedChanges_WithNoFileYesOffersSalvaConNomeAndKeepsTheText() => Ui.Run(ui =>
	{
		ui.Text = "bozza";
		// Yes with no bound file opens save-as; cancelling that also stops Nuovo and keeps the
		// text.
		ui.Answer(Ui.Press("Yes"), Ui.Press("Cancel"));
		ui.Menu("File", "Nuovo");
		Assert.Equal("bozza", ui.Text);
		Assert.Equal(new[] { Prompt, SaveDialog }, ui.Seen);
	});

	[Fact]
	public void ClosingTheWindow_AsksWhenThereIsTextAndCancelKeepsItOpen() => Ui.Run(ui =>
	{
		ui.Text = "testo";
		// With text and nothing queued, the prompt is cancelled and the form stays open; with an
		// empty box, no prompt appears.
		ui.F.Close();
		Assert.False(ui.F.IsDisposed);
		ui.Text = "";
		ui.F.Close();
		Assert.True(ui.F.IsDisposed);
		Assert.Equal(new[] { Prompt }, ui.Seen);
	});
}

public class EditMenu
{
	[Fact]
	public void Annulla_TakesBackTheLastEditOnce() => Ui.Run(ui =>
	{
		ui.Text = "abc";
		ui.F.textBox1.Select(1, 1);
		ui.Menu("Modifica", "Elimina");
		ui.Menu("Modifica", "Annulla");
		Assert.Equal("abc", ui.Text);
		// A second Annulla leaves the text as it is, so it does not redo the deletion.
		ui.Menu("Modifica", "Annulla");
		Assert.Equal("abc", ui.Text);
	});

	[Fact]
	public void Taglia_MovesTheSelectionToTheClipboard() => Ui.Run(ui =>
	{
		ui.Text = "uno due";
		ui.F.textBox1.Select(0, 4);
		ui.Menu("Modifica", "Taglia");
		Assert.Equal("due", ui.Text);
		Assert.Equal("uno ", Clipboard.GetText());
	});

	[Fact]
	public void Copia_CopiesTheSelectionAndNothingWhenNoneIsSelected() => Ui.Run(ui =>
	{
		ui.Text = "uno due";
		ui.F.textBox1.Select(4, 3);
		ui.Menu("Modifica", "Copia");
		Assert.Equal("due", Clipboard.GetText());
		Assert.Equal("uno due", ui.Text);
		ui.F.textBox1.Select(0, 0);
		// Copy with an empty selection leaves the clipboard holding the earlier text.
		ui.Menu("Modifica", "Copia");
		Assert.Equal("due", Clipboard.GetText());
	});

	[Fact]
	public void Incolla_InsertsTheClipboardAtTheCaret() => Ui.Run(ui =>
	{
		Clipboard.SetText("incollato ");
		ui.Text = "testo";
		ui.F.textBox1.Select(0, 0);
		ui.Menu("Modifica", "Incolla");
		Assert.Equal("incollato testo", ui.Text);
	});

	[Fact]
	public void Elimina_RemovesTheSelection() => Ui.Run(ui =>
	{
		ui.Text = "uno due";
		ui.F.textBox1.Select(3, 4);
		ui.Menu("Modifica", "Elimina");
		Assert.Equal("uno", ui.Text);
	});

	[Fact]
	public void SelezionaTutto_SelectsTheWholeText() => Ui.Run(ui =>
	{
		ui.Text = "uno\r\ndue";
		ui.Menu("Modifica", "Seleziona tutto");
		Assert.Equal("uno\r\ndue", ui.F.textBox1.SelectedText);
	});

	[Fact]
	public void OraData_AppendsTheCurrentTime() => Ui.Run(ui =>
	{
		ui.Text = "Oggi: ";
		ui.Menu("Modifica", "Ora/Data");
		Assert.StartsWith("Oggi: ", ui.Text);
		// Substring(6) skips the six characters of "Oggi: ", and the remainder is parsed with the
		// current culture.
		var stamp = DateTime.Parse(ui.Text.Substring(6));
		Assert.InRange((DateTime.Now - stamp).TotalMinutes, -1, 1);
	});
}

public class FormatMenu
{
	[Fact]
	public void Carattere_AppliesTheChosenFont() => Ui.Run(ui =>
	{
		ui.Answer(Ui.Press("OK", o =>
		{
			var styles = Ui.All(o).OfType<ListBox>().First(l => l.Items.Contains("Bold"));
			// The font dialog's style list is the list box whose items include Bold.
			styles.SelectedIndex = styles.Items.IndexOf("Bold");
		}));
		ui.Menu("Formato", "Carattere...");
		Assert.True(ui.F.textBox1.Font.Bold);
	});

	[Fact]
	public void ACapoAutomatico_TogglesWordWrap() => Ui.Run(ui =>
	{
		ui.Menu("Formato", "A capo automatico");
		Assert.True(ui.F.textBox1.WordWrap);
		ui.Menu("Formato", "A capo automatico");
		Assert.False(ui.F.textBox1.WordWrap);
	});

	[Fact]
	public void ColoreTesto_AppliesTheChosenColourAndCancelKeepsIt() => Ui.Run(ui =>
	{
		// The second time, Red is picked but Cancel is pressed, so Blue must remain.
		ui.Answer(Ui.Press("OK", Ui.Pick(Color.Blue)), Ui.Press("Cancel", Ui.Pick(Color.Red)));
		ui.Menu("Formato", "Colore testo...");
		Assert.Equal(Color.Blue.ToArgb(), ui.F.textBox1.ForeColor.ToArgb());
		ui.Menu("Formato", "Colore testo...");
		Assert.Equal(Color.Blue.ToArgb(), ui.F.textBox1.ForeColor.ToArgb());
	});

	[Fact]
	public void ColoreSfondo_AppliesTheChosenColour() => Ui.Run(ui =>
	{
		ui.Answer(Ui.Press("OK", Ui.Pick(Color.Blue)));
		ui.Menu("Formato", "Colore sfondo...");
		Assert.Equal(Color.Blue.ToArgb(), ui.F.textBox1.BackColor.ToArgb());
	});
}

public class ViewAndHelpMenus
{
	[Fact]
	public void SchermoIntero_FillsTheWorkingAreaOnTopAndBack() => Ui.Run(ui =>
	{
		var area = Screen.PrimaryScreen.WorkingArea;
		ui.Menu("Visualizza", "Schermo intero");
		Assert.True(ui.F.TopMost);
		Assert.Equal(new Point(0, 0), ui.F.Location);
		// Full screen expects the working-area width and a height 35 pixels taller; restoring
		// expects (100, 100) and a 499 by 279 client area.
		Assert.Equal(new Size(area.Width, area.Height + 35), ui.F.Size);
		ui.Menu("Visualizza", "Schermo intero");
		Assert.False(ui.F.TopMost);
		Assert.Equal(new Point(100, 100), ui.F.Location);
		Assert.Equal(new Size(499, 279), ui.F.ClientSize);
	});

	[Fact]
	public void BarraDiStato_HidesTheBarAndGivesItsRoomToTheText() => Ui.Run(ui =>
	{
		int height = ui.F.textBox1.Height;
		ui.Menu("Visualizza", "Barra di stato");
		Assert.False(ui.Strip.Visible);
		// Hiding the bar makes the text box exactly 22 pixels taller.
		Assert.Equal(height + 22, ui.F.textBox1.Height);
		ui.Menu("Visualizza", "Barra di stato");
		Assert.True(ui.Strip.Visible);
		Assert.Equal(height, ui.F.textBox1.Height);
	});

	// Line breaks are not characters; an empty box is one line.
	[Fact]
	public void BarraDiStato_CountsLinesAndCharacters() => Ui.Run(ui =>
	{
		ui.Text = "ab\r\ncd";
		// "ab\r\ncd" gives 2 lines and 4 characters, since CR LF is not counted.
		Assert.Equal("Linee: 2, caratteri: 4", ui.Status);
		ui.Text = "";
		Assert.Equal("Linee: 1, caratteri: 0", ui.Status);
	});

	[Fact]
	public void BarreDiScorrimento_TogglesBothScrollBars() => Ui.Run(ui =>
	{
		ui.Menu("Visualizza", "Barre di scorrimento");
		Assert.Equal(ScrollBars.Both, ui.F.textBox1.ScrollBars);
		ui.Menu("Visualizza", "Barre di scorrimento");
		Assert.Equal(ScrollBars.None, ui.F.textBox1.ScrollBars);
	});

	[Fact]
	public void Guida_OpensTheHelpWindow() => Ui.Run(ui =>
	{
		// The "?" menu has room on the strip.
		Assert.Equal(ToolStripItemPlacement.Main, ui.F.menuStrip1.Items.Cast<ToolStripItem>().Last().Placement);
		ui.Menu("?", "Guida");
		// Passes only if a visible Form2 titled Guida is open.
		Assert.Contains(Application.OpenForms.Cast<Form>(), o => o is Form2 && o.Visible && o.Text == "Guida");
	});

	[Fact]
	public void Informazioni_OpensTheInformationWindow() => Ui.Run(ui =>
	{
		ui.Menu("?", "Informazioni");
		Assert.Contains(Application.OpenForms.Cast<Form>(), o => o is Form3 && o.Visible && o.Text == "Informazioni");
	});
}
