/*
 * Event data with an error flag, a status text and a progress number, all fixed at construction;
 * progress defaults to zero.
 */
using System;

namespace BinarySerializer
{
   public class ProgressEventArgs : EventArgs
    {
        public bool Error { get; }
        public string Status { get; }
        public int Progress { get; }
        public ProgressEventArgs(bool error, string status, int progress = 0)
        {
            Error = error;
            Status = status;
            Progress = progress;
        }
    }


}
