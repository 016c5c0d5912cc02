// Stand-in for Microsoft.Office.Interop.Outlook (the Outlook automation objects); no Outlook is to be had here.
// Only the members the project's files call: a mail item's subject, sender and recipients, as set on it.
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>The Outlook application. No Outlook runs here, so its explorer has nothing selected.</summary>
    public class Application
    {
        public Explorer ActiveExplorer() => new Explorer();
    }

    public class Explorer
    {
        public Selection Selection { get; } = new Selection();
    }

    /// <summary>The items selected in an explorer, numbered from 1 as in Outlook.</summary>
    public class Selection
    {
        private readonly List<object> items = new List<object>();
        public int Count => items.Count;
        public object this[int index] => items[index - 1];
    }

    public class MailItem
    {
        public string Subject { get; set; } = "";
        public string SenderEmailAddress { get; set; } = "";
        public AddressEntry Sender { get; set; } = new AddressEntry();
        public Recipients Recipients { get; } = new Recipients();
    }

    public class AddressEntry
    {
        public string Address { get; set; } = "";
    }

    public class Recipients : List<Recipient> { }

    public class Recipient
    {
        public Recipient(string address) { Address = address; PropertyAccessor = new PropertyAccessor(this); }
        public string Address { get; }
        public PropertyAccessor PropertyAccessor { get; }
    }

    /// <summary>Reads a recipient's MAPI properties; the SMTP address property gives the recipient's address.</summary>
    public class PropertyAccessor
    {
        private const string PR_SMTP_ADDRESS = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E";
        private readonly Recipient owner;
        internal PropertyAccessor(Recipient owner) { this.owner = owner; }
        public object GetProperty(string SchemaName)
        {
            if (SchemaName == PR_SMTP_ADDRESS) return owner.Address;
            throw new System.ArgumentException("Property " + SchemaName + " is not known.");
        }
    }
}
