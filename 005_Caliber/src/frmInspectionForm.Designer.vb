<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInspectionForm
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInspectionForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpInspectionDate = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.dpInspectionTime = New ControlsLib.DJTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblEnteredBy = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNotes = New ControlsLib.BMMultiLineTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uDocs = New CaliberDocuments.ucDocuments()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date of Inspection:"
        '
        'dpInspectionDate
        '
        Me.dpInspectionDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpInspectionDate.Location = New System.Drawing.Point(7, 22)
        Me.dpInspectionDate.Name = "dpInspectionDate"
        Me.dpInspectionDate.Size = New System.Drawing.Size(112, 20)
        Me.dpInspectionDate.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(251, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Inspected By:"
        '
        'cboInspectors
        '
        Me.cboInspectors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInspectors.FormattingEnabled = True
        Me.cboInspectors.Location = New System.Drawing.Point(254, 22)
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Size = New System.Drawing.Size(173, 21)
        Me.cboInspectors.TabIndex = 3
        '
        'dpInspectionTime
        '
        Me.dpInspectionTime.CustomFormat = "hh:mm tt"
        Me.dpInspectionTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpInspectionTime.Location = New System.Drawing.Point(139, 22)
        Me.dpInspectionTime.Name = "dpInspectionTime"
        Me.dpInspectionTime.ShowUpDown = True
        Me.dpInspectionTime.Size = New System.Drawing.Size(97, 20)
        Me.dpInspectionTime.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(139, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Time of Inspection:"
        '
        'lblEnteredBy
        '
        Me.lblEnteredBy.AutoSize = True
        Me.lblEnteredBy.BackColor = System.Drawing.Color.Transparent
        Me.lblEnteredBy.Location = New System.Drawing.Point(251, 46)
        Me.lblEnteredBy.Name = "lblEnteredBy"
        Me.lblEnteredBy.Size = New System.Drawing.Size(66, 13)
        Me.lblEnteredBy.TabIndex = 5
        Me.lblEnteredBy.Text = "lblEnteredBy"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(353, 354)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(273, 354)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(7, 91)
        Me.txtNotes.MultiLine = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(420, 87)
        Me.txtNotes.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.uDocs)
        Me.Panel1.Location = New System.Drawing.Point(7, 195)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(420, 144)
        Me.Panel1.TabIndex = 83
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(3, 3)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(414, 138)
        Me.uDocs.TabIndex = 0
        Me.uDocs.ToolbarLocation = CaliberDocuments.ucDocuments.Locations.Top
        '
        'frmInspectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 389)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblEnteredBy)
        Me.Controls.Add(Me.dpInspectionTime)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboInspectors)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dpInspectionDate)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInspectionForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inspection Form"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dpInspectionDate As ControlsLib.BMDatePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboInspectors As ControlsLib.BMComboBox
    Friend WithEvents dpInspectionTime As ControlsLib.DJTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEnteredBy As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNotes As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ofd1 As OpenFileDialog
    Friend WithEvents uDocs As CaliberDocuments.ucDocuments
End Class
