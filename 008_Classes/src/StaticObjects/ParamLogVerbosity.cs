namespace StaticObjects
{
    /// <summary>How much of a method's parameter values a logging frame records; None records none.</summary>
    public enum ParamLogVerbosity
    {
        None
    }
}
