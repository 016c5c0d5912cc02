using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using Abstracts.Alerts;
using Xunit;

namespace AlertEngine.Tests
{
    public class OldWrapperTests
    {
        class NewAlert : AlertABS { }
        class NewParam : AlertExecuteParameterABS { }
        class NewError : AlertMessageErrorABS { }

        static List<Alerts.Alert> Translate(ArrayList batch)
        {
            var w = new OldWrapper();
            try
            {
                var m = typeof(OldWrapper).GetMethod("TranslateNewAlertsIntoOld", BindingFlags.Instance | BindingFlags.NonPublic);
                return (List<Alerts.Alert>)m.Invoke(w, new object[] { batch });
            }
            finally { w.CleanUp(); }
        }

        // Alerts raised through the event factory reach the alert engine as its own Alert objects, with
        // their parameters and e-mail errors turned into the engine's types.
        [Fact]
        public void NewAlerts_BecomeEngineAlerts()
        {
            var a = new NewAlert { AlertID = 7, ClientID = 3, AlertText = "Lockbox done",
                AlertParameters = new ArrayList { new NewParam { ParamName = "ClientID", ParamValue = 3 }, new NewParam { ParamName = "PayeeID", ParamValue = 9 } },
                ErrorMessages = new List<AlertMessageErrorABS> { new NewError { ErrorMessage = "bad host", ToAddress = "a@b.c" } } };
            var old = Assert.Single(Translate(new ArrayList { a }));
            Assert.Equal(new object[] { 7, 3, "Lockbox done", 9, "bad host", "a@b.c" },
                new object[] { old.AlertID, old.ClientID, old.AlertText, old.GetAlertParameterValue("payeeid"), old.ErrorMessages[0].ErrorMessage, old.ErrorMessages[0].ToAddress });
            Assert.Equal(new List<int> { 3 }, old.GetAlertClients());
        }

        // One item that is not a new-style alert fails the whole batch before any is processed.
        [Fact]
        public void ForeignItem_FailsTheBatch()
        {
            var e = Assert.Throws<TargetInvocationException>(() => Translate(new ArrayList { new NewAlert(), "not an alert" }));
            Assert.IsType<InvalidCastException>(e.InnerException);
        }
    }
}
