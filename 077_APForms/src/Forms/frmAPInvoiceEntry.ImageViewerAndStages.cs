/*
 * Runs an external image viewer session for this invoice form, attaches files it sends back as
 * invoice documents, voids the invoice and overrides approval workflow stages. The viewer is
 * opened by raising an event with the form's guid; the form then listens for close and attach
 * events and ignores any carrying another guid. Each attached file becomes a document that is
 * loaded, then added to both the invoice's document list and the documents control. Stage
 * overrides edit a cloned stage, put it into a cloned process saved as a new, non-default copy,
 * and reload the workflow view.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraBars;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using System.Diagnostics;
using APApplicationLayer;
using APUtilities;
using Abstracts.AP;
using APStatic.Enums;
using Caliber.Exceptions;
using APForms.UserControls;
using System.Security.Principal;
using CommonClasses;
using APBusiness;
using CaliberData;
using System.IO;
using APFunctions;
using static AlmeVo.Enums;
using ControlsLib;
using DevExpress.Data;
using System.Resources;
using ErrorReporting;
using WorkFlowTypes = APStatic.Enums.APEnums.WorkFlowTypes;


namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        #region Event Handlers

        private void ShowImageViewer()
        {
            CheckImageViewerGuid();

            rbtnImageViewer.Enabled = false;

            // Handlers are attached before the open event is raised, so they are in place for any
            // event fired during that call; the button stays disabled until the matching close
            // event re-enables it.
            EventFactory.Factory.ClosingFrmTiffViewer += Factory_ClosingFrmTiffViewer;
            EventFactory.Factory.AttachToInvoice += Factory_AttachToInvoice;
            EventFactory.Factory.RaiseOpenFrmTiffViewer(_myImageViewerGuid);

        }


        /// <summary>
        /// Close events from other viewers carry a different guid and are ignored. On a match, both
        /// handlers are detached so that reopening the viewer does not stack duplicate
        /// subscriptions, and the guid is reset to empty.
        /// </summary>
        void Factory_ClosingFrmTiffViewer(Guid gGuid)
        {
            if (_myImageViewerGuid != gGuid)
                return;

            EventFactory.Factory.ClosingFrmTiffViewer -= Factory_ClosingFrmTiffViewer;
            EventFactory.Factory.AttachToInvoice -= Factory_AttachToInvoice;
            rbtnImageViewer.Enabled = true;
            _myImageViewerGuid = Guid.Empty;
        }

        /// <summary>
        /// Blank file names and events from viewers opened by other forms are dropped without any
        /// message.
        /// </summary>
        void Factory_AttachToInvoice(Guid gGuid, string filename)
        {
            if (string.IsNullOrWhiteSpace(filename))
                return;

            if (_myImageViewerGuid != gGuid)
                return;

            CommonClasses.Document document;
            string error;
            try
            {
                // Extension is the text after the last dot, e.g. "scan.page.tif" gives "tif". With
                // no dot, LastIndexOf returns -1, so the whole file name becomes the extension.
                document = new CommonClasses.Document
                {
                    CreatedBy = _invoiceEntry.APConn.UserID,
                    AddedBy = _invoiceEntry.APConn.Username,
                    DocTitle = "Invoice",
                    DocPath = filename,
                    Extension = filename.Substring(filename.LastIndexOf(".") + 1),
                    ItemID = _invoiceID,
                    ItemType = ObjectTypes.APInvoiceEntry,
                    State = ObjectStates.Pending,
                    UploadDate = DateTime.Now
                };
                // The unique name is built from the file name alone, without its folder.
                document.UniqueName = document.CreateUniqueName(System.IO.Path.GetFileName(document.DocPath));
                error = string.Empty;
                // Any load failure is written to error. The document is then not added to the
                // invoice or to the grid.
                document.LoadBin(filename, ref error);
                if (!string.IsNullOrEmpty(error))
                {
                    XtraMessageBox.Show(error, "Attach to Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                // Switches to the notes and documents tab so the new entry is visible.
                if (lcgTabs.SelectedTabPage != lcgNotesDocs)
                    lcgTabs.SelectedTabPage = lcgNotesDocs;  

                // The document goes to the invoice's own list and to the documents control
                // separately; neither call checks for an existing copy of the same file.
                AddDocument(document);
                ucDocuments.AddDocument(document);
            }
            catch (Exception ex)
            {
                new ErrorReporting.Functions().LogError(ex,"Factory_AttachToInvoice", _invoiceEntry.APConn.UserID);
                XtraMessageBox.Show("An error occurred while attaching image to the Invoice.", "Attach to Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Ignores a null document or a missing invoice entry. Creates the document list on first
        /// use, then appends.
        /// </summary>
        private void AddDocument(CommonClasses.Document document)
        {
            if (document == null || _invoiceEntry == null)
                return;

            if (_invoiceEntry.InvoiceDocuments == null)
                _invoiceEntry.InvoiceDocuments = new List<CommonClasses.Document>();

            _invoiceEntry.InvoiceDocuments.Add(document);
        }

        private void rbtnImageViewer_ItemClick(object sender, ItemClickEventArgs e)
        {
            ShowImageViewer();
        }

        #endregion

        #region Form Methods

        private void EvaluateTaskbarProgress()
        {
            if (_formClosing)
                return;
        }

        private void frmAPInvoiceEntry_KeyPress(object sender, KeyPressEventArgs e)
        {
        }

        private void VoidInvoice()
        {
            DateTime myDate = new DateTime();
            string myReason = "";
            int iOK = 0;
            // The reason form sets iOK to 1 on confirm and fills in the void date and reason; any
            // other value is treated as a cancel.
            EventFactory.Factory.RaiseOpenFrmReason((int)_invoiceEntry.Invoice.APBasis, ref myDate, ref myReason, ref iOK);

            if(iOK != 1) // if cancel was hit
                return;

            // Validates the void against the chosen date at warning severity. If the user does not
            // accept the results, the message shown is that of the first error that cannot be
            // overridden, falling back to a generic cancel notice.
            Caliber.Exceptions.ValidationError[] validations = _invoiceEntry.ValidationErrors(_invoiceEntry.Invoice, myDate, ValidationErrorSeverity.Warning);
            if (!ValidatedByUser(validations))
            {
                string strMessage = "The void has been cancelled.";
                if (validations.Any(e => e.AllowOverride() == false))
                {
                    strMessage = validations.FirstOrDefault(e => e.AllowOverride() == false).Message;
                }
                XtraMessageBox.Show(strMessage, "Void Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            try
            {
                // The invoice is voided first; only then are pending changes overridden, the
                // status refreshed and the controls locked. Any failure is logged under the click
                // handler's name and its message is shown.
                _invoiceEntry.VoidInvoice(_invoiceEntry.Invoice, myDate, myReason);
                _invoiceEntry.OverrideInvoiceChanges();
                UpdateStatusLabel();
                LockControls();
                XtraMessageBox.Show("Invoice voided successfully!", "Void Complete", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                new ErrorReporting.Functions().LogError(ex, "rbtnVoidInvoice_ItemClick", _invoiceEntry.APConn.UserID);
                XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void rbtnVoidInvoice_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Confirmation is asked before the reason form opens, so a No answer never reaches the
            // void.
            if (XtraMessageBox.Show("Voiding an invoice cannot be undone. Do you wish to continue?", "Confirm Void", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                VoidInvoice();
            }
        }

        private void barBtnManagerApprovalCountOverride_ItemClick(object sender, ItemClickEventArgs e)
        {
            // All three count-override buttons share UpdateStage and differ only in the workflow
            // type they pass.
            UpdateStage(WorkFlowTypes.ManagerApproval);
        }

        /// <summary>
        /// Picks the first stage of the given type in the current process and does nothing if there
        /// is none. The dialog edits a clone, so a cancel leaves the live stage unchanged.
        /// </summary>
        private void UpdateStage(WorkFlowTypes eWorkflowType)
        {
            WorkFlowTypes eType = eWorkflowType;
            APStageAbs stage = null;
            APWorkFlowProcessAbs process = null;

            // Get the target stage and the current process
            stage = _invoiceEntry.GetProcess().Stages.FirstOrDefault(s => s.Type == eType);
            process = _invoiceEntry.GetProcess();
            if (stage == null)
                return;

            // Open the form to edit required approvals
            var frm = new frmEditRequiredApprovals(process, (APStageAbs)stage.Clone());
            if (frm.ShowDialog() == DialogResult.OK)
            {
                APWorkFlowProcessAbs oProcess;

                // Restoring the default discards all overrides by taking a clone of the client's
                // process.
                if (frm.RestoreDefault)
                {
                    // Clone the default process
                    oProcess = (APWorkFlowProcessAbs)_invoiceEntry.GetClientProcess().Clone();
                }
                else
                {
                    // Perform operations on the existing process
                    oProcess = (APWorkFlowProcessAbs)_invoiceEntry.GetProcess().Clone();

                    // The edited stage is matched by StageID. If no match is found, the index is
                    // -1 and the clone is assigned back with no changes.
                    var iIndex = oProcess.Stages.IndexOf(oProcess.Stages.FirstOrDefault(s => s.StageID == frm.Stage.StageID));

                    if (iIndex != -1)
                    {
                        // The copy links to its source through ParentID only when the source has a
                        // positive ID. A ProcessID of 0, together with the timestamped name down
                        // to milliseconds and the cleared current and default flags, marks it as a
                        // new override record.
                        if (oProcess.ProcessID > 0)
                            oProcess.ParentID = oProcess.ProcessID;

                        oProcess.ProcessID = 0;
                        oProcess.DisplayName = "ProcessOverride.Invoice." + DateTime.Now.ToString("yyyyMMdd.hh:mm:ss.fff");
                        oProcess.IsCurrent = false;
                        oProcess.IsDefault = false;
                        oProcess.Stages[iIndex] = frm.Stage;
                    }
                }

                // Update the process and reload it in the UI
                _invoiceEntry.Invoice.Process = oProcess;
                // The chosen process replaces the invoice's process before the workflow control
                // reloads, so the view shows the process the invoice now holds.
                ucInvoiceWorkflowContainer.LoadProcess(_invoiceEntry, oProcess, EnterAsTabKey);
            }
        }

        private void barBtnAPApprovalCountOverride_ItemClick(object sender, ItemClickEventArgs e)
        {
            UpdateStage(WorkFlowTypes.APApproval);
        }

        private void barBtnBoardApprovalCount_ItemClick(object sender, ItemClickEventArgs e)
        {
            UpdateStage(WorkFlowTypes.BoardApproval);
        }

        #endregion
    }
}
