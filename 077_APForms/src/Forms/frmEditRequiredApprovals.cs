/*
 * A modal dialog that changes one workflow stage of an invoice. The constructor fills the checkbox
 * and the spin box from the stage. Save writes them back into that same stage object, and Cancel
 * leaves it untouched. Reset, after a Yes/No confirmation, only raises RestoreDefault and closes
 * with OK, so a caller that gets OK must check RestoreDefault before using Stage.
 */
using System;
using System.Windows.Forms;
using SharedObjects;

namespace APForms.Forms
{
    public class frmEditRequiredApprovals : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// This holds the caller's own instance. Save changes it in place, and Stage returns this
        /// same reference.
        /// </summary>
        private Abstracts.AP.APStageAbs _stage;
        private System.ComponentModel.IContainer components;
        private DevExpress.XtraEditors.SpinEdit txtNumApprovers;
        private DevExpress.XtraEditors.CheckEdit chkEnableApproval;
        private DevExpress.XtraEditors.LabelControl lblNumApprovers;
        private DevExpress.XtraEditors.SimpleButton btnSave;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnResetToDefault;
        public Abstracts.AP.APStageAbs Stage => _stage;
        /// <summary>
        /// When this is true the stage has not been changed. The form still returns OK.
        /// </summary>
        public bool RestoreDefault { get; private set; }

        public frmEditRequiredApprovals(Abstracts.AP.APWorkFlowProcessAbs oWorkflowProcess, Abstracts.AP.APStageAbs oStage)
        {
            _stage = oStage;
            InitializeComponent();
            Icon = Globals.Favicon;
            chkEnableApproval.Checked = !_stage.ManuallyDisabled;
            chkEnableApproval.Text = "Enable " + _stage.StageName + " for this Invoice";
            // Reset can be used only when the workflow process has a nonzero ParentID.
            btnResetToDefault.Enabled = oWorkflowProcess.ParentID != 0;
            txtNumApprovers.Value = _stage.ActionCount;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            // Both flags are taken from the one checkbox, so they always end up opposite to each
            // other.
            _stage.ManuallyDisabled = !chkEnableApproval.Checked;
            _stage.IsActive = chkEnableApproval.Checked;
            // The spin box takes whole numbers from 1 to 100, so casting its decimal value to int
            // loses nothing.
            _stage.ActionCount = (int)txtNumApprovers.Value;
            DialogResult = DialogResult.OK;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

        private void btnResetToDefault_Click(object sender, EventArgs e)
        {
            // If the user answers No, DialogResult is left unset and the dialog stays open.
            var d = DevExpress.XtraEditors.XtraMessageBox.Show("This will reset the entire workflow to the default. Are you sure you want to continue?",
                "Confirm Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (d == DialogResult.Yes)
            {
                RestoreDefault = true;
                DialogResult = DialogResult.OK;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            txtNumApprovers = new DevExpress.XtraEditors.SpinEdit();
            chkEnableApproval = new DevExpress.XtraEditors.CheckEdit();
            lblNumApprovers = new DevExpress.XtraEditors.LabelControl();
            btnSave = new DevExpress.XtraEditors.SimpleButton();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnResetToDefault = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)txtNumApprovers.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkEnableApproval.Properties).BeginInit();
            SuspendLayout();
            // 
            // txtNumApprovers
            // 
            txtNumApprovers.EditValue = 1m;
            txtNumApprovers.Location = new System.Drawing.Point(155, 44);
            txtNumApprovers.Name = "txtNumApprovers";
            txtNumApprovers.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[]
            {
                new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)
            });
            txtNumApprovers.Properties.IsFloatValue = false;
            txtNumApprovers.Properties.Mask.EditMask = "N00";
            txtNumApprovers.Properties.MaxValue = 100m;
            txtNumApprovers.Properties.MinValue = 1m;
            txtNumApprovers.Size = new System.Drawing.Size(45, 20);
            txtNumApprovers.TabIndex = 0;
            // 
            // chkEnableApproval
            // 
            chkEnableApproval.Location = new System.Drawing.Point(13, 13);
            chkEnableApproval.Name = "chkEnableApproval";
            chkEnableApproval.Properties.Caption = "checkEdit1";
            chkEnableApproval.Size = new System.Drawing.Size(187, 19);
            chkEnableApproval.TabIndex = 1;
            // 
            // lblNumApprovers
            // 
            lblNumApprovers.Location = new System.Drawing.Point(32, 47);
            lblNumApprovers.Name = "lblNumApprovers";
            lblNumApprovers.Size = new System.Drawing.Size(107, 13);
            lblNumApprovers.TabIndex = 2;
            lblNumApprovers.Text = "Number of Approvers:";
            // 
            // btnSave
            // 
            btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16";
            btnSave.Location = new System.Drawing.Point(125, 90);
            btnSave.Name = "btnSave";
            btnSave.Size = new System.Drawing.Size(75, 23);
            btnSave.TabIndex = 3;
            btnSave.Text = "Save";
            btnSave.Click += new EventHandler(btnSave_Click);
            // 
            // btnCancel
            // 
            btnCancel.ImageOptions.ImageUri.Uri = "Close;Size16x16";
            btnCancel.Location = new System.Drawing.Point(206, 90);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(75, 23);
            btnCancel.TabIndex = 4;
            btnCancel.Text = "Cancel";
            btnCancel.Click += new EventHandler(btnCancel_Click);
            // 
            // btnResetToDefault
            // 
            btnResetToDefault.ImageOptions.ImageUri.Uri = "Reset;Size16x16";
            btnResetToDefault.Location = new System.Drawing.Point(206, 41);
            btnResetToDefault.Name = "btnResetToDefault";
            btnResetToDefault.Size = new System.Drawing.Size(75, 23);
            btnResetToDefault.TabIndex = 5;
            btnResetToDefault.Text = "Reset";
            btnResetToDefault.Click += new EventHandler(btnResetToDefault_Click);
            // 
            // frmEditRequiredApprovals
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(288, 122);
            Controls.Add(btnResetToDefault);
            Controls.Add(btnCancel);
            Controls.Add(btnSave);
            Controls.Add(lblNumApprovers);
            Controls.Add(chkEnableApproval);
            Controls.Add(txtNumApprovers);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Name = "frmEditRequiredApprovals";
            StartPosition = FormStartPosition.CenterParent;
            Text = "Approval Override";
            ((System.ComponentModel.ISupportInitialize)txtNumApprovers.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkEnableApproval.Properties).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
