namespace NoteBook {
	public class Bad {
		public Bad() {
			bad.bad = this;
		}

		public Bad bad {
			get {
				return bad;
			}
			set {
				bad = value;
			}
		}
	}
}
