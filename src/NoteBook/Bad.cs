/*
 * Holds one Bad reference, which the constructor points at the object itself.
 */
namespace NoteBook {
	public class Bad {
		private Bad _bad;

		public Bad() {
			bad = this;
		}

		public Bad bad {
			get {
				return _bad;
			}
			set {
				_bad = value;
			}
		}
	}
}
