/*
 * Shows four workflow option flags as checkboxes and reports user edits to the host. LoadForm
 * copies values from an APWFAdditionalOptionsAbs into the checkboxes while a loading flag is set.
 * All four checkboxes share one CheckedChanged handler, which raises SomethingChanged only when
 * the flag is clear, so loading never looks like an edit. The bool properties read the checkboxes
 * directly, so they reflect edits the options object does not.
 */
using APStatic;
using Abstracts.AP;
using APBusiness;
using CaliberData;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Layout;
using DevExpress.XtraEditors;
using ErrorReporting;
using static AlmeVo.Enums;
using System;
using System.Windows.Forms;
using APApplicationLayer;
using APForms.Forms;
using APUtilities;
using DevExpress.XtraLayout;
using DevExpress.XtraLayout.Utils;
using AlmeVo;

namespace APForms.UserControls
{
    public partial class ucAPWFAdditionalOptions : DevExpress.XtraEditors.XtraUserControl
    {
        public delegate void SomethingChangedEventHandler();
        public event SomethingChangedEventHandler SomethingChanged;

        /// <summary>
        /// True only while LoadForm sets the checkboxes; the finally block clears it even when
        /// loading fails.
        /// </summary>
        private bool _IsLoading = false;
        private int _userID = 0;
        private APWFAdditionalOptionsAbs _AdditionalOptions = null;

        #region properties
        /// <summary>
        /// Returns the object passed to LoadForm, or null before the first call; checkbox edits are
        /// not copied back into it here.
        /// </summary>
        public APWFAdditionalOptionsAbs AdditionalOptions
        {
            get
            {
                return _AdditionalOptions;
            }
        }

        public bool AutoCheckPostToGL
        {
            get
            {
                return cbAutoCheckPostToGL.Checked;
            }
        }
        public bool AutoCheckUponFinalApproval
        {
            get
            {
                return cbAutoCheckUponFinalApproval.Checked;
            }
        }
        public bool HomeownerRefundsAdvancedToReadyToPay
        {
            get
            {
                return cbHomeownerRefundsAdvancedToReadyToPay.Checked;
            }
        }
        public bool AllowBoardApprovalManual
        {
            get
            {
                return cbAllowBoardApprovalManual.Checked;
            }
        }
        #endregion

        public ucAPWFAdditionalOptions()
        {
            InitializeComponent();
        }

        /// <summary>
        /// If oOptions is null, the first read throws. The error is then logged and shown, and the
        /// checkboxes keep their earlier values.
        /// </summary>
        public void LoadForm(APWFAdditionalOptionsAbs oOptions, int iUserID)
        {
            _userID = iUserID;
            _IsLoading = true;
            try
            {
                _AdditionalOptions = oOptions;

                // Each option is read from the object's own property name, which differs from the
                // checkbox name for the two ready-to-pay options.
                cbAutoCheckPostToGL.Checked = _AdditionalOptions.AutoCheckPostToGL;
                cbAutoCheckUponFinalApproval.Checked = _AdditionalOptions.AutoRTPOnFinalApproval;
                cbHomeownerRefundsAdvancedToReadyToPay.Checked = _AdditionalOptions.AutoHomeownerRefundRTP;
                cbAllowBoardApprovalManual.Checked = _AdditionalOptions.AllowBoardApprovalManual;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions errorReport = new ErrorReporting.Functions();
                // The error is logged against the user id passed to LoadForm.
                errorReport.LogError(AlmeVo.Enums.ObjectTypes.Other, 0, ex.ToString(), ex.StackTrace, "LoadProcessStageFromStageID", _userID);
                DevExpress.XtraEditors.XtraMessageBox.Show("Error occurred while loading the form data.", "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
            finally
            {
                _IsLoading = false;
            }
        }

        /// <summary>
        /// Wired to all four checkboxes; subscribers learn only that something changed, not which
        /// option.
        /// </summary>
        private void cbShared_CheckedChanged(object sender, EventArgs e)
        {
            if (!_IsLoading && SomethingChanged != null)
                SomethingChanged();
        }
    }
}
