/*
 * Turns the combined notes of the view's current unit and unit account into pairs of a note object
 * and a row of display values. GetNotes reads the ids and an integer filter from the view, runs
 * the LoadCombinedNotes procedure through the data object, and builds one row per returned record,
 * reporting a failed load back to the view.
 */
using Telmevia.AP.BLL;
using Common_Objects;
using System.Collections.Generic;
using System.Data;

namespace Telmevia.AP.BLL
{
    public class AccountNotesPresenter
    {
        private readonly IAccountNotesView _accountNotesView;
        private readonly TelmeviaData.Data _dt;

        public AccountNotesPresenter(IAccountNotesView accountNotesView, TelmeviaData.Data dt)
        {
            _accountNotesView = accountNotesView;
            _dt = dt;
        }

        // Returns a list of unit notes in format required for L_view. 
        //   Returns: note object collection, List view formatted object collection.
        public IEnumerable<KeyValuePair<CommonClasses.Note, object[]>> GetNotes()
        {
            var notesDataSet = new DataSet();

            // GetNotes is an iterator, so none of this runs until the result is enumerated; with
            // no unit or account loaded the sequence is simply empty.
            if (_accountNotesView.Unit == null || _accountNotesView.UnitAccount == null)
                yield break;

            var filter = _accountNotesView.GetFilters();

            var query = $"EXEC LoadCombinedNotes {_accountNotesView.UnitAccountId}, {_accountNotesView.UnitId}, {filter}";

            var errorText = string.Empty;

            // On a failed fill the error text goes to the view and the sequence ends without any
            // rows.
            if (!_dt.SelectFill(query, "Notes", ref notesDataSet, ref errorText))
            {
                _accountNotesView.ShowExclamationMessage(errorText, "Loading Error");
                yield break;
            }

            if (notesDataSet.Tables["Notes"] == null)
                yield break;

            foreach (DataRow r in notesDataSet.Tables["Notes"].Rows)
            {
                var note = new CommonClasses.Note(new TelmeviaData.ConnectionParameters(_dt.ConnectionString, _dt.URL, _dt.ConnectionType, SharedObjects.Globals.gUsr), r);
                string noteType;
                // Any reference type not listed here is labelled UNKNOWN rather than failing.
                switch (note.RefType)
                {
                    case AlmeVo.Enums.ObjectTypes.Violation:
                        noteType = "Violation";
                        break;
                    case AlmeVo.Enums.ObjectTypes.Maintenance:
                        noteType = "Maintenance";
                        break;
                    case AlmeVo.Enums.ObjectTypes.UnitAccount:
                        noteType = "Unit Account";
                        break;
                    case AlmeVo.Enums.ObjectTypes.Delinquency:
                        noteType = "Delinquency";
                        break;
                    case AlmeVo.Enums.ObjectTypes.Architectural:
                        noteType = "Architectural";
                        break;
                    default:
                        noteType = "UNKNOWN";
                        break;
                }
                // Month/day/year with a 12-hour clock and an AM/PM marker.
                var noteDate = note.NoteDate.ToString("MM/dd/yyyy hh:mm tt");

                // The array order of type, date, text, author and category is the column order the
                // caller receives, so changing it shifts every column.
                yield return new KeyValuePair<CommonClasses.Note, object[]>(note, new object[]
                {
                    noteType,
                    noteDate,
                    note.NoteText,
                    note.Author,
                    note.Category
                });
            }
        }
    }
}
