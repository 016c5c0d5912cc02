using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using EmailFormsLibrary.Classes;
using EmailFormsLibrary.Controls;

namespace EmailFormsLibrary.Forms
{
    /// <summary>
    /// The mail form's attachment area: it holds one card per attached file and answers the cards'
    /// events (open, remove, select, delete the selected ones).
    /// </summary>
    public partial class frmMain : XtraForm
    {
        /// <summary>
        /// Set by the cards while Ctrl or Shift is held, so that a click adds to the selection
        /// instead of replacing it.
        /// </summary>
        public bool ctrlShiftDown;

        private readonly List<Attachment> attachments = new List<Attachment>();
        private readonly FlowLayoutPanel pnlAttachments;

        public frmMain()
        {
            pnlAttachments = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true };
            Controls.Add(pnlAttachments);
            Text = "Email";
        }

        public List<Attachment> Attachments
        {
            get { return attachments; }
        }

        public Attachment AddAttachment(string filename)
        {
            Attachment a = new Attachment(filename);
            a.Card.OpenAttachment += Card_OpenAttachment;
            a.Card.RemoveAttachment += Card_RemoveAttachment;
            a.Card.AttachmentSelected += Card_AttachmentSelected;
            a.Card.DeleteSelectedAttachments += Card_DeleteSelectedAttachments;
            attachments.Add(a);
            pnlAttachments.Controls.Add(a.Card);
            return a;
        }

        private void Card_OpenAttachment(string file)
        {
            try
            {
                Process.Start(file);
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message, "Open Attachment", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// A card that may not be deleted stays.
        /// </summary>
        private void Card_RemoveAttachment(ucAttachment card)
        {
            if (!card.CanDelete)
                return;
            attachments.RemoveAll(a => a.Card == card);
            pnlAttachments.Controls.Remove(card);
            card.Dispose();
        }

        private void Card_AttachmentSelected(ucAttachment card, bool clearAllOthers)
        {
            if (!clearAllOthers)
                return;
            foreach (Attachment a in attachments.Where(a => a.Card != card))
                a.Card.Selected = false;
        }

        private void Card_DeleteSelectedAttachments()
        {
            foreach (Attachment a in attachments.Where(a => a.Card.Selected).ToList())
                Card_RemoveAttachment(a.Card);
        }
    }
}
