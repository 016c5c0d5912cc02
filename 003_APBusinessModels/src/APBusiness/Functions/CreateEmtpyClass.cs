/*
 * Builds blank AP model objects behind their abstract types: invoice details for a given invoice
 * ID with the payee type set to client, empty invoice dates, an empty invoice status and an empty
 * cost-center display object. The first two methods return null if construction throws, while the
 * last two let any exception through to the caller.
 */
using System;
using Abstracts.AP;
using Abstracts.General;
using APBusiness.Models;
using Caliber.Models.General;
using static AlmeVo.Enums;

namespace APBusiness.Functions
{
    public class CreateEmtpyClass
    {

        #region Public Methods

        public APInvoiceDetailsAbs GetEmptyInvoiceDetailsWithInvoiceID(int iInvoiceID)
        {
            try
            {
                return new APInvoiceDetails(iInvoiceID) { PayeeType = ObjectTypes.Client };
            }
            catch (Exception)
            {
                return null;
            }
        }

        public APInvoiceDatesAbs GetEmptyInvoiceDates()
        {
            try
            {
                return new APInvoiceDates();
            }
            catch (Exception)
            {
                return null;
            }
        }

        public APInvoiceStatusAbs GetEmptyInvoiceStatus()
        {
            return new APInvoiceStatus();
        }

        public CostCenterDisplayObjABS GetEmptyAPCostCenterDisplayObj()
        {

            return new CostCenterDisplayObj();
        }

        #endregion
    }
}
