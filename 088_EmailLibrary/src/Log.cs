/*
 * Appends a timestamped line, tagged with the customer id in brackets, to a fixed log file and
 * creates its folder when absent. Every exception is swallowed, so logging never interrupts a
 * caller.
 */
namespace EmailLibrary {
    using System;
    using System.IO;
    
    public static class Log {
        public static void Write(int customerId, string msg) {
            try {
                //store the error
                if (!Directory.Exists("c:\\temp")) {
                    Directory.CreateDirectory("c:\\temp");
                }
                
                var ew = File.AppendText("c:\\temp\\emaillibrary.log");
                ew.WriteLine(DateTime.Now.ToString() + " [" + customerId + "]:  " + msg);
                ew.Flush();
                ew.Close();
                ew.Dispose();
            }
            catch (Exception) {
                //drop it
            }
        }
    }
}
