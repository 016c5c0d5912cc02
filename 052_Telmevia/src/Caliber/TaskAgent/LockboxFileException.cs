using System;

namespace Caliber.TaskAgent
{
    // Typed Exception so we don't catch every generic Exception, just the ones we know we can handle
    public class LockboxFileException : Exception
    {
        // Required per https://docs.microsoft.com/en-us/visualstudio/code-quality/ca1032-implement-standard-exception-constructors?view=vs-2019
        public LockboxFileException() { }
        /// <summary>
        /// Lets handlers catch lockbox file failures by type while still carrying a message.
        /// </summary>
        public LockboxFileException(string message) : base(message) { }
        /// <summary>
        /// Keeps the underlying exception so its stack trace survives the rethrow.
        /// </summary>
        public LockboxFileException(string message, Exception inner) : base(message, inner) { }
    }
}
