using System.Drawing;
using System.Runtime.Serialization;
using System.Windows.Forms;
using Abstracts.AP;
using APBusiness.Models;

namespace APForms.Forms
{
    /// <summary>
    /// What frmAPInvoiceEntry keeps per user between sessions (stored by FormSettingsFunctions as
    /// DataContract XML): window place, size and state, the detail panels' default layout, the GL
    /// account list choice, the invoice entry options and whether to offer the auto-generated
    /// workflow preview.
    /// </summary>
    [KnownType(typeof(APInvoiceOptions))]
    public class APInvoiceEntryFormSettings
    {
        public Point Location { get; set; } = Point.Empty;
        public Size Size { get; set; }
        public FormWindowState WindowState { get; set; } = FormWindowState.Normal;
        public bool Details_VendorControlsDefault { get; set; }
        public bool Details_ClientControlsDefault { get; set; }
        public bool LoadAllGLAccounts { get; set; }
        public bool PromptUserToPreviewAutoGenWorkflow { get; set; } = true;
        public APInvoiceOptionsAbs InvoiceOptions { get; set; } = new APInvoiceOptions();
    }
}
