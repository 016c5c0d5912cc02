/*
 * Describes the view that AccountNotesPresenter reads the unit, account ids and an integer filter
 * from, and reports load errors to.
 */
using CaliberData;
using Common_Objects;

namespace Telmevia.AP.BLL
{
    public interface IAccountNotesView
    {
        Unit Unit { get; }

        UnitAccount UnitAccount { get; }

        int UnitAccountId { get; }

        int UnitId { get; }

        int GetFilters();

        void ShowExclamationMessage(string title, string message);

        void LoadUnitAndAccount(UnitAccount unitAccount, Unit unit);
    }
}
