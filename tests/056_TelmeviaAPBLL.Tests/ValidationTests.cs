using System;
using System.Linq;
using Caliber.Exceptions;
using Common_Objects;
using Telmevia.AP.BLL;
using Xunit;
using static AlmeVo.Enums;

public class ValidationTests
{
    // Only a payment type still to be decided stops a payment.
    [Theory]
    [InlineData(PaymentTypes.TBD, true)]
    [InlineData(PaymentTypes.Check, false)]
    [InlineData(PaymentTypes.ACH, false)]
    public void PaymentTypeTBD_IsRejected(PaymentTypes type, bool rejected)
    {
        var ex = Record.Exception(() => new APValidate(null).ValidateIsPaymentTBD(type));
        Assert.Equal(rejected, ex is APInvoicePaymentTypeException);
        if (!rejected) Assert.Null(ex);
    }

    // A new invoice (ID 0) has nothing saved to compare with: the check returns before reading the data.
    [Fact]
    public void NewInvoice_IsNotCheckedForLaterChanges()
    {
        new APValidate(null).ValidateAPInvoiceModifiedBy(0, null);
    }

    // Without a unit and its account the notes list is empty, and nothing is queried or shown.
    [Fact]
    public void Notes_WithoutAUnit_AreEmpty()
    {
        var view = new NotesView();
        Assert.Empty(new AccountNotesPresenter(view, null).GetNotes().ToList());
        Assert.Null(view.Shown);
    }

    private sealed class NotesView : IAccountNotesView
    {
        public string Shown;
        public Unit Unit => null;
        public UnitAccount UnitAccount => null;
        public int UnitAccountId => 1;
        public int UnitId => 1;
        public int GetFilters() => 0;
        public void ShowExclamationMessage(string title, string message) => Shown = title;
        public void LoadUnitAndAccount(UnitAccount unitAccount, Unit unit) { }
    }
}
