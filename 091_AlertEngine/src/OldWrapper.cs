/*
 * Bridges new-style alerts into the older alert pipeline. Constructing an instance subscribes it
 * to the static Factory.CreateNewAPAlerts event. Each raised batch is converted from AlertABS
 * objects into Alert objects, then run one by one through a single AlertEngine built from the
 * event's connection arguments. CleanUp detaches the handler.
 */
namespace AlertEngine
{
    using System.Collections;
    using Alerts;
    using EventFactory;
    using Abstracts.Alerts;
    using System.Collections.Generic;
    using System.Linq;
    using static AlmeVo.Enums;
    using AlmeVo;


    public class OldWrapper
    {
        public OldWrapper()
        {
            // The static event keeps a reference to this instance, so it stays alive and keeps
            // handling batches until CleanUp runs.
            Factory.CreateNewAPAlerts += new Factory.CreateNewAPAlertsEventHandler(this.ProcessAlerts);
        }

        private void ProcessAlerts(ArrayList arList, string sConnectionString, string sWSURL, int iConnType)
        {
            List<Alert> alerts = this.TranslateNewAlertsIntoOld(arList);
            // An engine is built only when at least one alert was converted, so an empty batch
            // opens no connection.
            if(alerts != null && alerts.Count > 0)
            {
                // One engine serves the whole batch, and the integer connection type is cast
                // directly to ConnectionTypes.
                AlertEngine alert = new AlertEngine(sConnectionString, sWSURL, (ConnectionTypes)iConnType);
                foreach(Alert al in alerts)
                {
                    alert.ProcessAlert(al,false);
                }
            }
        }
                
        private List<Alert> TranslateNewAlertsIntoOld(ArrayList arNewAlerts)
        {
            // Cast fails with InvalidCastException on the first element that is not an AlertABS,
            // so no alert in that batch reaches the engine.
            List<AlertABS> newAlerts = arNewAlerts.Cast<AlertABS>().ToList();
            List<Alert> oldAlerts = new List<Alert>();


            foreach(AlertABS al in newAlerts)
            {
                Alert oldAlert = new Alert();
                oldAlert.AlertDate = al.AlertDate;
                oldAlert.AlertEventType = al.AlertEventType;
                oldAlert.AlertID = al.AlertID;
                oldAlert.AlertParameters = al.AlertParameters;
                oldAlert.AlertText = al.AlertText;
                oldAlert.AlertTypeID = al.AlertTypeID;
                oldAlert.Amount = al.Amount;
                oldAlert.ARTransactionID = al.ARTransactionID;
                oldAlert.ClientID = al.ClientID;
                oldAlert.DisplayOn = al.DisplayOn;
                oldAlert.EmailURL = al.EmailURL;
                oldAlert.IsDisplayed = al.IsDisplayed;
                oldAlert.MessageSubject = al.MessageSubject;
                oldAlert.NoteRefType = al.NoteRefType;
                oldAlert.RequestType = al.RequestType;
                oldAlert.RespondID = al.RespondID;
                oldAlert.SourceID = al.SourceID;
                oldAlert.SourceReportID = al.SourceReportID;
                oldAlert.SourceType = al.SourceType;
                oldAlert.TaskID = al.TaskID;
                oldAlert.UserIDs = al.UserIDs;
                oldAlert.UserType = al.UserType;

                // When the source has no error list, nothing is assigned, and the Alert keeps
                // whatever its constructor set.
                if (al.ErrorMessages != null)
                {
                    oldAlert.ErrorMessages = new List<AlertMessageError>();
                    foreach (AlertMessageErrorABS mEr in al.ErrorMessages)
                    {
                        AlertMessageError oldMEr = new AlertMessageError();
                        oldMEr.BatchNumber = mEr.BatchNumber;
                        oldMEr.ErrorMessage = mEr.ErrorMessage;
                        oldMEr.ErrorType = mEr.ErrorType;
                        oldMEr.FromAddress = mEr.FromAddress;
                        oldMEr.OutgoingServer = mEr.OutgoingServer;
                        oldMEr.ReplyToAddress = mEr.ReplyToAddress;
                        oldMEr.ToAddress = mEr.ToAddress;
                        oldAlert.ErrorMessages.Add(oldMEr);
                    }
                }

                // This replaces the list reference copied earlier with a new ArrayList of
                // converted parameters. Each element must be an AlertExecuteParameterABS, or the
                // foreach cast throws.
                if (al.AlertParameters != null)
                {
                    oldAlert.AlertParameters = new ArrayList();
                    foreach (AlertExecuteParameterABS aEpr in al.AlertParameters)
                    {
                        AlertExecuteParameter oldAEpr = new AlertExecuteParameter(aEpr.ParamName, aEpr.ParamValue);
                        oldAlert.AlertParameters.Add(oldAEpr);
                    }
                }
                oldAlerts.Add(oldAlert);
            }
            return oldAlerts;
        }

        public void CleanUp()
        {
            // Removal works with a fresh delegate because delegates compare equal by target and
            // method. Without this call the event keeps routing batches here.
            Factory.CreateNewAPAlerts -= new Factory.CreateNewAPAlertsEventHandler(ProcessAlerts);
        }
    }
}
