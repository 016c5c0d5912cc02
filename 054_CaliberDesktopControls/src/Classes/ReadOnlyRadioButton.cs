/*
 * A radio button that ignores clicks while ReadOnly is set.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Caliber.Desktop.Controls.Classes
{
    public class ReadOnlyRadioButton : RadioButton
    {
        public bool ReadOnly { get; set; }

        protected override void OnClick(EventArgs e)
        {
            // Returning before base.OnClick skips both the automatic checking and the Click event.
            if (ReadOnly)
            {
                return;
            }
            base.OnClick(e);
        }
    }

}
