Imports System.ComponentModel
Imports System.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayee
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        Logging.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), Reports.EventClass.EventLocation.AP, disposing)
        Dim t As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        Catch ex As Exception
            Logging.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            Logging.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, Reports.EventClass.EventLocation.AP)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New Container()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmPayee))
        btnSave = New ControlsLib.DJButton()
        ImageList1 = New ImageList(components)
        btnClose = New ControlsLib.DJButton()
        Label1 = New Label()
        Label53 = New Label()
        txtCountry = New ControlsLib.DJTextBox()
        txtZip = New ControlsLib.DJTextBox()
        Label50 = New Label()
        txtState = New ControlsLib.DJTextBox()
        Label51 = New Label()
        txtCity = New ControlsLib.DJTextBox()
        Label52 = New Label()
        txtAddress2 = New ControlsLib.DJTextBox()
        txtAddress1 = New ControlsLib.DJTextBox()
        Label54 = New Label()
        Label55 = New Label()
        txtName = New ControlsLib.DJTextBox()
        chkCurrent = New ControlsLib.TGCheckBox()
        cmbSelectedClient = New ControlsLib.BMComboBox()
        lblOPClient = New Label()
        SuspendLayout()
        ' 
        ' btnSave
        ' 
        btnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSave.BackColor = SystemColors.Control
        btnSave.ImageIndex = 0
        btnSave.ImageList = ImageList1
        btnSave.Location = New Point(124, 246)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(74, 27)
        btnSave.TabIndex = 9
        btnSave.Text = " Save"
        btnSave.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSave.UseVisualStyleBackColor = False
        ' 
        ' ImageList1
        ' 
        ImageList1.ImageStream = DirectCast(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        ImageList1.TransparentColor = Color.Black
        ImageList1.Images.SetKeyName(0, "Save.bmp")
        ImageList1.Images.SetKeyName(1, "delete.bmp")
        ImageList1.Images.SetKeyName(2, "Search.bmp")
        ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        ' 
        ' btnClose
        ' 
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.BackColor = SystemColors.Control
        btnClose.DialogResult = DialogResult.Cancel
        btnClose.ImageIndex = 8
        btnClose.ImageList = ImageList1
        btnClose.Location = New Point(204, 246)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(74, 27)
        btnClose.TabIndex = 10
        btnClose.Text = " Close"
        btnClose.TextImageRelation = TextImageRelation.ImageBeforeText
        btnClose.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(7, 11)
        Label1.Name = "Label1"
        Label1.Size = New Size(39, 13)
        Label1.TabIndex = 126
        Label1.Text = "Name:"
        ' 
        ' Label53
        ' 
        Label53.AutoSize = True
        Label53.BackColor = Color.Transparent
        Label53.Location = New Point(7, 97)
        Label53.Name = "Label53"
        Label53.Size = New Size(29, 13)
        Label53.TabIndex = 125
        Label53.Text = "City:"
        ' 
        ' txtCountry
        ' 
        txtCountry.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtCountry.Location = New Point(73, 181)
        txtCountry.Name = "txtCountry"
        txtCountry.Size = New Size(205, 20)
        txtCountry.TabIndex = 7
        ' 
        ' txtZip
        ' 
        txtZip.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtZip.Location = New Point(73, 152)
        txtZip.Name = "txtZip"
        txtZip.Size = New Size(130, 20)
        txtZip.TabIndex = 6
        ' 
        ' Label50
        ' 
        Label50.AutoSize = True
        Label50.BackColor = Color.Transparent
        Label50.Location = New Point(7, 185)
        Label50.Name = "Label50"
        Label50.Size = New Size(51, 13)
        Label50.TabIndex = 124
        Label50.Text = "Country:"
        ' 
        ' txtState
        ' 
        txtState.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtState.Location = New Point(73, 123)
        txtState.Name = "txtState"
        txtState.Size = New Size(130, 20)
        txtState.TabIndex = 5
        ' 
        ' Label51
        ' 
        Label51.AutoSize = True
        Label51.BackColor = Color.Transparent
        Label51.Location = New Point(7, 156)
        Label51.Name = "Label51"
        Label51.Size = New Size(56, 13)
        Label51.TabIndex = 123
        Label51.Text = "Zip Code:"
        ' 
        ' txtCity
        ' 
        txtCity.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtCity.Location = New Point(73, 94)
        txtCity.Name = "txtCity"
        txtCity.Size = New Size(205, 20)
        txtCity.TabIndex = 4
        ' 
        ' Label52
        ' 
        Label52.AutoSize = True
        Label52.BackColor = Color.Transparent
        Label52.Location = New Point(7, 127)
        Label52.Name = "Label52"
        Label52.Size = New Size(62, 13)
        Label52.TabIndex = 122
        Label52.Text = "State/Prov:"
        ' 
        ' txtAddress2
        ' 
        txtAddress2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtAddress2.Location = New Point(73, 65)
        txtAddress2.Name = "txtAddress2"
        txtAddress2.Size = New Size(205, 20)
        txtAddress2.TabIndex = 3
        ' 
        ' txtAddress1
        ' 
        txtAddress1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtAddress1.Location = New Point(73, 36)
        txtAddress1.Name = "txtAddress1"
        txtAddress1.Size = New Size(205, 20)
        txtAddress1.TabIndex = 2
        ' 
        ' Label54
        ' 
        Label54.AutoSize = True
        Label54.BackColor = Color.Transparent
        Label54.Location = New Point(7, 68)
        Label54.Name = "Label54"
        Label54.Size = New Size(60, 13)
        Label54.TabIndex = 121
        Label54.Text = "Address 2:"
        ' 
        ' Label55
        ' 
        Label55.AutoSize = True
        Label55.BackColor = Color.Transparent
        Label55.Location = New Point(7, 39)
        Label55.Name = "Label55"
        Label55.Size = New Size(60, 13)
        Label55.TabIndex = 120
        Label55.Text = "Address 1:"
        ' 
        ' txtName
        ' 
        txtName.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtName.Location = New Point(73, 8)
        txtName.Name = "txtName"
        txtName.Size = New Size(205, 20)
        txtName.TabIndex = 1
        ' 
        ' chkCurrent
        ' 
        chkCurrent.BackColor = Color.Transparent
        chkCurrent.CheckAlign = ContentAlignment.TopLeft
        chkCurrent.Location = New Point(10, 239)
        chkCurrent.Name = "chkCurrent"
        chkCurrent.Size = New Size(90, 35)
        chkCurrent.TabIndex = 8
        chkCurrent.Text = "Current Client Only"
        chkCurrent.TextAlign = ContentAlignment.TopLeft
        chkCurrent.UseVisualStyleBackColor = False
        ' 
        ' cmbSelectedClient
        ' 
        cmbSelectedClient.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSelectedClient.FormattingEnabled = True
        cmbSelectedClient.Location = New Point(73, 212)
        cmbSelectedClient.Name = "cmbSelectedClient"
        cmbSelectedClient.Size = New Size(205, 21)
        cmbSelectedClient.TabIndex = 127
        cmbSelectedClient.Visible = False
        ' 
        ' lblOPClient
        ' 
        lblOPClient.AutoSize = True
        lblOPClient.BackColor = Color.Transparent
        lblOPClient.Location = New Point(7, 217)
        lblOPClient.Name = "lblOPClient"
        lblOPClient.Size = New Size(40, 13)
        lblOPClient.TabIndex = 128
        lblOPClient.Text = "Client:"
        lblOPClient.Visible = False
        ' 
        ' frmPayee
        ' 
        AcceptButton = btnSave
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        CancelButton = btnClose
        ClientSize = New Size(286, 281)
        Controls.Add(chkCurrent)
        Controls.Add(txtName)
        Controls.Add(btnSave)
        Controls.Add(btnClose)
        Controls.Add(Label1)
        Controls.Add(Label53)
        Controls.Add(txtCountry)
        Controls.Add(txtZip)
        Controls.Add(Label50)
        Controls.Add(txtState)
        Controls.Add(Label51)
        Controls.Add(txtCity)
        Controls.Add(Label52)
        Controls.Add(txtAddress2)
        Controls.Add(txtAddress1)
        Controls.Add(Label54)
        Controls.Add(Label55)
        Controls.Add(lblOPClient)
        Controls.Add(cmbSelectedClient)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "frmPayee"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterParent
        Text = " Other Payee"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtCountry As ControlsLib.DJTextBox
    Friend WithEvents txtZip As ControlsLib.DJTextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtState As ControlsLib.DJTextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtCity As ControlsLib.DJTextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtAddress2 As ControlsLib.DJTextBox
    Friend WithEvents txtAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents chkCurrent As ControlsLib.TGCheckBox
    Friend WithEvents cmbSelectedClient As ControlsLib.BMComboBox
    Friend WithEvents lblOPClient As Label
End Class
