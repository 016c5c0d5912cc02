using AlmeVo;
using CaliberData;
using CommonClasses;
using Xunit;

namespace Caliber.Desktop.Controls.Tests
{
    public class NotesControlTests
    {
        // Save links every note, unchanged ones too, to the record's id; an unchanged note needs no write.
        [Fact]
        public void SaveGivesUnchangedNotesTheRecordId()
        {
            var usr = new SharedObjects.Usr(1, Enums.UserTypes.Employee);
            var note = new Note(new ConnectionParameters("", "", Enums.ConnectionTypes.DirectOnly, usr)) { State = Enums.ObjectStates.Clean };
            using (var control = new DX.Notes())
            {
                control.NoteItems.Add(note);
                control.Save(42, 7);
            }
            Assert.Equal(42, note.RefID);
            Assert.Equal(Enums.ObjectStates.Clean, note.State);
        }
    }
}
