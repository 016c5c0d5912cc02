/*
 * Tracks exception details and local wall-clock timing for one operation. The constructor stamps
 * StartTime, Done stamps StopTime, and DurationMs reports the gap between them.
 */
using System;
using System.ComponentModel;

namespace TALBERO.DataVault.Sdk
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class TaskInfo
    {
        public TaskInfo()
        {
            HasException = false;
            ExceptionMessage = string.Empty;
            ExceptionCode = 0;
            StartTime = DateTime.Now;
        }

        public bool HasException { get; set; }
        public string ExceptionMessage { get; set; }
        public int ExceptionCode { get; set; }
        public DateTime StartTime { get; private set; }
        public DateTime StopTime { get; private set; }
        public double DurationMs
          {
          get
            {
            // Before Done, StopTime is DateTime.MinValue, so start is later and this returns 0;
            // equal stamps or a clock that moved backward also give 0.
            if (StartTime.CompareTo(StopTime) > -1)
              {
                  return 0;
              }

            return StopTime.Subtract(StartTime).TotalMilliseconds;
          }
        }

        public void Done()
        {
            StopTime = DateTime.Now;
        }
    }
}
