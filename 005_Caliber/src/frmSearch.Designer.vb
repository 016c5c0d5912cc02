<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.pnlSearchMain = New System.Windows.Forms.Panel
        Me.pbConfigure = New System.Windows.Forms.PictureBox
        Me.chkEverywhere = New ControlsLib.TGCheckBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.cboSearch = New ControlsLib.BMComboBox
        Me.txtSearch = New ControlsLib.DJTextBox
        Me.btnSearch = New ControlsLib.DJButton
        Me.bgw1 = New System.ComponentModel.BackgroundWorker
        Me.pnlSearchMain.SuspendLayout()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSearchMain
        '
        Me.pnlSearchMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlSearchMain.Controls.Add(Me.pbConfigure)
        Me.pnlSearchMain.Controls.Add(Me.chkEverywhere)
        Me.pnlSearchMain.Controls.Add(Me.pnlSearch)
        Me.pnlSearchMain.Controls.Add(Me.cboSearch)
        Me.pnlSearchMain.Controls.Add(Me.txtSearch)
        Me.pnlSearchMain.Controls.Add(Me.btnSearch)
        Me.pnlSearchMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchMain.MinimumSize = New System.Drawing.Size(436, 24)
        Me.pnlSearchMain.Name = "pnlSearchMain"
        Me.pnlSearchMain.Size = New System.Drawing.Size(470, 24)
        Me.pnlSearchMain.TabIndex = 10
        '
        'pbConfigure
        '
        Me.pbConfigure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbConfigure.BackColor = System.Drawing.Color.Transparent
        Me.pbConfigure.Image = CType(resources.GetObject("pbConfigure.Image"), System.Drawing.Image)
        Me.pbConfigure.Location = New System.Drawing.Point(365, 4)
        Me.pbConfigure.Name = "pbConfigure"
        Me.pbConfigure.Size = New System.Drawing.Size(16, 16)
        Me.pbConfigure.TabIndex = 66
        Me.pbConfigure.TabStop = False
        '
        'chkEverywhere
        '
        Me.chkEverywhere.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEverywhere.AutoSize = True
        Me.chkEverywhere.Checked = True
        Me.chkEverywhere.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEverywhere.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEverywhere.Location = New System.Drawing.Point(388, 1)
        Me.chkEverywhere.Name = "chkEverywhere"
        Me.chkEverywhere.Size = New System.Drawing.Size(80, 22)
        Me.chkEverywhere.TabIndex = 4
        Me.chkEverywhere.Text = "SEARCH" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "EVERYWHERE"
        Me.chkEverywhere.UseVisualStyleBackColor = False
        '
        'pnlSearch
        '
        Me.pnlSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearch.BackColor = System.Drawing.Color.White
        Me.pnlSearch.Location = New System.Drawing.Point(173, 3)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(147, 15)
        Me.pnlSearch.TabIndex = 1
        '
        'cboSearch
        '
        Me.cboSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSearch.FormattingEnabled = True
        Me.cboSearch.Location = New System.Drawing.Point(3, 1)
        Me.cboSearch.MaxDropDownItems = 17
        Me.cboSearch.Name = "cboSearch"
        Me.cboSearch.Size = New System.Drawing.Size(160, 21)
        Me.cboSearch.TabIndex = 0
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(165, 1)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(168, 21)
        Me.txtSearch.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(340, 1)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(21, 21)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'bgw1
        '
        Me.bgw1.WorkerSupportsCancellation = True
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(470, 24)
        Me.Controls.Add(Me.pnlSearchMain)
        Me.Name = "frmSearch"
        Me.Text = "Search"
        Me.pnlSearchMain.ResumeLayout(False)
        Me.pnlSearchMain.PerformLayout()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSearchMain As System.Windows.Forms.Panel
    Friend WithEvents chkEverywhere As ControlsLib.TGCheckBox
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents cboSearch As ControlsLib.BMComboBox
    Friend WithEvents txtSearch As ControlsLib.DJTextBox
    Friend WithEvents btnSearch As ControlsLib.DJButton
    Friend WithEvents bgw1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents pbConfigure As System.Windows.Forms.PictureBox
End Class
