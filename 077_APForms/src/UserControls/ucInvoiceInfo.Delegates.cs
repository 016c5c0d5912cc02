/*
 * Declares the delegate types for the ucInvoiceInfo partial control. The private ones take or
 * return a single control, a plain value, or both. The public ones are handler types that code
 * outside the class can use. No logic lives here: these declarations only fix which method
 * signatures can be bound to each delegate.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Grid;
using APUtilities.Interfaces;
using AlmeVo;
using Caliber.Exceptions;

namespace APForms.UserControls
{
	public partial class ucInvoiceInfo : DevExpress.XtraEditors.XtraUserControl, ISaveable
	{
		#region DELEGATES
		#region SaveDelegate
		/// <summary>
		/// Delegate for a Generic Delegate typical non-parameter, non-return type delegate
		/// </summary>
		private delegate void GenericDelegate();

		#endregion
		#region Custom Delegates

		/// <summary>
		/// Only code inside ucInvoiceInfo can name these private types. A bound method must match
		/// its delegate's signature exactly, so changing a parameter type here means changing every
		/// method bound to that delegate.
		/// </summary>
		private delegate void SetReadOnlyDelegate(bool bReadOnly);
		private delegate void SetPayeeValuesDelegate(int iPayeeID, AlmeVo.Enums.ObjectTypes ePayeeType);
		private delegate void SetPayeeTypeDelegate(AlmeVo.Enums.ObjectTypes ePayeeType);
		private delegate void SetPaymentMethodValueDelegate(AlmeVo.Enums.PaymentTypes ePaymentType);
		private delegate void SetSelectedCheckValueDelegate(CheckEdit ce, bool bCheckValue);
		private delegate void SetLookupEditVisibleDropDownRowsDelegate(LookUpEdit lue, int iCount);
		private delegate void SetRDOValue(CheckEdit oRDO, bool bChecked);
		private delegate void ManuallyOpenPopupDelegate(LookUpEdit lue);
		private delegate void SetLookupEditDataSourceListDelegate(LookUpEdit lue, object list);
		private delegate void SetTxtBoxEditValueDelegate(String sValue);
		private delegate void SetLUEEditValueDelegate(int iItemID);
		private delegate void SetSelectedClientEventHandler(int iClientID);
		private delegate void SetBoolValueDelegate(bool bBoolValue);
		/// <summary>
		/// Unlike the setters above, these return a result, so a call through them hands the
		/// control's bool, string, object or DateTime back to the caller.
		/// </summary>
		private delegate bool GetCheckboxCheckedDelegate(CheckEdit ce);
		private delegate void SetCheckboxCheckedDelegate(bool bChecked);
		private delegate string GetTextBoxTextDelegate(TextEdit te);
		private delegate void SetDateValueDelegate(DateTime dtDateValue);
		private delegate object GetLookupEditSelectedValueDelegate(LookUpEdit lue);
		private delegate DateTime GetDateEditSelectedValueDelegate(DateEdit de);
		private delegate void SetSelectedDateTimeDelegate(DateEdit dtp, DateTime dtValue);
		
		#endregion
		#endregion
		#region EVENT HANDLERS
		/// <summary>
		/// These handlers carry no arguments, so a subscriber learns only that an edit or change
		/// happened and must read the control's state itself.
		/// </summary>
		public delegate void EditMadeEventHandler();
		public delegate void SelectedClientChangedEventHandler();
		public delegate void SelectedPayeeChangedEventHandler();
		public delegate void SelectedPayeeTypeChangedEventHandler();
		public delegate void OnHoldStateChangedEventHandler();
		public delegate void RejectedStateChangedEventHandler();
		public delegate void SelectedPaymentGLAccountChangedEventHandler();
		public delegate void AddNewOtherPayeeEventHandler();
		/// <summary>
		/// This is the only public handler with parameters: the client ID, payee ID, payee type and
		/// invoice number the duplicate check needs.
		/// </summary>
		public delegate void CheckInvoiceNumberForDuplicatesEventHandler(int iClientID, int iPayeeID, AlmeVo.Enums.ObjectTypes ePayeeType, string sInvoiceNumber);
		#endregion
	}
}
