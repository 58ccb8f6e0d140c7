/*
 * Exercises the NoteBook MDI parent and its record child windows. It calls their private menu and
 * button handlers by reflection, with a fresh parent shown for each test and a unique temporary
 * .ntr path that every save and open dialog is steered to. Modal windows raised by the handlers
 * are answered from a Windows Forms timer started by Answer. The timer counts them in prompts so
 * tests can assert how many appeared. Dispose disposes that timer, deletes the temporary file and
 * disposes the children before the parent.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using NoteBook;
using Xunit;

public class RecordsTests : IDisposable {
	readonly FormParent parent = new FormParent();
	/// <summary>
	/// The GUID keeps repeated runs from sharing a file, and Dispose deletes it whether or not the
	/// test created one.
	/// </summary>
	readonly string file = Path.Combine(Path.GetTempPath(), "records-test-" + Guid.NewGuid().ToString("N") + ".ntr");

	public RecordsTests() {
		// Shown up front so the closing tests can check that Visible later turns false.
		parent.Show();
	}

	public void Dispose() {
		// The timer goes first so no tick acts on forms that are being torn down.
		if (answering != null)
			answering.Dispose();
		File.Delete(file);
		foreach (Form child in parent.MdiChildren)
			child.Dispose();
		parent.Dispose();
	}

	static void Invoke(object target, string method, params object[] args) {
		// GetMethod returns null for a misspelt name, which surfaces as a NullReferenceException
		// rather than a clear failure.
		target.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(target, args);
	}

	static T Find<T>(Form form, string name) where T : Control {
		// Searches nested containers as well; indexing [0] throws when no control has that name.
		return (T)form.Controls.Find(name, true)[0];
	}

	static MenuItem Item(Form form, string name) {
		// MenuItem objects are not controls, so Controls.Find cannot reach them and the private
		// field is read instead.
		return (MenuItem)form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
	}

	Timer answering;
	/// <summary>
	/// Counts every modal window the timer has answered during the test.
	/// </summary>
	int prompts;

	/// <summary>Answers each modal window (message box or dialog) in turn with the next result; the last one repeats.
	/// Mono's file dialog is a form whose editable combo box takes the name: OK types the test's file there and presses Save or Open,
	/// after its Personal button (the dialog may start in a missing ~/Desktop, where it refuses every name).</summary>
	void Answer(params DialogResult[] results) {
		// Remembers the last window answered, so one still open on the next tick is not answered
		// twice.
		Form answered = null;
		answering = new Timer { Interval = 100 };
		answering.Tick += delegate {
			foreach (Form open in Application.OpenForms) {
				if (open.Modal && open != answered) {
					answered = open;
					// Answer(Cancel, OK) gives Cancel to the first window (prompts 0) and OK to
					// the second and every later one, because the index is capped at
					// results.Length - 1.
					DialogResult result = results[Math.Min(prompts++, results.Length - 1)];
					foreach (Control box in open.Controls) {
						// Only the file dialog has an editable drop-down combo box, so OK there
						// means typing the path and pressing the accept button instead of setting
						// DialogResult.
						if (result == DialogResult.OK && box is ComboBox && ((ComboBox)box).DropDownStyle == ComboBoxStyle.DropDown) {
							// Searches one level of panels for the Personal button; OnClick is
							// protected, so it is reached by reflection.
							foreach (Control panel in open.Controls)
								foreach (Control personal in panel.Controls)
									if (personal.Text == "Personal")
										typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(personal, new object[] { EventArgs.Empty });
							box.Text = file;
							((Button)open.AcceptButton).PerformClick();
							return;
						}
					}
					// For message boxes and other dialogs, setting DialogResult ends the modal
					// loop with that result.
					open.DialogResult = result;
					return;
				}
			}
		};
		answering.Start();
	}

	FormRecord NewRecord() {
		// Takes the last entry of MdiChildren as the record just created.
		Invoke(parent, "menuNew_Click", parent, EventArgs.Empty);
		return (FormRecord)parent.MdiChildren[parent.MdiChildren.Length - 1];
	}

	FormRecord Open() {
		Invoke(parent, "menuOpen_Click", parent, EventArgs.Empty);
		return (FormRecord)parent.MdiChildren[parent.MdiChildren.Length - 1];
	}

	[Fact]
	public void NewRecordOpensAsChildWithSaveItemsOn() {
		FormRecord form = NewRecord();
		Assert.Equal("Noname Record", form.Text);
		Assert.Same(parent, form.MdiParent);
		Assert.Same(form, parent.ActiveMdiChild);
		Assert.True(Item(parent, "menuSave").Enabled);
		Assert.True(Item(parent, "menuSaveAs").Enabled);
		Find<DateTimePicker>(form, "dateRecord").Value = new DateTime(1999, 12, 31);
	}

	[Fact]
	public void MenuSaveSendsNewRecordThroughSaveAs() {
		FormRecord form = NewRecord();
		Answer(DialogResult.OK);
		Invoke(parent, "menuSave_Click", parent, EventArgs.Empty);
		// The one prompt is the save-as dialog, answered with the test file.
		Assert.Equal(1, prompts);
		Assert.Equal(file, form.Filename);
		Assert.True(File.Exists(file));
	}

	[Fact]
	public void SavedRecordOpensWithEveryField() {
		FormRecord form = NewRecord();
		Find<TextBox>(form, "txtCaption").Text = "Покупки";
		Find<DateTimePicker>(form, "dateRecord").Value = new DateTime(2024, 2, 29);
		Find<RichTextBox>(form, "richTextBox").Text = "хлеб, молоко";
		Find<TrackBar>(form, "trPriority").Value = 75;
		Find<Panel>(form, "pnlTop").BackColor = System.Drawing.Color.FromArgb(255, 10, 20, 30);
		// Setting Filename directly lets RecordSave write without a dialog; the caption then ends
		// with the file name.
		form.Filename = file;
		form.RecordSave();
		Assert.EndsWith(Path.GetFileName(file), form.Text);

		Answer(DialogResult.OK);
		FormRecord opened = Open();
		Assert.Equal("Покупки", Find<TextBox>(opened, "txtCaption").Text);
		Assert.Equal(new DateTime(2024, 2, 29), Find<DateTimePicker>(opened, "dateRecord").Value.Date);
		Assert.Equal("хлеб, молоко", Find<RichTextBox>(opened, "richTextBox").Text);
		Assert.Equal(75, Find<TrackBar>(opened, "trPriority").Value);
		// A track value of 75 puts the priority combo on index 1.
		Assert.Equal(1, Find<ComboBox>(opened, "cbPriority").SelectedIndex);
		Assert.Equal(System.Drawing.Color.FromArgb(255, 10, 20, 30).ToArgb(), Find<Panel>(opened, "pnlTop").BackColor.ToArgb());

		Find<TextBox>(opened, "txtCaption").Text = "Покупки на завтра";
		// Saving an opened record writes back to its own file without asking, so the only two
		// prompts are the two open dialogs.
		Invoke(opened, "btnSave_Click", opened, EventArgs.Empty);
		Assert.Equal("Покупки на завтра", Find<TextBox>(Open(), "txtCaption").Text);
		Assert.Equal(2, prompts);
	}

	[Fact]
	public void DamagedFileGivesTheOpenErrorAndOpensNothing() {
		File.WriteAllText(file, "not a record");
		Answer(DialogResult.OK);
		Invoke(parent, "menuOpen_Click", parent, EventArgs.Empty);
		// The first prompt is the open dialog and the second is the error message; the OK answer
		// repeats for it.
		Assert.Equal(2, prompts);
		// A hidden child is allowed, but no child may be visible.
		Assert.DoesNotContain(parent.MdiChildren, child => child.Visible);
	}

	[Fact]
	public void BadHoldsItself() {
		Bad bad = new Bad();
		Assert.Same(bad, bad.bad);
	}

	[Fact]
	public void ColourButtonPaintsTopPanel() {
		FormRecord form = NewRecord();
		Find<Panel>(form, "pnlTop").BackColor = System.Drawing.Color.Red;
		Answer(DialogResult.OK);
		Invoke(form, "btColorChange_Click", form, EventArgs.Empty);
		Assert.Equal(1, prompts);
		Assert.NotEqual(System.Drawing.Color.Red.ToArgb(), Find<Panel>(form, "pnlTop").BackColor.ToArgb());
	}

	[Fact]
	public void DeleteRemovesFileOnlyWhenConfirmed() {
		FormRecord form = NewRecord();
		form.Filename = file;
		form.RecordSave();
		// The first confirmation is refused and leaves the file; the second is accepted, which
		// deletes it and disposes the form.
		Answer(DialogResult.Cancel, DialogResult.OK);
		form.RecordDelete();
		Assert.True(File.Exists(file));
		form.RecordDelete();
		Assert.False(File.Exists(file));
		Assert.True(form.IsDisposed);
	}

	[Fact]
	public void PriorityComboAndTrackBarFollowEachOther() {
		FormRecord form = NewRecord();
		ComboBox combo = Find<ComboBox>(form, "cbPriority");
		TrackBar track = Find<TrackBar>(form, "trPriority");
		combo.SelectedIndex = 0;
		Invoke(form, "cbPriority_SelectionChangeCommitted", combo, EventArgs.Empty);
		Assert.Equal(100, track.Value);
		track.Value = 25;
		Assert.Equal(3, combo.SelectedIndex);
		track.Value = 40;
		Assert.Equal(3, combo.SelectedIndex);
	}

	[Fact]
	public void RecordFileRefusesOtherTypes() {
		using (MemoryStream stream = new MemoryStream()) {
			// ArrayList is not accepted by the binder, so deserializing through the binder must
			// raise SerializationException.
			new BinaryFormatter().Serialize(stream, new System.Collections.ArrayList { "x" });
			stream.Position = 0;
			BinaryFormatter formatter = new BinaryFormatter();
			// The binder type is looked up by name in the form's assembly and created by
			// reflection.
			formatter.Binder = (SerializationBinder)Activator.CreateInstance(typeof(FormRecord).Assembly.GetType("NoteBook.NotebookRecordBinder"));
			Assert.Throws<SerializationException>(() => formatter.Deserialize(stream));
		}
	}

	[Fact]
	public void ExitClosesOnlyWhenConfirmedAndAsksOnce() {
		// No keeps the window and Yes exits. The trailing No would answer a third prompt, so
		// prompts == 2 shows that the exit asked only once.
		Answer(DialogResult.No, DialogResult.Yes, DialogResult.No);
		Invoke(parent, "menuExit_Click", parent, EventArgs.Empty);
		Assert.True(parent.Visible);
		Invoke(parent, "menuExit_Click", parent, EventArgs.Empty);
		Application.DoEvents(); // takes the quit message that Application.Exit posts
		Assert.False(parent.Visible);
		Assert.Equal(2, prompts);
	}

	[Fact]
	public void ClosingWindowKeepsItOnNoAndEndsOnYesAskingOnce() {
		Answer(DialogResult.No, DialogResult.Yes, DialogResult.No);
		parent.Close();
		Assert.True(parent.Visible);
		parent.Close();
		Application.DoEvents(); // takes the quit message that Application.Exit posts
		Assert.False(parent.Visible);
		Assert.Equal(2, prompts);
	}
}
