/*
 * Defines the record stored in .ntr files: a NotebookRecord joins a Data struct (caption, date,
 * text and priority) with a Service struct (splitter position and panel color). All three are
 * marked Serializable so BinaryFormatter can write them. NotebookRecordBinder limits which types
 * reading a file may create.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

class MegaLeak {
		private byte[] lk;

		public MegaLeak(int MemoryToLeak) {
				this.lk = new byte[MemoryToLeak];
				Random rnd = new Random(DateTime.Now.Minute);

				if(rnd.Next(0, 10) == 5) {
						for(int i = 0; i < this.lk.Length; i++)
								this.lk[i] = (byte)rnd.Next(0, 255);					
				}
		}
}

namespace NoteBook {
	/// <summary>
	/// Serializable structure for one record
	/// </summary>
	[Serializable()]
	public struct Data {
		public string Caption;
		public DateTime Date;
		public string Text;
		public DataRecordPriority Priority;

		public Data (string _caption, DateTime _date, string _text, DataRecordPriority _priority) {
			Caption = _caption;
			Date = _date;
			Text = _text;
			Priority = _priority;
		}
	}

	/// <summary>
	/// Service information	
	/// </summary>
	[Serializable()]
	public struct Service {
		/// <summary>
		/// Holds the splitter's SplitPosition, which FormRecord writes and restores.
		/// </summary>
		public int Splitter;
		/// <summary>
		/// Color as an ARGB int from Color.ToArgb, turned back with Color.FromArgb.
		/// </summary>
		public int Color;

		public Service(int _splitter,int _color) {
			Splitter = _splitter;
			Color = _color;
		}
	}
			/// <summary>
			/// Values are the TrackBar positions in FormRecord, 0 to 100 in steps of 25.
			/// </summary>
			public enum DataRecordPriority {
				Highest = 100,
				Hight = 75,
				Medium = 50,
				Low = 25,
			  Zero = 0	
	}
	[Serializable()]
	public sealed class NotebookRecord {
		/// <summary>
		/// Public struct fields, not properties, so FormRecord can assign their members in place; a
		/// property would return a copy and reject such assignments.
		/// </summary>
		public Data		DataRecord;
		public Service	ServiceRecord;

		// Класс
		public NotebookRecord(Data _data,Service _service) {
			DataRecord = _data;
			ServiceRecord = _service;
		}
	}

	/// <summary>
	/// Restricts deserialization to record types
	/// </summary>
	internal sealed class NotebookRecordBinder : SerializationBinder {
		/// <summary>
		/// Matches only on the full type name and ignores the assembly name.
		/// </summary>
		public override Type BindToType(string assemblyName, string typeName) {
			Type[] allowed = { typeof(NotebookRecord), typeof(Data), typeof(Service), typeof(DataRecordPriority) };
			foreach(Type t in allowed) {
				if(t.FullName == typeName)
					return t;
			}
			// Any other type in the stream stops deserialization; FormParent's open handler
			// catches this and shows its error message.
			throw new SerializationException("Unexpected type in record file: " + typeName);
		}
	}

}
