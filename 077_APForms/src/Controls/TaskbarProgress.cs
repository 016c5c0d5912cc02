namespace APForms
{
    /// <summary>
    /// The progress shown on the program's taskbar button. Only its states are used here (the Windows
    /// taskbar list it drives is not to be had under Mono); the values are the taskbar's progress flags.
    /// </summary>
    public static class TaskbarProgress
    {
        public enum TaskbarStates { NoProgress = 0, Indeterminate = 0x1, Normal = 0x2, Error = 0x4, Paused = 0x8 }
    }
}
