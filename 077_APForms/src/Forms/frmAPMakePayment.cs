/*
 * Shows the invoice held by the AP application layer as a payment form. The constructor binds the
 * invoice line items to the grid and picks the post button caption by payment type. While it runs,
 * _Loading is set so the memo handler ignores events. A toggle switches between check and stub
 * views, and the paging buttons are enabled only in stub view.
 */
using APApplicationLayer;
using AlmeVo;
using System;
using Abstracts;
using Abstracts.AP.Payments;
using ErrorReporting;
using Abstracts.AP;

namespace APForms.Forms
{
    public partial class frmAPMakePayment : DevExpress.XtraEditors.XtraForm
    {
        #region Properties
        /// <summary>
        /// True only while the constructor runs; txtMemo_Leave returns early while it is set.
        /// </summary>
        private bool _Loading;
        private readonly APApplicationLayer.APInvoiceEntry _AppLayer;
        private PaymentABS _Payment;
        private bool _ShowingStub;
        private System.Collections.ArrayList _CheckPages = new System.Collections.ArrayList();  //Holds all the check pages associated with the payment
        private string _CurrMemoText = "";
        #endregion
        public frmAPMakePayment(APInvoiceEntry oAppLayer)
        {
            _Loading = true;
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;

            _AppLayer = oAppLayer;
            SetButtonText();

            LoadDataGrid();
            LoadImages();

            _Loading = false;
        }

        private void SetButtonText()
        {
            // Credit memo applied and system credit payments get a "Print" caption; every other
            // payment type gets "Post".
            if (_AppLayer.Invoice.InvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied || _AppLayer.Invoice.InvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.SystemCredit)
                btnPostPrint.Text = "Print";
            else
                btnPostPrint.Text = "Post";
        }

        private void LoadDataGrid()
        {
            gcMain.DataSource = _AppLayer.Invoice.LineItems;
        }

        private void LoadImages()
        {
         
        }
    
        private void PostPayment()
        {         
        }

        private void changeImage()
        {
            // Each call flips the view. Starting from false, the first click shows the stub and
            // captions the button "Show Check".
            _ShowingStub = !_ShowingStub;

            if (_ShowingStub)
            {
                btnChangeImage.Text = "Show Check";
                // With zero or one page there is nothing to page through, so both arrows stay
                // disabled.
                btnRight.Enabled = _CheckPages.Count > 1;
                btnLeft.Enabled = _CheckPages.Count > 1;
            }
            else
            {
                btnChangeImage.Text = "Show Stub";
                btnRight.Enabled = false;
                btnLeft.Enabled = false;
            }
        }

        #region Events
        private void btnClose_Click(object sender, EventArgs e)
        {
            // Setting DialogResult closes a modally shown form and reports Cancel to the caller.
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
        }

        private void txtMemo_EditValueChanged(object sender, EventArgs e)
        {          
        }

        private void txtMemo_Leave(object sender, EventArgs e)
        {
            if (_Loading)
                return;

            // Only changed memo text is recorded, so leaving the box without edits keeps the
            // stored value.
            if (txtMemo.Text != _CurrMemoText)
            {
                _CurrMemoText = txtMemo.Text;
            }
        }

        #region Stub Changing
        #region Buttons
        private void btnChangeImage_Click(object sender, EventArgs e)
        {
            changeImage();
        }
        #endregion
        #endregion
        #endregion
    }
}
