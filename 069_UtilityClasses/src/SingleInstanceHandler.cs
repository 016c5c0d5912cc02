using System;
using System.Diagnostics;
using System.Threading;

namespace UtilityClasses
{
    /// <summary>
    /// Keeps one program instance per user session through a named mutex: IsSingleInstance takes it
    /// (or, when another instance holds it, reports why through the callback and ends this process);
    /// Release gives it up before a restart; WaitForPredecessorExit lets a restarted instance wait
    /// for the crashed one to be gone.
    /// </summary>
    public static class SingleInstanceHandler
    {
        private const string MutexName = "Local\\Caliber.SingleInstance";
        private static Mutex _mutex;

        /// <summary>True when this process holds (or now takes) the mutex. Otherwise onExit gets the
        /// reason and the process exits.</summary>
        public static bool IsSingleInstance(Action<string> onExit)
        {
            if (_mutex != null) return true;
            var m = new Mutex(false, MutexName);
            bool taken;
            try { taken = m.WaitOne(0, false); }
            catch (AbandonedMutexException) { taken = true; }
            if (taken) { _mutex = m; return true; }
            m.Dispose();
            onExit?.Invoke("Another instance of Caliber is already running for this user.");
            Environment.Exit(0);
            return false;
        }

        /// <summary>Gives up the mutex, so that a new instance can take it.</summary>
        public static void Release()
        {
            var m = _mutex;
            _mutex = null;
            if (m == null) return;
            try { m.ReleaseMutex(); } catch (ApplicationException) { }
            m.Dispose();
        }

        /// <summary>Waits until the process with the given id has ended, at most the timeout; true when it is gone.</summary>
        public static bool WaitForPredecessorExit(int processId, TimeSpan timeout)
        {
            try
            {
                using (var p = Process.GetProcessById(processId))
                    return p.WaitForExit((int)Math.Max(0, timeout.TotalMilliseconds));
            }
            catch (ArgumentException)
            {
                return true; // no such process: already gone
            }
        }
    }
}
