/*
 * Declares private delegate types within the partial invoice entry form class, one signature per
 * kind of call: a single int, no arguments, a taskbar state value, or a pair of ints.
 */
using Abstracts.AP;
using APEmptyClasses;
using APForms.UserControls;
using APStatic;
using APStatic.Enums;
using CommonClasses;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraLayout;
using static AlmeVo.Enums;
using System.Windows.Forms;
using Caliber.Exceptions;
using System.Media;
using EmailFormsLibrary.Forms;
using Caliber.Desktop.Controls;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Takes one int, passed as the maximum value.
        /// </summary>
        private delegate void UpdateProgressBarDelegate(int iMaxValue);
        private delegate void OverlayFormDelegate();
        private delegate void SetTaskbarProgressStateDelegate(TaskbarProgress.TaskbarStates eState);
        /// <summary>
        /// The current value comes first, then the maximum.
        /// </summary>
        private delegate void SetTaskbarProgressManualValueDelegate(int iCurValueManual, int iMaxValueManual);
        /// <summary>
        /// Takes no arguments and returns nothing, the same signature as OverlayFormDelegate.
        /// </summary>
        private delegate void GenericDelegate();
    }
}
