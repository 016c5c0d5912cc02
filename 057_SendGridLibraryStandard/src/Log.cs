/*
 * Appends one line, stamped with the local time and tagged with a customer number, to a fixed log
 * file, creating its folder when absent. Any exception is caught and discarded, so logging never
 * throws to the caller.
 */
using System.IO;
using System.Runtime.CompilerServices;
using System;


namespace SendGridLibraryStandard
{
	public static class Log
	{
		public static void Write(int customerId, string msg)
		{
			try
			{
				if (System.IO.Directory.Exists("c:\\temp") == false)
				{
					System.IO.Directory.CreateDirectory("c:\\temp");
				}

				StreamWriter w;
					
				w = File.AppendText("c:\\temp\\sendgrid.log");
				// Each entry is written on its own line.
				w.WriteLine(DateTime.Now.ToString() + " [" + customerId.ToString() + "]:  " + msg);
				w.Flush();
				w.Close();
				w.Dispose();
			}
			catch (Exception)
			{
			}
		}
	}
}
