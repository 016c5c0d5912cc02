' Modal dialog that collects ACH file options: a country bank format, an effective date, and
' either an end date or no end limit. The constructor sets both dates to today and preselects the
' country item whose ID equals the format passed in. The caller shows the form, checks
' DialogResult (OK from Continue, Cancel from Cancel), and then reads BankFType, ACHEffectiveDate
' and ACHEndDate. Every event handler uses the same logging wrapper: it logs entry, starts a
' stopwatch, logs and rethrows any exception, and logs the elapsed milliseconds in Finally.
Imports System.Reflection
Imports SharedObjects
Imports ToolTips

Public Class frmACHTimeOptions

    Dim mPaymentStyle As Boolean = False

#Region " Sub New "

    Public Sub New(ByVal cf As AlmeVo.Enums.BankFormatTypes)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        Me.btnSave.Text = "Continue"
        Me.btnSave.Enabled = True
        ' The end date picker starts enabled whatever the radio buttons show, and stays that way
        ' until a CheckedChanged event on rIncludeAll or rEndDate resets it.
        Me.dtpACHEndDate.Enabled = True
        dtpACHEndDate.Value = Date.Today
        Me.dtpEffectiveDate.Value = Date.Today

        ' Item IDs must match the underlying BankFormatTypes values, because the loop below and
        ' BankFType convert between the two directly.
        cmbCountry.Properties.Items.Add(New ComboObj(CInt(0), "US"))
        cmbCountry.Properties.Items.Add(New ComboObj(CInt(1), "CA"))

        ' The loop compares each item's integer ID with the enum. For example, a format whose
        ' value is 1 selects "CA". If no ID matches, nothing is selected.
        For Each c As ComboObj In cmbCountry.Properties.Items
            If c.ID = cf Then
                cmbCountry.SelectedItem = c
                Exit For
            End If
        Next

    End Sub

#End Region

#Region " Button Code "

    ''' <summary>
    ''' Returns the selected Bank Format
    ''' </summary>
    Public ReadOnly Property BankFType() As AlmeVo.Enums.BankFormatTypes
        Get
            ' With no selection, the format with value 0 is returned, which is the same ID as the
            ' "US" item.
            If cmbCountry.SelectedItem IsNot Nothing Then
                Return CType(CType(cmbCountry.SelectedItem, ComboObj).ID, AlmeVo.Enums.BankFormatTypes)
            Else
                Return CType(0, AlmeVo.Enums.BankFormatTypes)
            End If
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Setting DialogResult on a form shown with ShowDialog closes it and returns this
            ' value to the caller.
            DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons, so a change to either one sets the picker's enabled
    ''' state from rEndDate.Checked alone.
    ''' </summary>
    Private Sub rEndDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rIncludeAll.CheckedChanged, rEndDate.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.rEndDate.Checked Then
                Me.dtpACHEndDate.Enabled = True
            Else
                Me.dtpACHEndDate.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    Public ReadOnly Property ACHEndDate() As System.DateTime
        Get
            ' The chosen day is stretched to 23:59:59, so an inclusive comparison still counts
            ' anything earlier on that day.
            If Me.rEndDate.Checked Then
                Dim d As Date = Me.dtpACHEndDate.Value
                Return New Date(d.Year, d.Month, d.Day, 23, 59, 59)
            Else
                ' If the end date radio is not checked, a fixed far-future date serves as the
                ' bound, so every later date passes the check.
                Return New Date(2100, 1, 1)
            End If
        End Get
    End Property

    Public ReadOnly Property ACHEffectiveDate() As System.DateTime
        Get
            Dim d As Date = Me.dtpEffectiveDate.Value
            ' The effective date is also set to 23:59:59, and only its day part comes from the
            ' picker.
            Return New Date(d.Year, d.Month, d.Day, 23, 59, 59)
        End Get
    End Property

    Private Sub frmACHTimeOptios_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The gradient covers the whole client rectangle on each repaint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    'Help tool tips
    Private Sub pbHelpEmailSettings_Click(sender As Object, e As EventArgs) Handles pbHelpEmailSettings.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The clicked control is passed as sender, so the tooltip is shown for that help icon.
            ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

#End Region

End Class
