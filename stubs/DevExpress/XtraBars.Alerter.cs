// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter (AlertControl, the component that
// shows pop-up alert windows). Only the members the project's files call.
using System.ComponentModel;

namespace DevExpress.XtraBars.Alerter
{
    public class AlertControl : Component
    {
        public AlertControl() { }
        public AlertControl(IContainer container) : this() { container?.Add(this); }
    }
}
