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
        /// <summary>Attaches the behaviors to a control or a grid view.</summary>
        public void SetBehaviors(object target, Behavior[] behaviors) { foreach (var b in behaviors) b?.Attach(target); }
    }

    /// <summary>Something a behavior manager attaches to a control or view.</summary>
    public abstract class Behavior
    {
        protected internal abstract void Attach(object target);
    }
}
