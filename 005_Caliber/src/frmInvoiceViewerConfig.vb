' Dialog that loads an invoice viewer configuration object into its controls, lets the user edit
' it, and on Save writes the edited values back into that same object before serializing it to a
' binary file in the user settings folder. The constructor supplies the object, the Load handler
' copies its fields into the controls, and SaveSettings does the reverse mapping with the same
' codes. The caller reads IVC after the dialog closes with OK. Every handler follows one pattern:
' log entry, time the work, log and rethrow any fault, and log the elapsed time in Finally.
#Region " Namespace Imports "
Imports Caliber.Base
Imports ControlsLib
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports Caliber.Global
Imports Caliber.DataImport
#End Region

Public Class frmInvoiceViewerConfig

#Region "Member Variables"

    ''' <summary>
    ''' Config shared by the Load handler and SaveSettings; SaveSettings changes this instance in
    ''' place, so an object passed to the constructor carries the edits back to the caller.
    ''' </summary>
    Private curIVC As InvoiceViewerConfig

#End Region

#Region "Public Methods"
    Public Property IVC() As InvoiceViewerConfig
        Get
            Return curIVC
        End Get
        Set(ByVal Value As InvoiceViewerConfig)
            curIVC = Value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing argument is replaced with a fresh config, so IVC can only be Nothing at Load if
    ''' the setter was later given Nothing.
    ''' </summary>
    Public Sub New(ByVal ivc As InvoiceViewerConfig)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Me.curIVC = ivc
        If Me.curIVC Is Nothing Then
            Me.curIVC = New InvoiceViewerConfig()
        End If
    End Sub

    ''' <summary>
    ''' Needs an item selected in cboFilters, because SelectedItem is Nothing otherwise and ToString
    ''' fails.
    ''' </summary>
    Public ReadOnly Property SelectedFilter() As String
        Get
            Return Me.cboFilters.SelectedItem.ToString
        End Get
    End Property
#End Region

#Region "Private Methods"

    Private Sub frmInvoiceViewerConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", New Object() {sender, e}, False)

        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            Dim i As Integer
            ' Clearing first keeps the list from doubling if Load runs again; the IDs 0 to 6 are
            ' the values stored in FilterTypes.
            clstAssignTypes.Items.Clear()
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(0, "Manager"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(1, "Manager Assistant"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(2, "AR Contact"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(3, "AP Contact"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(4, "Delinquency Contact"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(5, "Architectural Contact"))
            clstAssignTypes.Items.Add(New SharedObjects.ComboObj(6, "Inspector"))
            If Not IVC Is Nothing Then
                cboFilters.SelectedItem = IVC.DefaultFilter
                ' SelectionType 0, 1 and 2 match the All, Since date and Since days radio buttons,
                ' the same mapping SaveSettings writes; any other value leaves the buttons as
                ' designed.
                If IVC.SelectionType = 0 Then
                    rAll.Checked = True
                    dpSince.Value = Today
                ElseIf IVC.SelectionType = 1 Then
                    rSince.Checked = True
                    dpSince.Value = IVC.SinceDate
                ElseIf IVC.SelectionType = 2 Then
                    rSinceDays.Checked = True
                    txtSinceDays.Text = CType(IVC.SinceDays, String)
                End If
                ' TurnOfAutoLoad is inverted, so a ticked box means auto-load is on.
                chkAutoLoad.Checked = IVC.TurnOfAutoLoad = False
                chkDontLoadhome.Checked = IVC.ExcludeHomeFromAutoLoad
                ' The enum value is used directly as the combo index, so the combo items must stay
                ' in the same order as InvSecondarySorts.
                cboSecondarySort.SelectedIndex = CInt(IVC.SecondarySort)
                chkFilterByAssignTypes.Checked = IVC.FilterByType
                ' Each item is ticked exactly when its ID is in FilterTypes, e.g. FilterTypes {0,
                ' 3} ticks Manager and AP Contact and clears the rest.
                For i = 0 To clstAssignTypes.Items.Count - 1
                    If IVC.FilterTypes.Contains(CType(clstAssignTypes.Items.Item(i), ComboObj).ID) Then
                        clstAssignTypes.SetItemChecked(i, True)
                    Else
                        clstAssignTypes.SetItemChecked(i, False)
                    End If
                Next
            Else
                ' Defaults used only when IVC was set to Nothing after construction.
                cboFilters.SelectedItem = "Ready to Pay"
                rAll.Checked = True
                dpSince.Value = Today
                chkAutoLoad.Checked = True
                cboSecondarySort.SelectedIndex = 0
            End If
        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub

    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", False)

        Dim myStream As FileStream = Nothing
        Dim x As ComboObj
        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            ' Guards against the setter having been given Nothing before Save.
            If IVC Is Nothing Then IVC = New InvoiceViewerConfig
            IVC.DefaultFilter = CType(cboFilters.SelectedItem, String)
            If rAll.Checked Then
                IVC.SelectionType = 0
            ElseIf rSince.Checked Then
                IVC.SelectionType = 1
            ElseIf rSinceDays.Checked Then
                IVC.SelectionType = 2
            End If
            ' Stores the inverse of the box, mirroring the Load handler.
            IVC.TurnOfAutoLoad = chkAutoLoad.Checked = False
            IVC.ExcludeHomeFromAutoLoad = chkDontLoadhome.Checked
            ' The picker value is kept only for the Since date choice; otherwise SinceDate is
            ' reset to today.
            If rSince.Checked = True Then
                IVC.SinceDate = dpSince.Value
            Else
                IVC.SinceDate = Today
            End If
            ' SinceDays is stored whatever option is chosen, so the text box value survives
            ' switching options.
            IVC.SinceDays = txtSinceDays.IntegerText

            IVC.SecondarySort = CType(cboSecondarySort.SelectedIndex, InvoiceViewerConfig.InvSecondarySorts)
            IVC.FilterByType = chkFilterByAssignTypes.Checked
            ' A new list replaces the old one, so unticked types drop out; ticked items are saved
            ' even while FilterByType is off and the list is disabled.
            IVC.FilterTypes = New ArrayList
            For Each x In clstAssignTypes.CheckedItems
                IVC.FilterTypes.Add(x.ID)
            Next

            ' FileMode.Create overwrites any earlier file; the folder path is joined by plain
            ' concatenation, so it must already end with a separator.
            myStream = New FileStream(gUserSettingsPath & "invconfig.bin", FileMode.Create)
            Dim bFormatter As New BinaryFormatter
            bFormatter.Serialize(myStream, IVC)
            ' Finally closes the stream again, which covers a failed Serialize; a second Close on
            ' a FileStream has no effect.
            myStream.Close()

        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            If myStream IsNot Nothing Then myStream.Close()
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", New Object() {sender, e}, False)

        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            SaveSettings()
            ' Set only after SaveSettings succeeds, so a failed save throws before the modal
            ' dialog closes with OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", New Object() {sender, e}, False)

        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            ' Closes the dialog without calling SaveSettings, so neither IVC nor the settings file
            ' changes.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub

    Private Sub frmInvoiceViewerConfig_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", New Object() {sender, e}, False)

        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            ' Fills the client area with the shared theme gradient on every repaint.
            ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub

    Private Sub chkFilterByAssignTypes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterByAssignTypes.CheckedChanged

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Invoice Viewer Configuration", New Object() {sender, e}, False)

        Dim myLoadStopwatch As New Stopwatch()
        myLoadStopwatch.Start()
        Try
            ' The type list is editable only while filtering by type is on; setting Checked in the
            ' Load handler raises this handler when the value changes.
            clstAssignTypes.Enabled = chkFilterByAssignTypes.Checked
        Catch Ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            myLoadStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myLoadStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Invoice Viewer Configuration")
        End Try
    End Sub
#End Region


End Class
