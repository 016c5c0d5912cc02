/*
 * A Yes/No/Cancel message box with caller-supplied button captions and a "don't prompt me again"
 * checkbox. Callers go through the static Show. Show builds the form, shows it modally centred on
 * the screen, and disposes it once the clicked button's result is returned. The checkbox writes
 * straight into the static ContinuePrompting, which every box in the process shares. Show never
 * reads that flag, so any caller that wants to skip the prompt must check it first.
 */
using System;
using System.Windows.Forms;
using CommonClasses;
using SharedObjects;

namespace APForms.Forms
{
    public class frmMessageBox : DevExpress.XtraEditors.XtraForm
    {
        private class frmMessageBoxSettings : FormSettings
        {
            public bool DontShowAgain { get; set; }
        }

        private frmMessageBoxSettings _settings;
        private System.ComponentModel.IContainer components;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnNo;
        private DevExpress.XtraEditors.SimpleButton btnYes;
        private DevExpress.XtraEditors.CheckEdit chkDontShowAgain;
        private DevExpress.XtraEditors.LabelControl lblMessage;
        private NotifyIcon notifyIcon1;

        /// <summary>
        /// Static, so every box shares one value for the life of the process. It stays true until
        /// some box's checkbox is checked.
        /// </summary>
        public static bool ContinuePrompting { get; private set; }

        /// <summary>
        /// The static constructor runs before any member of the class is used, so a caller that
        /// reads the flag before any box has been shown sees true.
        /// </summary>
        static frmMessageBox()
        {
            ContinuePrompting = true;
        }
        


        /// <summary>
        /// The constructor is private, so Show is the only way in. Titles and captions are set
        /// after InitializeComponent because the designer writes placeholder text.
        /// </summary>
        private frmMessageBox(string sTitle, string sMessage, string sYesButtonText, string sNoButtonText, string sCancelButtonText)
        {
            InitializeComponent();
            Icon = Globals.Favicon;
            Text = sTitle;
            lblMessage.Text = sMessage;
            btnYes.Text = sYesButtonText;
            btnNo.Text = sNoButtonText;
            btnCancel.Text = sCancelButtonText;
            _settings = new frmMessageBoxSettings();
        }

        /// <summary>
        /// Setting DialogResult on a form shown with ShowDialog closes it and hands that value back
        /// to Show.
        /// </summary>
        private void btnYes_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Yes;
        }

        private void btnNo_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.No;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

        public static DialogResult Show(string sTitle, string sMessage, string sYesButtonText, string sNoButtonText, string sCancelButtonText)
        {
            using (var fMessageBox = new frmMessageBox(sTitle, sMessage, sYesButtonText, sNoButtonText, sCancelButtonText)
            {
                StartPosition = FormStartPosition.CenterScreen
            })
            {
                return fMessageBox.ShowDialog();
            }
        }

        /// <summary>
        /// Unchecking sets the flag back to true. Whichever box was toggled last decides the shared
        /// value.
        /// </summary>
        private void chkDontShowAgain_CheckedChanged(object sender, EventArgs e)
        {
            ContinuePrompting = !chkDontShowAgain.Checked;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The form has no control box, so the title bar offers no close button.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnNo = new DevExpress.XtraEditors.SimpleButton();
            btnYes = new DevExpress.XtraEditors.SimpleButton();
            chkDontShowAgain = new DevExpress.XtraEditors.CheckEdit();
            lblMessage = new DevExpress.XtraEditors.LabelControl();
            notifyIcon1 = new NotifyIcon(components);
            ((System.ComponentModel.ISupportInitialize)chkDontShowAgain.Properties).BeginInit();
            SuspendLayout();
            // 
            // btnCancel
            // 
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.Location = new System.Drawing.Point(203, 132);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(89, 23);
            btnCancel.TabIndex = 1;
            btnCancel.Text = "simpleButton1";
            btnCancel.Click += new EventHandler(btnCancel_Click);
            // 
            // btnNo
            // 
            btnNo.Location = new System.Drawing.Point(108, 132);
            btnNo.Name = "btnNo";
            btnNo.Size = new System.Drawing.Size(89, 23);
            btnNo.TabIndex = 2;
            btnNo.Text = "simpleButton1";
            btnNo.Click += new EventHandler(btnNo_Click);
            // 
            // btnYes
            // 
            btnYes.Location = new System.Drawing.Point(12, 132);
            btnYes.Name = "btnYes";
            btnYes.Size = new System.Drawing.Size(89, 23);
            btnYes.TabIndex = 3;
            btnYes.Text = "simpleButton1";
            btnYes.Click += new EventHandler(btnYes_Click);
            // 
            // chkDontShowAgain
            // 
            chkDontShowAgain.Anchor = AnchorStyles.Top;
            chkDontShowAgain.Location = new System.Drawing.Point(12, 103);
            chkDontShowAgain.Name = "chkDontShowAgain";
            chkDontShowAgain.Properties.Caption = "Don't prompt me again";
            chkDontShowAgain.Size = new System.Drawing.Size(279, 19);
            chkDontShowAgain.TabIndex = 4;
            chkDontShowAgain.CheckedChanged += new EventHandler(chkDontShowAgain_CheckedChanged);
            // 
            // lblMessage
            // 
            lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            lblMessage.Location = new System.Drawing.Point(7, 12);
            lblMessage.MaximumSize = new System.Drawing.Size(314, 0);
            lblMessage.MinimumSize = new System.Drawing.Size(285, 85);
            lblMessage.Name = "lblMessage";
            lblMessage.Size = new System.Drawing.Size(285, 85);
            lblMessage.TabIndex = 5;
            lblMessage.Text = "labelControl1";
            // 
            // notifyIcon1
            // 
            notifyIcon1.Text = "notifyIcon1";
            notifyIcon1.Visible = true;
            // 
            // frmMessageBox
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(304, 160);
            ControlBox = false;
            Controls.Add(lblMessage);
            Controls.Add(chkDontShowAgain);
            Controls.Add(btnYes);
            Controls.Add(btnNo);
            Controls.Add(btnCancel);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Name = "frmMessageBox";
            Text = "frmMessageBox";
            ((System.ComponentModel.ISupportInitialize)chkDontShowAgain.Properties).EndInit();
            ResumeLayout(false);
        }
    }
}
