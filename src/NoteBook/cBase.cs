/*
 * Holds the program's shared state: the in-memory list of notes and a settings DataSet of four
 * one-row tables whose cells back every typed settings property. The static constructor runs on
 * first use of cBase. It builds the tables with defaults, overlays values that LoadSettings reads
 * from a per-user XML file, and writes the settings back if that fails. It then adds the Windows
 * Run entry when AutoRun is on and none exists, and finally loads the notes file. Setting a
 * property only changes the in-memory row, and nothing reaches disk until SaveSettings is called,
 * whereas AddNote and RemoveNote rewrite the notes file at once.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Data;

namespace Notebook
{
	static class cBase
	{
		#region Keyboard Settings
		/// <summary>
		/// Each property reads and writes one cell of the single KeySettings row. Keys and
		/// modifiers are stored as their unsigned numeric values, so the default Keys.N is kept as
		/// 78, and the getter parses that text back and casts it.
		/// </summary>
		public struct KeyboardSettings
		{
			public static Keys HK_ShowHideNoteList
			{
				get { return (Keys)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideNoteList"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideNoteList"] = (uint)value; }
			}
			public static Keys HK_ShowHideCalculator
			{
				get { return (Keys)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideCalculator"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideCalculator"] = (uint)value; }
			}
			public static Keys HK_NewNote
			{
				get { return (Keys)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HK_NewNote"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HK_NewNote"] = (uint)value; }
			}
			public static Keys HK_LastNote
			{
				get { return (Keys)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HK_LastNote"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HK_LastNote"] = (uint)value; }
			}
			public static KeyModifiers HM_ShowHideNoteList
			{
				get { return (KeyModifiers)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideNoteList"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideNoteList"] = (uint)value; }
			}
			public static KeyModifiers HM_ShowHideCalculator
			{
				get { return (KeyModifiers)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideCalculator"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideCalculator"] = (uint)value; }
			}
			public static KeyModifiers HM_NewNote
			{
				get { return (KeyModifiers)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HM_NewNote"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HM_NewNote"] = (uint)value; }
			}
			public static KeyModifiers HM_LastNote
			{
				get { return (KeyModifiers)Convert.ToUInt32(SettingData.Tables["KeySettings"].Rows[0]["HM_LastNote"].ToString()); }
				set { SettingData.Tables["KeySettings"].Rows[0]["HM_LastNote"] = (uint)value; }
			}
		}
		#endregion
		/// <summary>
		/// Kept only in this field, outside SettingData, so it starts at 300 on each run and is not
		/// written by SaveSettings.
		/// </summary>
		private static int _MaxClipboardTextLenght = 300;
		public static cHotKey HotKeys;
		#region Data Structure

		/// <summary>
		/// Save serializes this whole list, and Load can put a new list object in this field, so a
		/// reference taken before a Load may no longer be the list in use.
		/// </summary>
		public static List<cNote> aNotes = new List<cNote>();

		public static bool CurrentlyReminding = false;

		/// <summary>
		/// Live settings read by every property. Its columns are added without a type, so each cell
		/// holds text and every getter parses it with Convert, for example a bool stored as "True".
		/// </summary>
		private static DataSet SettingData = new DataSet("Settings");
		/// <summary>
		/// Receives the parsed XML in LoadSettings before its values are copied cell by cell into
		/// SettingData.
		/// </summary>
		private static DataSet LoadedSettingData = new DataSet("Settings");
		#endregion
		#region Common Settings
		public static int MaxClipboardTextLenght
		{
			get { return _MaxClipboardTextLenght; }
			set { _MaxClipboardTextLenght = value; }
		}
		#endregion

		/// <summary>
		/// Removes the note and rewrites the whole notes file at NoteBasePath; a note that is not
		/// in the list still causes the file to be rewritten.
		/// </summary>
		public static void RemoveNote( cNote n )
		{
			aNotes.Remove(n);
			Save();
		}

		/// <summary>
		/// Appends the note and saves at once, so each addition re-serializes every note.
		/// </summary>
		public static void AddNote(cNote n)
		{
			aNotes.Add(n);
			Save();
		}

		#region Notes Settings
		/// <summary>
		/// Width and height sit in separate cells and are parsed as integers; the default is 200 by
		/// 150.
		/// </summary>
		public static Size ReminderSize
		{
			get { return new Size(Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["ReminderWidth"].ToString()), Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["ReminderHeight"].ToString())); }
			set
			{
				SettingData.Tables["NotesSettings"].Rows[0]["ReminderWidth"] = value.Width;
				SettingData.Tables["NotesSettings"].Rows[0]["ReminderHeight"] = value.Height;
			}
		}
		/// <summary>
		/// Stored as a count of seconds and rebuilt from days, hours, minutes and seconds. For
		/// example, 90061 gives 1 day, 3661 / 3600 = 1 hour, 61 / 60 = 1 minute and 90061 % 60 = 1
		/// second. The default 86400 is one day.
		/// </summary>
		public static TimeSpan DeleteOldNotesInterval
		{
			get 
			{
				int seconds = Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotesInterval"].ToString());
				return new TimeSpan(seconds / 86400, (seconds % 86400) / 3600, (seconds % 86400) % 3600 / 60, seconds % 60); 
			}
			set
			{
				SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotesInterval"] = value.TotalSeconds;
			}
		}
		public static bool DeleteOldNotes
		{
			get { return Convert.ToBoolean(SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotes"].ToString()); }
			set
			{
				SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotes"] = value;
			}
		}
		public static string ProgramVersion
		{
			get { return SettingData.Tables["CommonSettings"].Rows[0]["ProgramVersion"].ToString(); }
			set { SettingData.Tables["CommonSettings"].Rows[0]["ProgramVersion"] = value; }
		}
		#endregion
		#region Sound Settings
		public static string NoteViewSound
		{
			get { return SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSound"].ToString(); }
			set { SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSound"] = value; }
		}
		public static bool NoteViewSoundOn
		{
			get { return Convert.ToBoolean(SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSoundOn"].ToString()); }
			set { SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSoundOn"] = value; }
		}
		#endregion
		#region Calculator Settings
		public static bool ResultAutoCopy
		{
			get { return Convert.ToBoolean(SettingData.Tables["CommonSettings"].Rows[0]["ResultAutoCopy"].ToString()); }
			set { SettingData.Tables["CommonSettings"].Rows[0]["ResultAutoCopy"] = value; }
		}
		#endregion
		public static bool PinByDefault
		{
			get { return Convert.ToBoolean(SettingData.Tables["NotesSettings"].Rows[0]["PinByDefault"].ToString()); }
			set { SettingData.Tables["NotesSettings"].Rows[0]["PinByDefault"] = value; }
		}
		public static int ReminderShowTime
		{
			get { return Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["ReminderShowTime"].ToString()); }
			set { SettingData.Tables["NotesSettings"].Rows[0]["ReminderShowTime"] = value; }
		}
		public static int ReminderFadeSteps
		{
			get { return Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["ReminderFadeSteps"].ToString()); }
			set { SettingData.Tables["NotesSettings"].Rows[0]["ReminderFadeSteps"] = value; }
		}
		/// <summary>
		/// Kept as the 32-bit ARGB integer from ToArgb and rebuilt with FromArgb; the default is
		/// Khaki.
		/// </summary>
		public static Color DefaultColor
		{
			get { return Color.FromArgb(Convert.ToInt32(SettingData.Tables["NotesSettings"].Rows[0]["DefaultColor"].ToString())); }
			set { SettingData.Tables["NotesSettings"].Rows[0]["DefaultColor"] = value.ToArgb(); }
		}
		#region Common Settings
		public static bool HideOnClose
		{
			get { return Convert.ToBoolean(SettingData.Tables["CommonSettings"].Rows[0]["HideOnClose"].ToString()); }
			set { SettingData.Tables["CommonSettings"].Rows[0]["HideOnClose"] = value; }
		}
		/// <summary>
		/// Besides storing the flag, the setter edits the current user's Run key at once, without
		/// waiting for SaveSettings.
		/// </summary>
		public static bool AutoRun
		{
			get { return Convert.ToBoolean(SettingData.Tables["CommonSettings"].Rows[0]["AutoRun"].ToString()); }
			set
			{
				SettingData.Tables["CommonSettings"].Rows[0]["AutoRun"] = value;
				object r = Registry.GetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Run", "NoteBook Organizer", "");
				// GetValue returns the supplied default "" when there is no such entry, and only
				// then is the executable path written. An entry that already exists is left as it
				// is.
				if (r.ToString() == "")
				{
					if (value)
					{
						Registry.SetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Run", "NoteBook Organizer", System.Windows.Forms.Application.ExecutablePath);
					}
				}
				// Turning AutoRun off deletes the entry; the false argument keeps DeleteValue from
				// throwing when the entry is absent.
				if (!value)
				{
					using (RegistryKey run = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Windows\\CurrentVersion\\Run", true))
						run.DeleteValue("NoteBook Organizer", false);
				}
			}
		}
		public static string NoteBasePath
		{
			get { return SettingData.Tables["CommonSettings"].Rows[0]["NoteBasePath"].ToString(); }
			set { SettingData.Tables["CommonSettings"].Rows[0]["NoteBasePath"] = value; }
		}
		#endregion

		/// <summary>
		/// One settings file per Windows user name beside the executable, for example
		/// Settings_&lt;user&gt;.xml in Application.StartupPath.
		/// </summary>
		public static string SettingPath
		{
			get { return Application.StartupPath + "\\Settings_" + Environment.UserName + ".xml"; }
		}

		/// <summary>
		/// Writes all four tables to SettingPath. On failure it shows the error to the user and
		/// returns false instead of throwing.
		/// </summary>
		public static bool SaveSettings()
		{
			
			try
			{
				SettingData.WriteXml(SettingPath);
				return true;
			}
			catch (Exception e)
			{
				MessageBox.Show("Ошибка сохранения настроек:\r\n" + e.Message, "Не удалось сохранить настройки программы", MessageBoxButtons.OK, MessageBoxIcon.Error);
				return false;
			}
		}
		
		/// <summary>
		/// Copies only the tables and columns found in the file, so columns absent from the file
		/// keep their defaults. A table or column that SettingData lacks, or a loaded table with no
		/// rows, makes the copy throw. The method then returns false, with the cells copied so far
		/// already changed.
		/// </summary>
		public static bool LoadSettings()
		{
			try
			{
				LoadedSettingData.ReadXml(SettingPath);

				foreach (DataTable t in LoadedSettingData.Tables)
				{
					foreach (DataColumn col in t.Columns)
					{
						SettingData.Tables[t.TableName].Rows[0][col.ColumnName] = t.Rows[0][col.ColumnName];
					}
				}
			}
			catch
			{
				return false;
			}
			return true;
		}
		
		/// <summary>
		/// FileMode.Create truncates an existing file, so afterwards the file holds just the
		/// current list, serialized with BinaryFormatter as one object.
		/// </summary>
		public static void Save( string FilePath )
		{
			BinaryFormatter bf = new BinaryFormatter();			
			using (FileStream fs = new FileStream(FilePath, FileMode.Create, FileAccess.Write))
				bf.Serialize(fs, aNotes);
		}
		public static void Save()
		{
			Save(NoteBasePath);
		}

		private static bool Load()
		{
			return Load(NoteBasePath);
		}

		/// <summary>
		/// On success aNotes is replaced by the deserialized list. On any failure the stream is
		/// disposed, the current list is cleared and false is returned, so the program continues
		/// with an empty notebook.
		/// </summary>
		public static bool Load(string FilePath)
		{
			FileStream fs = null;
			try
			{
				BinaryFormatter bf = new BinaryFormatter();
				fs = new FileStream(FilePath, FileMode.Open, FileAccess.Read);
				aNotes = bf.Deserialize(fs) as List<cNote>;
				fs.Close(); fs.Dispose();
				return true;
			}
			catch
			{
				if (fs != null) { fs.Dispose(); fs = null; }
				aNotes.Clear();
				return false;
			}
		}

		/// <summary>
		/// Order matters: the tables, their single rows and their columns must exist before
		/// defaults are assigned. Defaults must be in place before LoadSettings overlays them and
		/// before Load uses NoteBasePath.
		/// </summary>
		static cBase()
		{
			HotKeys = new cHotKey();

			SettingData.Tables.Add("NotesSettings");
			SettingData.Tables.Add("CommonSettings");
			SettingData.Tables.Add("SoundSettings");
			SettingData.Tables.Add("KeySettings");

			// Each table keeps exactly one row, index 0, which every property reads; columns can
			// be added after the row exists.
			SettingData.Tables["NotesSettings"].Rows.Add();
			SettingData.Tables["CommonSettings"].Rows.Add();
			SettingData.Tables["SoundSettings"].Rows.Add();
			SettingData.Tables["KeySettings"].Rows.Add();

			SettingData.Tables["NotesSettings"].Columns.Add("ReminderWidth");
			SettingData.Tables["NotesSettings"].Columns.Add("ReminderHeight");
			SettingData.Tables["NotesSettings"].Columns.Add("DefaultColor");
			SettingData.Tables["NotesSettings"].Columns.Add("ReminderFadeSteps");
			SettingData.Tables["NotesSettings"].Columns.Add("ReminderShowTime");
			SettingData.Tables["NotesSettings"].Columns.Add("DeleteOldNotes");
			SettingData.Tables["NotesSettings"].Columns.Add("PinByDefault");
			SettingData.Tables["NotesSettings"].Columns.Add("DeleteOldNotesInterval");

			SettingData.Tables["SoundSettings"].Columns.Add("NoteViewSound");
			SettingData.Tables["SoundSettings"].Columns.Add("NoteViewSoundOn");

			SettingData.Tables["KeySettings"].Columns.Add("HK_ShowHideNoteList");
			SettingData.Tables["KeySettings"].Columns.Add("HK_ShowHideCalculator");
			SettingData.Tables["KeySettings"].Columns.Add("HK_NewNote");
			SettingData.Tables["KeySettings"].Columns.Add("HK_LastNote");

			SettingData.Tables["KeySettings"].Columns.Add("HM_ShowHideNoteList");
			SettingData.Tables["KeySettings"].Columns.Add("HM_ShowHideCalculator");
			SettingData.Tables["KeySettings"].Columns.Add("HM_NewNote");
			SettingData.Tables["KeySettings"].Columns.Add("HM_LastNote");

			SettingData.Tables["CommonSettings"].Columns.Add("NoteBasePath");
			SettingData.Tables["CommonSettings"].Columns.Add("HideOnClose");
			SettingData.Tables["CommonSettings"].Columns.Add("ProgramVersion");
			SettingData.Tables["CommonSettings"].Columns.Add("ResultAutoCopy");
			SettingData.Tables["CommonSettings"].Columns.Add("AutoRun");

			SettingData.Tables["NotesSettings"].Rows[0]["ReminderWidth"] = 200;
			SettingData.Tables["NotesSettings"].Rows[0]["ReminderHeight"] = 150;
			SettingData.Tables["NotesSettings"].Rows[0]["DefaultColor"] = Color.Khaki.ToArgb();
			SettingData.Tables["NotesSettings"].Rows[0]["ReminderFadeSteps"] = 15;
			SettingData.Tables["NotesSettings"].Rows[0]["ReminderShowTime"] = 15;
			SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotes"] = true;
			SettingData.Tables["NotesSettings"].Rows[0]["PinByDefault"] = true;
			// Saved as TotalSeconds, which is 86400 for one day.
			SettingData.Tables["NotesSettings"].Rows[0]["DeleteOldNotesInterval"] = new TimeSpan(1, 0, 0, 0).TotalSeconds;

			SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSound"] = Application.StartupPath + "\\NoteShow.wav";
			SettingData.Tables["SoundSettings"].Rows[0]["NoteViewSoundOn"] = true;

			SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideNoteList"] = (uint)Keys.Scroll;
			SettingData.Tables["KeySettings"].Rows[0]["HK_ShowHideCalculator"] = (uint)Keys.Pause;
			SettingData.Tables["KeySettings"].Rows[0]["HK_NewNote"] = (uint)Keys.N;
			SettingData.Tables["KeySettings"].Rows[0]["HK_LastNote"] = (uint)Keys.L;
			
			SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideNoteList"] = (uint)KeyModifiers.None;
			SettingData.Tables["KeySettings"].Rows[0]["HM_ShowHideCalculator"] = (uint)KeyModifiers.None;
			SettingData.Tables["KeySettings"].Rows[0]["HM_NewNote"] = (uint)(KeyModifiers.Alt | KeyModifiers.Control);
			SettingData.Tables["KeySettings"].Rows[0]["HM_LastNote"] = (uint)(KeyModifiers.Alt | KeyModifiers.Control);

			
			// One notes file per Windows user name, next to the executable.
			SettingData.Tables["CommonSettings"].Rows[0]["NoteBasePath"] = Application.StartupPath + "\\Notes_" + Environment.UserName + ".dat";
			SettingData.Tables["CommonSettings"].Rows[0]["HideOnClose"] = true;
			SettingData.Tables["CommonSettings"].Rows[0]["ProgramVersion"] = "3";
			SettingData.Tables["CommonSettings"].Rows[0]["ResultAutoCopy"] = true;
			SettingData.Tables["CommonSettings"].Rows[0]["AutoRun"] = true;
			// If the file is missing or does not match these tables, the user is told, and the
			// current values, defaults plus anything copied before the failure, are written out as
			// a fresh settings file.
			if (!cBase.LoadSettings())
			{
				MessageBox.Show("Файл с настройками не найден или повреждён.\r\nПриняты настройки по умолчанию.", "Отсутствует файл настроек", MessageBoxButtons.OK, MessageBoxIcon.Information);
				cBase.SaveSettings();
			}
			
			// Repeats the AutoRun setter's check with the loaded value: the entry is added only
			// when none exists and AutoRun is true, and a false AutoRun does not remove an
			// existing entry here.
			object r = Registry.GetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Run", "NoteBook Organizer", "");
			if (r.ToString() == "")
			{
				if (AutoRun)
				{
					Registry.SetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Run", "NoteBook Organizer", System.Windows.Forms.Application.ExecutablePath);
				}
			}
			// A notes file that cannot be read is copied aside, as the empty list saved next
			// would overwrite it.
			if (!Load() && File.Exists(NoteBasePath))
			{
				File.Copy(NoteBasePath, NoteBasePath + ".bak", true);
				MessageBox.Show("Файл заметок повреждён или недоступен, заметки не загружены.\r\nЕго копия сохранена как " + NoteBasePath + ".bak", "Ошибка открытия файла", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
	} // cBase
}//Notebook
