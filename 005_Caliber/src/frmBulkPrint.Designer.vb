<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkPrint
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.chkBulkPrintMode = New ControlsLib.TGCheckBox()
        Me.btnPrint = New ControlsLib.DJButton()
        Me.chkPrintLabels = New ControlsLib.TGCheckBox()
        Me.chkShowWhenDone = New ControlsLib.TGCheckBox()
        Me.chkOneWordDoc = New ControlsLib.TGCheckBox()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        CType(Me.chkBulkPrintMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBulkPrintMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowWhenDone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowWhenDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOneWordDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOneWordDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBulkPrintMode
        '
        Me.chkBulkPrintMode.AutoCheck = False
        Me.chkBulkPrintMode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBulkPrintMode.Location = New System.Drawing.Point(4, 4)
        Me.chkBulkPrintMode.Name = "chkBulkPrintMode"
        Me.chkBulkPrintMode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBulkPrintMode.Properties.Appearance.Options.UseBackColor = True
        Me.chkBulkPrintMode.Properties.Caption = "Bulk Print Mode"
        Me.chkBulkPrintMode.Size = New System.Drawing.Size(101, 19)
        Me.chkBulkPrintMode.TabIndex = 0
        Me.chkBulkPrintMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBulkPrintMode.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.Enabled = False
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageKey = ""
        Me.btnPrint.Location = New System.Drawing.Point(14, 108)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(120, 27)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "Send Checked Items"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'chkPrintLabels
        '
        Me.chkPrintLabels.AutoCheck = False
        Me.chkPrintLabels.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.Location = New System.Drawing.Point(4, 27)
        Me.chkPrintLabels.Name = "chkPrintLabels"
        Me.chkPrintLabels.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintLabels.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintLabels.Properties.Caption = "Print Labels"
        Me.chkPrintLabels.Size = New System.Drawing.Size(81, 19)
        Me.chkPrintLabels.TabIndex = 3
        Me.chkPrintLabels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.UseVisualStyleBackColor = False
        '
        'chkShowWhenDone
        '
        Me.chkShowWhenDone.AutoCheck = False
        Me.chkShowWhenDone.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowWhenDone.Enabled = False
        Me.chkShowWhenDone.Location = New System.Drawing.Point(33, 73)
        Me.chkShowWhenDone.Name = "chkShowWhenDone"
        Me.chkShowWhenDone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowWhenDone.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowWhenDone.Properties.Caption = "Show when done"
        Me.chkShowWhenDone.Size = New System.Drawing.Size(109, 19)
        Me.chkShowWhenDone.TabIndex = 7
        Me.chkShowWhenDone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowWhenDone.UseVisualStyleBackColor = False
        '
        'chkOneWordDoc
        '
        Me.chkOneWordDoc.AutoCheck = False
        Me.chkOneWordDoc.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOneWordDoc.Location = New System.Drawing.Point(4, 50)
        Me.chkOneWordDoc.Name = "chkOneWordDoc"
        Me.chkOneWordDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOneWordDoc.Properties.Appearance.Options.UseBackColor = True
        Me.chkOneWordDoc.Properties.Caption = "Print to one Word document"
        Me.chkOneWordDoc.Size = New System.Drawing.Size(159, 19)
        Me.chkOneWordDoc.TabIndex = 6
        Me.chkOneWordDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOneWordDoc.UseVisualStyleBackColor = False
        '
        'sfd
        '
        Me.sfd.DefaultExt = "doc"
        Me.sfd.Filter = "Microsoft Word documents (.doc, .docx)|*.doc;*.docx"
        Me.sfd.Title = "Save as One Word Document"
        '
        'frmBulkPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.chkShowWhenDone)
        Me.Controls.Add(Me.chkOneWordDoc)
        Me.Controls.Add(Me.chkPrintLabels)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.chkBulkPrintMode)
        Me.Name = "frmBulkPrint"
        Me.Size = New System.Drawing.Size(186, 312)
        CType(Me.chkBulkPrintMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBulkPrintMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowWhenDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowWhenDone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOneWordDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOneWordDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkBulkPrintMode As ControlsLib.TGCheckBox
    Friend WithEvents btnPrint As ControlsLib.DJButton
    Friend WithEvents chkPrintLabels As ControlsLib.TGCheckBox
    Friend WithEvents chkShowWhenDone As ControlsLib.TGCheckBox
    Friend WithEvents chkOneWordDoc As ControlsLib.TGCheckBox
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
End Class
