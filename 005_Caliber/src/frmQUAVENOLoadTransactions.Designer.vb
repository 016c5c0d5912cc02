<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQUAVENOLoadTransactions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQUAVENOLoadTransactions))
        Me.Label1 = New System.Windows.Forms.Label
        Me.calFrom = New ControlsLib.DJCalendar
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.calTo = New ControlsLib.DJCalendar
        Me.btnContinue = New ControlsLib.DJButton
        Me.btnCancel = New ControlsLib.DJButton
        CType(Me.calFrom.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calTo.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(624, 75)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'calFrom
        '
        Me.calFrom.AllowAnimatedContentChange = True
        Me.calFrom.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.calFrom.FastNavigationStep = 1
        Me.calFrom.FocusedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calFrom.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.False
        Me.calFrom.HighlightTodayCellWhenSelected = False
        Me.calFrom.Location = New System.Drawing.Point(30, 103)
        Me.calFrom.Name = "calFrom"
        Me.calFrom.RangeMaxDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.calFrom.SelectedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calFrom.SelectedDates = CType(resources.GetObject("calFrom.SelectedDates"), System.Collections.ArrayList)
        Me.calFrom.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.True
        Me.calFrom.Size = New System.Drawing.Size(286, 227)
        Me.calFrom.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(27, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "From Date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(319, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "To Date:"
        '
        'calTo
        '
        Me.calTo.AllowAnimatedContentChange = True
        Me.calTo.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.calTo.FastNavigationStep = 1
        Me.calTo.FocusedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calTo.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.False
        Me.calTo.HighlightTodayCellWhenSelected = False
        Me.calTo.Location = New System.Drawing.Point(322, 103)
        Me.calTo.Name = "calTo"
        Me.calTo.RangeMaxDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.calTo.SelectedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calTo.SelectedDates = CType(resources.GetObject("calTo.SelectedDates"), System.Collections.ArrayList)
        Me.calTo.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.True
        Me.calTo.Size = New System.Drawing.Size(286, 227)
        Me.calTo.TabIndex = 3
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.ImageKey = ""
        Me.btnContinue.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnContinue.Location = New System.Drawing.Point(480, 348)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 5
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(561, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmQUAVENOLoadTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 383)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.calTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.calFrom)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQUAVENOLoadTransactions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load DataVault Transactions"
        CType(Me.calFrom.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calTo.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents calFrom As ControlsLib.DJCalendar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents calTo As ControlsLib.DJCalendar
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
