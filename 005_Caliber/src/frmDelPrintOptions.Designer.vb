<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelPrintOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelPrintOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkGroup = New ControlsLib.TGCheckBox()
        Me.rdoPDF = New System.Windows.Forms.RadioButton()
        Me.rdoWord = New System.Windows.Forms.RadioButton()
        Me.txtFolderPath = New ControlsLib.DJTextBox()
        Me.Button3 = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolderPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(472, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Do you want delinquency letters to be saved as one PDF document or one Word docum" &
    "ent?"
        '
        'btnOK
        '
        Me.btnOK.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnOK.ImageIndex = 0
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageList = Me.ImageList1
        Me.btnOK.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomLeft
        Me.btnOK.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOK.Location = New System.Drawing.Point(387, 151)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 26)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "Continue"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "RightArrow.bmp")
        '
        'chkGroup
        '
        Me.chkGroup.AutoCheck = False
        Me.chkGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroup.Location = New System.Drawing.Point(12, 160)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroup.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroup.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkGroup.Properties.AutoHeight = False
        Me.chkGroup.Properties.Caption = "Sort Documents by Document Template"
        Me.chkGroup.Size = New System.Drawing.Size(215, 17)
        Me.chkGroup.TabIndex = 3
        Me.chkGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroup.UseVisualStyleBackColor = False
        '
        'rdoPDF
        '
        Me.rdoPDF.AutoSize = True
        Me.rdoPDF.BackColor = System.Drawing.Color.Transparent
        Me.rdoPDF.Checked = True
        Me.rdoPDF.Location = New System.Drawing.Point(26, 40)
        Me.rdoPDF.Name = "rdoPDF"
        Me.rdoPDF.Size = New System.Drawing.Size(95, 17)
        Me.rdoPDF.TabIndex = 4
        Me.rdoPDF.TabStop = True
        Me.rdoPDF.Text = "PDF Document"
        Me.rdoPDF.UseVisualStyleBackColor = False
        '
        'rdoWord
        '
        Me.rdoWord.AutoSize = True
        Me.rdoWord.BackColor = System.Drawing.Color.Transparent
        Me.rdoWord.Location = New System.Drawing.Point(26, 63)
        Me.rdoWord.Name = "rdoWord"
        Me.rdoWord.Size = New System.Drawing.Size(102, 17)
        Me.rdoWord.TabIndex = 5
        Me.rdoWord.Text = "Word Document"
        Me.rdoWord.UseVisualStyleBackColor = False
        '
        'txtFolderPath
        '
        Me.txtFolderPath.AcceptsReturn = False
        Me.txtFolderPath.AutoCompleteCustomSource = Nothing
        Me.txtFolderPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFolderPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFolderPath.Location = New System.Drawing.Point(12, 107)
        Me.txtFolderPath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.PasswordChar = ""
        Me.txtFolderPath.ShortCutsEnabled = False
        Me.txtFolderPath.Size = New System.Drawing.Size(430, 20)
        Me.txtFolderPath.TabIndex = 6
        Me.txtFolderPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Button3
        '
        Me.Button3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.ImageKey = ""
        Me.Button3.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Button3.Location = New System.Drawing.Point(448, 107)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(33, 21)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "..."
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Select Folder to Save Documents to:"
        '
        'frmDelPrintOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 184)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtFolderPath)
        Me.Controls.Add(Me.rdoWord)
        Me.Controls.Add(Me.rdoPDF)
        Me.Controls.Add(Me.chkGroup)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDelPrintOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Options"
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolderPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents chkGroup As ControlsLib.TGCheckBox
    Friend WithEvents rdoPDF As RadioButton
    Friend WithEvents rdoWord As RadioButton
    Friend WithEvents txtFolderPath As ControlsLib.DJTextBox
    Friend WithEvents Button3 As ControlsLib.DJButton
    Friend WithEvents Label2 As Label
    Friend WithEvents ImageList1 As ImageList
End Class
