using System;
using System.Linq;
using System.Windows.Forms;
using Abstracts.General;
using Caliber.Exceptions;

namespace APForms.Forms
{
    /// <summary>
    /// Lists the validation failures of a payment and asks whether to post it anyway. Yes (Override) is
    /// offered only when every code may be overridden and the user's role holds a property that
    /// overrides it; No leaves the payment unposted.
    /// </summary>
    public class frmValidationOverride : Form
    {
        private readonly ListView lvErrors = new ListView();
        private readonly Button btnOverride = new Button();
        private readonly Button btnCancel = new Button();

        public frmValidationOverride(ValidationErrorCode[] errorCodes, RolePropertiesCollectionABS roleProperties)
        {
            Text = "Payment Validation";
            StartPosition = FormStartPosition.CenterParent;
            Width = 560; Height = 320;
            lvErrors.View = View.Details;
            lvErrors.FullRowSelect = true;
            lvErrors.Dock = DockStyle.Fill;
            lvErrors.Columns.Add("Code", 70);
            lvErrors.Columns.Add("Message", 360);
            lvErrors.Columns.Add("Override", 90);
            var codes = errorCodes ?? new ValidationErrorCode[0];
            foreach (var code in codes)
            {
                var item = new ListViewItem(code.ToString());
                item.SubItems.Add(code.Message);
                item.SubItems.Add(CanOverride(code, roleProperties) ? "Allowed" : "Not allowed");
                lvErrors.Items.Add(item);
            }
            btnOverride.Text = "Override"; btnOverride.DialogResult = DialogResult.Yes;
            btnOverride.Enabled = codes.Length > 0 && codes.All(c => CanOverride(c, roleProperties));
            btnCancel.Text = "Cancel"; btnCancel.DialogResult = DialogResult.No;
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36 };
            buttons.Controls.Add(btnCancel);
            buttons.Controls.Add(btnOverride);
            Controls.Add(lvErrors);
            Controls.Add(buttons);
            AcceptButton = btnOverride;
            CancelButton = btnCancel;
        }

        /// <summary>True when the code allows an override and the roles hold one of its override properties.</summary>
        public static bool CanOverride(ValidationErrorCode code, RolePropertiesCollectionABS roleProperties) =>
            code.AllowOverride() && roleProperties != null && roleProperties.Allowed(code.RolePropertiesToOverride);
    }
}
