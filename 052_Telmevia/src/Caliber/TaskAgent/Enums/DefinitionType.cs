namespace Caliber.TaskAgent.Enums
{
    /// <summary>
    /// Values of ScheduledJob.DefinitionTypeId. Jobs made here default to 2, a job definition, and
    /// only those are listed.
    /// </summary>
    public enum DefinitionType
    {
        JobDefinition = 2
    }
}
