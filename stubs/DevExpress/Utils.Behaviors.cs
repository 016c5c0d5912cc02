// Stand-in for the DevExpress WinForms suite: DevExpress.Utils.Behaviors (the component that attaches
// behaviors to controls). Only the members the project's files call.
using System.ComponentModel;

namespace DevExpress.Utils.Behaviors
{
    /// <summary>Holds the behaviors attached to a form's controls; a form with none attached needs only the component.</summary>
    public class BehaviorManager : Component, ISupportInitialize
    {
        public BehaviorManager() { }
        public BehaviorManager(IContainer container) { container?.Add(this); }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
