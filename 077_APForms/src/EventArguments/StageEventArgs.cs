using System;

namespace APForms.EventArguments
{
    /// <summary>What a workflow stage item tells its container when the stage changed.</summary>
    public class StageEventArgs : EventArgs
    {
        /// <summary>The stage now counts as complete.</summary>
        public bool Completed { get; set; }
        /// <summary>The stage now counts as incomplete (a completed stage was undone).</summary>
        public bool Incompleted { get; set; }
    }

    /// <summary>An invoice action that the approvals dialog added or reversed.</summary>
    public class ActionEventArgs : EventArgs
    {
        public ActionEventArgs(int iActionID) { ActionID = iActionID; }
        public int ActionID { get; }
    }
}
