/*
 * Carries a list of added documents as event data; the list starts empty, not null.
 */
using System;
using System.Collections.Generic;
using CommonClasses;

namespace Caliber.Desktop.Controls.Classes
{
	public class DocumentsAddedEventArgs : EventArgs
	{
		public List<Document> Documents { get; set; }

		public DocumentsAddedEventArgs()
		{
			Documents = new List<Document>();
		}
	}
}
