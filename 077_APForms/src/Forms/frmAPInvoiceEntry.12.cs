using Abstracts.AfterFunctions;
using Abstracts.AP;
using Abstracts.DataFunctions;
using Abstracts.Enums;
using Abstracts.Factories;
using Abstracts.Integrations.Adobe;
using Abstracts.PayableFunctions;
using APApplicationLayer.Factories;
using APBusiness.DataFunctions;
using APBusiness.ExceptionsValid;
using APBusiness.Factories;
using APBusiness.Services;
using APEmptyClasses;
using APForms.Data;
using APForms.UserControls;
using APStatic;
using APStatic.Constants;
using APStatic.Enums;
using APStatic.Factories;
using APStatic.Functions;
using APUtilities.Functions.APFunctions;
using ApplicationLayer.DataFunctions;
using CaliberData.Enums;
using CaliberData.Factories;
using CommonClasses;
using ControlsLib.Controls.Forms;
using ControlsLib.Controls.Utils;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraLayout;
using AlmeVo.DataFunctions;
using AlmeVo.Enums;
using AlmeVo.Factories;
using AlmeVo.MyExceptions;
using AlmeVo.StaticFunctions;
using System.Windows.Forms;
using APForms.CustomControls;
using APForms.Forms.AP;
using Caliber.Exceptions;
using AlmeVo.Classes;
using AlmeVo.Enums.PathEnums;
using System.Media;
using ControlsLib.Controls.Enums;
using ControlsLib.Controls.Factories;
using ControlsLib.Controls.Interfaces;
using EmailFormsLibrary.Forms;
using Abstracts.AP.AlphaLink;
using APBusiness.Classes;
using APBusiness.Extenstions;
using CaliberData.DataFunctions.AP;
using APBusiness.DataFunctions.AP;
using CaliberData.Factories.AP;
using Abstracts.AP.AP7;
using Abstracts.DataFunctions.AP;
using EmailLibrary.EmailLinks;
using static CaliberData.Functions.SecurityFunctions.SecurityEnums;
using static CaliberData.Enums.SecurityEnums;
using CaliberData.Functions.SecurityFunctions;
using Abstracts.Constants;
using CaliberData.EmailFunctions;
using APForms.CustomControls.AP;
using CommonClasses.StaticFunctions;
using CommonClasses.Static_Functions;
using Caliber.Desktop.Controls;
using APForms.Forms.AP.AP7;
using Abstracts.Interface.Audit;
using APStatic.AP7;
using ControlsLib.Framework;
using LoggingService.BusinessLogic;
using APForms.Security;
using static CaliberData.Enums.FileManagementEnums;
using static EmailLibrary.EmailLinks.EmailLinksEnums;
using Abstracts.Logging;
using APBusiness.Features.Logging;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Delegate signatures for marshalling progress updates onto the UI thread via
        /// Control.Invoke or BeginInvoke, since long-running work reports from other threads and
        /// WinForms controls may only be touched by the thread that created them.
        /// </summary>
        private delegate void UpdateProgressBarDelegate(int iMaxValue);
        /// <summary>
        /// Used to show or hide the overlay from a worker thread; takes no arguments, so any state
        /// it needs must be held in fields before the call.
        /// </summary>
        private delegate void OverlayFormDelegate();
        /// <summary>
        /// Taskbar state changes go through the form's window handle, so they must be invoked on
        /// the UI thread like the in-window progress bar.
        /// </summary>
        private delegate void SetTaskbarProgressStateDelegate(TaskbarProgress.TaskbarStates eState);
        /// <summary>
        /// Current and maximum are passed together so both arrive in one UI-thread call and the
        /// displayed fraction stays consistent, e.g. 3 of 10 shows 30%.
        /// </summary>
        private delegate void SetTaskbarProgressManualValueDelegate(int iCurValueManual, int iMaxValueManual);
        private delegate void GenericDelegate();
    }
}
