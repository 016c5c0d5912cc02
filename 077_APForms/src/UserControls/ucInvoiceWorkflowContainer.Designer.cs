namespace APForms.UserControls
{
    partial class ucInvoiceWorkflowContainer
    {
        private System.ComponentModel.IContainer components = null;

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.pnlSteps = new DevExpress.XtraEditors.PanelControl();
            this.pnlLoading = new DevExpress.XtraEditors.PanelControl();
            this.lblMessage = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.pnlSteps)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlLoading)).BeginInit();
            this.pnlLoading.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlSteps
            // 
            this.pnlSteps.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pnlSteps.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnlSteps.Location = new System.Drawing.Point(3, 3);
            this.pnlSteps.Name = "pnlSteps";
            this.pnlSteps.Size = new System.Drawing.Size(316, 350);
            this.pnlSteps.TabIndex = 0;
            this.pnlSteps.Visible = false;
            // 
            // pnlLoading
            // 
            this.pnlLoading.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pnlLoading.Controls.Add(this.lblMessage);
            this.pnlLoading.Location = new System.Drawing.Point(3, 3);
            this.pnlLoading.Name = "pnlLoading";
            this.pnlLoading.Size = new System.Drawing.Size(316, 350);
            this.pnlLoading.TabIndex = 1;
            // 
            // lblMessage
            // 
            this.lblMessage.Location = new System.Drawing.Point(5, 5);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(175, 13);
            this.lblMessage.TabIndex = 0;
            this.lblMessage.Text = "Select a Client to load the Workflow.";
            // 
            // ucInvoiceWorkflowContainer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlSteps);
            this.Controls.Add(this.pnlLoading);
            this.Name = "ucInvoiceWorkflowContainer";
            this.Size = new System.Drawing.Size(322, 356);
            ((System.ComponentModel.ISupportInitialize)(this.pnlSteps)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlLoading)).EndInit();
            this.pnlLoading.ResumeLayout(false);
            this.pnlLoading.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        private DevExpress.XtraEditors.PanelControl pnlSteps;
        private DevExpress.XtraEditors.PanelControl pnlLoading;
        private DevExpress.XtraEditors.LabelControl lblMessage;
    }
}
