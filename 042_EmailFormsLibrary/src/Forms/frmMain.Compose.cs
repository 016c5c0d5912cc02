using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using CaliberData;
using CommonClasses;
using DevExpress.XtraEditors;
using EmailLibrary.Classes;

namespace EmailFormsLibrary.Forms
{
    /// <summary>
    /// The mail form as the program opens it: the recipients (an address list, or contacts whose
    /// addresses are read), subject, body and files filled in; Send sends it through the email
    /// library with the given setting type and files it against refType/refID.
    /// </summary>
    public partial class frmMain
    {
        private readonly TextBox txtTo = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox txtSubject = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox txtBody = new TextBox { Dock = DockStyle.Fill, Multiline = true, ScrollBars = ScrollBars.Vertical };
        private readonly Button btnSend = new Button { Dock = DockStyle.Bottom, Text = "Send" };
        private ConnectionParameters mCP;
        private EmailLibrary.Email.EmailProviders mProvider;
        private EmailLibrary.Email.EmailSettingTypes mSettingType;
        private bool mIsGlobal, mReturnReceipt;
        private int mRefType = -1, mRefID;
        private List<FieldCodeHelper> mFieldCodes;

        public frmMain(object to, EmailLibrary.Email.EmailProviders provider, ConnectionParameters cp,
                       EmailLibrary.Email.EmailSettingTypes settingType = default(EmailLibrary.Email.EmailSettingTypes), bool isGlobal = false,
                       List<string> attachmentPaths = null, string subject = "", string body = "", bool returnReceipt = false,
                       int refType = -1, int refID = 0, object fieldCodes = null) : this()
        {
            mCP = cp; mProvider = provider; mSettingType = settingType; mIsGlobal = isGlobal;
            mReturnReceipt = returnReceipt; mRefType = refType; mRefID = refID;
            mFieldCodes = (fieldCodes as IEnumerable)?.OfType<FieldCodeHelper>().ToList();
            Controls.Remove(pnlAttachments);
            pnlAttachments.Dock = DockStyle.Bottom;
            pnlAttachments.Height = 60;
            Controls.AddRange(new Control[] { txtBody, pnlAttachments, btnSend, txtSubject, txtTo });
            txtTo.Text = string.Join("; ", Addresses(to));
            txtSubject.Text = subject ?? "";
            txtBody.Text = body ?? "";
            foreach (string f in attachmentPaths ?? new List<string>())
                AddAttachment(f);
            btnSend.Click += (s, e) => Send();
        }

        /// <summary>The addresses in a recipient list: text split at ; or ,, contacts' email addresses, or a list of either.</summary>
        private static IEnumerable<string> Addresses(object to)
        {
            if (to == null) return Enumerable.Empty<string>();
            if (to is string s) return s.Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries).Select(a => a.Trim()).Where(a => a != "");
            if (to is Contact c) return (c.EmailAddresses ?? new List<EmailAddress>()).Select(e => e.Email);
            if (to is ClientContact cc) return (cc.EmailAddresses ?? new List<EmailAddress>()).Select(e => e.Email);
            if (to is IEnumerable list) return list.Cast<object>().SelectMany(Addresses);
            return Addresses(to.ToString());
        }

        private void Send()
        {
            string eMsg = "";
            var files = Attachments.Select(a => new AttachmentHelper { Filename = a.Filename, DisplayName = a.DisplayName }).ToList();
            var mail = new EmailLibrary.Email(mCP, mProvider);
            if (mail.SendEmail(mSettingType, mIsGlobal, Addresses(txtTo.Text).ToList(), new List<string>(), files, txtSubject.Text, txtBody.Text, ref eMsg,
                               mFieldCodes, null, mReturnReceipt, mRefType, mRefID))
                Close();
            else
                XtraMessageBox.Show(eMsg, "Email", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }
}
