/*
 * Backs the AP invoice entry form's control events and the in-memory half of saving. Notes load
 * into the actions grid once the background worker completes, and that handler always marks
 * actions as loaded and calls FinishLoading. Check boxes, including check-edit repository items in
 * BMDataGridView grids, get or lose a KeyDown handler that toggles them on Enter. Save copies
 * client, info, workflow, line-item and note data from the child controls into
 * _invoiceEntry.Invoice, and AddActions merges actions into that invoice by ActionID. Each method
 * uses the same timing wrapper: MethodTimeLogger.Enter, a Stopwatch, Fault before rethrowing, and
 * Log with the elapsed milliseconds in finally.
 */
using APApplicationLayer;
using APStatic.Enums;
using Caliber.Desktop.Controls.DX;
using Caliber.Exceptions;
using ControlsLib;
using DevExpress.Data;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid;
using ErrorReporting;
using static AlmeVo.Enums;
using LoggingService;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        /// <summary>
        /// Returns at once, so the work it does is the timing log. The notes load in the completed
        /// handler below.
        /// </summary>
        void bgLoadActions_DoWork(object sender, DoWorkEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                return;
                
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// BackgroundWorker raises RunWorkerCompleted on the thread that started it when a Windows
        /// Forms synchronization context exists, so the grid is touched from the form's thread
        /// here.
        /// </summary>
        void bgLoadActions_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                try
                {
                    #region Actions
                    // Null and empty action lists skip the grid load but still reach the finally
                    // block.
                    if (_invoiceEntry.Invoice.Actions != null && _invoiceEntry.Invoice.Actions.Count > 0)
                    {
                        try
                        {
                            ucActionsGridView.LoadActions(_invoiceEntry.Invoice.Actions, APEnums.WorkFlowActionTypes.Notes);
                        }
                        catch (Exception ex)
                        {
                            // A load failure is logged, shown to the user and recorded in
                            // _WeHaveAProblem, but it is not rethrown, so loading goes on.
                            LogError(ex, "bgLoadActions");
                            XtraMessageBox.Show("An error occurred while loading Notes.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            _WeHaveAProblem = true;
                        }
                    }
                    #endregion
                }
                finally
                {
                    // This runs whether or not the notes loaded, so the form's load sequence can
                    // always finish through FinishLoading.
                    _ActionsLoaded = true;
                    FinishLoading();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Logs an exception through ErrorReporting. The user ID is 0 when _invoiceEntry is null.
        /// </summary>
        void LogError(Exception ex, string sFunctionName)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { ex, sFunctionName }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                int iUserID = 0;
                if (_invoiceEntry != null)
                {
                    iUserID = _invoiceEntry.APConn.UserID;
                }
                ErrorReporting.Functions f = new ErrorReporting.Functions();
                f.LogError(ex, sFunctionName, iUserID);
            }
            catch (Exception e)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), e);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Logs a message against the invoice object type. The entry ID is the invoice's InvoiceID,
        /// or 0 when there is no entry or invoice, and the user ID falls back to 0 in the same way.
        /// </summary>
        void LogError(string sErrorMessage, string sFunctionName)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sErrorMessage, sFunctionName }, false);
            var timer = Stopwatch.StartNew();
            try
            {

                int iEntryID = 0;
                int iUserID = 0;
                if (_invoiceEntry != null)
                {
                    iUserID = _invoiceEntry.APConn.UserID;

                    if (_invoiceEntry.Invoice != null)
                    {
                        iEntryID = _invoiceEntry.Invoice.InvoiceID;
                    }
                }

                // An empty string fills the fourth argument between the message and the function
                // name.
                new ErrorReporting.Functions().LogError(ObjectTypes.Invoice, iEntryID, sErrorMessage, "", sFunctionName, iUserID);

            }
            catch (Exception e)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), e);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Only objects whose runtime type is exactly RepositoryItemCheckEdit are touched, because
        /// GetType() equality does not match subclasses.
        /// </summary>
        void RemoveCheckboxEventHandler(RepositoryItem c)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { c }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                if (c.GetType() == typeof(RepositoryItemCheckEdit))
                {
                    c.KeyDown -= CheckEdit_KeyDown;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Walks a control tree and unhooks CheckEdit_KeyDown. A control whose parent is a
        /// BMDataGridView is handled through the grid's repository items, not through its own
        /// children.
        /// </summary>
        void RemoveCheckboxEventHandler(Control c)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { c }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                if (c.Parent != null && c.Parent.GetType() == typeof(BMDataGridView))
                {
                    BMDataGridView gridControl = ((BMDataGridView)c.Parent);
                    GridView gv = (GridView)(gridControl.Views[0]);
                    // Goes over every repository item of the parent grid, so any child control of
                    // that grid clears the check-edit handlers for the whole grid.
                    for (int i = 0; i < gridControl.RepositoryItems.Count; i++)
                    {
                        if (gridControl.RepositoryItems[i].GetType() == typeof(RepositoryItemCheckEdit))
                        {
                            RemoveCheckboxEventHandler(gridControl.RepositoryItems[i]);
                        }
                    }
                }
                else
                {
                    // Exact type match: a control derived from CheckEdit is not matched here and
                    // is searched for children instead.
                    if (c.GetType() == typeof(CheckEdit))
                    {
                        c.KeyDown -= CheckEdit_KeyDown;
                    }
                    else
                    {
                        // Recurses into child controls, so check boxes nested at any depth inside
                        // containers are reached.
                        foreach (Control ctrl in c.Controls)
                        {
                            RemoveCheckboxEventHandler(ctrl);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Removing before adding leaves exactly one subscription, because removing a delegate that
        /// is not subscribed does nothing. Repeated calls therefore never stack handlers, and this
        /// path adds the handler whatever EnterKeyAsTab is set to.
        /// </summary>
        void AddEventToCheckBoxes(RepositoryItem c)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { c }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                if (c.GetType() == typeof(RepositoryItemCheckEdit))
                {
                    c.KeyDown -= CheckEdit_KeyDown;
                    c.KeyDown += CheckEdit_KeyDown;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Mirrors RemoveCheckboxEventHandler(Control), but attaches the Enter-toggle handler.
        /// </summary>
        void AddEventToCheckBoxes(Control c)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { c }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                if (c.Parent != null && c.Parent.GetType() == typeof(BMDataGridView))
                {
                    BMDataGridView gridControl = ((BMDataGridView)c.Parent);
                    GridView gv = (GridView)(gridControl.Views[0]);
                    for (int i = 0; i < gridControl.RepositoryItems.Count; i++)
                    {
                        if (gridControl.RepositoryItems[i].GetType() == typeof(RepositoryItemCheckEdit))
                        {
                            AddEventToCheckBoxes(gridControl.RepositoryItems[i]);
                        }
                    }
                }
                else
                {
                    if (c.GetType() == typeof(CheckEdit))
                    {
                        // The handler is always removed first. With EnterKeyAsTab true it stays
                        // removed, so Enter does not toggle these check boxes. With it false,
                        // exactly one subscription is restored.
                        c.KeyDown -= CheckEdit_KeyDown;
                        if (!_FormSettings.InvoiceOptions.EnterKeyAsTab)
                        {
                            c.KeyDown += CheckEdit_KeyDown;
                        }
                    }
                    else
                    {
                        foreach (Control ctrl in c.Controls)
                        {
                            AddEventToCheckBoxes(ctrl);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Enter flips the box. Checked true becomes false and false becomes true. Other keys are
        /// ignored. The sender is cast to CheckEdit, so it is expected to be one.
        /// </summary>
        void CheckEdit_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                CheckEdit chk = (CheckEdit)sender;
                if (e.KeyCode == Keys.Return)
                {
                    chk.Checked = !chk.Checked;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #region ucLineItems Events
        /// <summary>
        /// A newly added line item may bring new check boxes, so handlers are wired again starting
        /// from the sender control. The sender is cast to Control.
        /// </summary>
        void ucLineItems_LineItemAdded(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                AddEventToCheckBoxes((Control)sender);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion
        /// <summary>
        /// Returns a new, empty error helper object on every call.
        /// </summary>
        Abstracts.General.ErrorHelperABS GetNewThreadHelper()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var timer = Stopwatch.StartNew();
            try
            {
                return new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #region Classification
        /// <summary>
        /// Reclassifying an expense saves the invoice at once through SaveInvoice.
        /// </summary>
        void ReclassExpense(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                //Save the Invoice at this Point.
                SaveInvoice();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion

        /// <summary>
        /// Builds the invoice object from the form's controls. It does not write to the database,
        /// as the wrapped error message below says.
        /// </summary>
        void Save()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var timer = Stopwatch.StartNew();
            try
            {
                //Make sure the Client has the proper ID:
                try
                {
                    // With no client selected, the invoice keeps whatever ClientID it already had.
                    if (ucInfo.SelectedClient != null)
                    {
                        _invoiceEntry.Invoice.ClientID = ucInfo.SelectedClient.ClientID;
                    }

                    var ee = new APEmptyClasses.Functions.CreateEmptyClass();

                    #region Begin Prep for Saving
                    // Empty placeholders stand in for a missing action list, dates and status.
                    // Later steps call Actions.Add directly, and AddActions relies on the list
                    // being non-null.
                    if (_invoiceEntry.Invoice?.Actions == null)
                    {
                        _invoiceEntry.Invoice.Actions = ee.CreateInvoiceActionList();
                    }
                    if (_invoiceEntry.Invoice.InvoiceDates == null)
                    {
                        var emptyClasses = new APEmptyClasses.Functions.CreateEmptyClass();

                        _invoiceEntry.Invoice.InvoiceDates = emptyClasses.GetEmptyInvoiceDates();
                    }

                    if (_invoiceEntry.Invoice.InvoiceDetails.Status == null)
                    {
                        _invoiceEntry.Invoice.InvoiceDetails.Status = ee.GetEmptyInvoiceStatus();
                    }

                    // ucInfo.Save() is called before its APInvoiceDetails and InvoiceDates are
                    // read, so the values copied onto the invoice are the ones after that call.
                    ucInfo.Save();
                    _invoiceEntry.Invoice.InvoiceDetails = ucInfo.APInvoiceDetails;
                    _invoiceEntry.Invoice.InvoiceDates = ucInfo.InvoiceDates;
                    ucInvoiceWorkflowContainer.Save();
                    // Adds one EmailSent action per counted email, each stamped with the current
                    // user and DateTime.Now. For example, _EmailsSent = 2 appends two such
                    // actions.
                    if (_EmailsSent > 0)
                    {
                        for (int i = 0; i < _EmailsSent; i++)
                        {
                            var a = ee.CreateInvoiceAction(_invoiceEntry.Invoice.InvoiceID, null, APEnums.WorkFlowActionTypes.EmailSent, _invoiceEntry.APConn.UserID, _invoiceEntry.APConn.DisplayName, DateTime.Now);
                            _invoiceEntry.Invoice.Actions.Add(a);
                        }
                    }
                    #region Line Items
                    // Line items marked Deleted are left out, so only the remaining items are
                    // assigned to the invoice.
                    _invoiceEntry.Invoice.LineItems = ucLineItems.LineItems.Where(l => l.ObjectState != ObjectStates.Deleted).ToList();
                    foreach (var u in _invoiceEntry.Invoice.LineItems)
                    {
                        // Negative amounts are made positive. For example, -25.00 becomes 25.00,
                        // so every line item kept here ends up with a non-negative Amount.
                        if (u.Amount < 0)
                        {
                            u.Amount = u.Amount * -1;
                        }
                    }

                    #endregion
                    #endregion

                    // A process is only fetched from _invoiceEntry when the invoice has none.
                    if (_invoiceEntry.Invoice.Process == null)
                    {
                        _invoiceEntry.Invoice.Process = _invoiceEntry.GetProcess();
                    }
                    // Workflow actions are merged first and notes second. Both go through
                    // AddActions, so an action with an existing ID replaces the one already
                    // stored.
                    if (ucInvoiceWorkflowContainer.Actions != null)
                    {
                        AddActions(ucInvoiceWorkflowContainer.Actions);
                    }


                    #region Actions
                    //Add Any New Actions
                    if (ucActionsGridView.Actions != null)
                    {
                        //Add any New Notes
                        if (ucActionsGridView.Actions.Count(a => a.ActionType == APEnums.WorkFlowActionTypes.Notes) > 0)
                        {
                            // Only Notes actions from the actions grid are merged. Other action
                            // types in that grid are not copied here.
                            AddActions(ucActionsGridView.Actions.Where(a => a.ActionType == APEnums.WorkFlowActionTypes.Notes).ToList());
                        }
                    }
                    #endregion
                }
                catch (InvalidOperationException)
                {
                }
                catch (WorkFlowDatesException wde)
                {
                    // A workflow dates error is rethrown as a plain Exception that keeps its
                    // original message, so callers can show that text.
                    throw new Exception(wde.Message, wde);
                }
                catch (Exception ex)
                {
                    // Any other failure is wrapped with a generic message, and the original
                    // exception is kept as the inner exception.
                    throw new Exception("An error occurred while saving the invoice object (before saving to the database).", ex);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Merges actions into the invoice's action list by ActionID. Null or empty input changes
        /// nothing, and Invoice.Actions must already be non-null.
        /// </summary>
        void AddActions(List<Abstracts.AP.APInvoiceActionABS> actions)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { actions }, false);
            var timer = Stopwatch.StartNew();
            try
            {
                if (actions != null && actions.Count > 0)
                {
                    foreach (var action in actions)
                    {
                        // ActionID 0 marks an action that has no ID yet, so it is appended as new.
                        if (action.ActionID == 0)
                        {
                            _invoiceEntry.Invoice.Actions.Add(action);
                        }
                        else
                        {
                            // An action with an existing ID replaces all stored entries with that
                            // ID and moves to the end of the list. For example, IDs [5, 7] merged
                            // with an action of ID 5 become [7, 5].
                            _invoiceEntry.Invoice.Actions.RemoveAll(a => a.ActionID == action.ActionID);
                            _invoiceEntry.Invoice.Actions.Add(action);
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
    }
}
