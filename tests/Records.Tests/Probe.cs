using Xunit;
public class Probe { [Fact] public void Opens() { var f = new NoteBook.FormParent(); Assert.Equal("NoteBook", f.Text); } }
