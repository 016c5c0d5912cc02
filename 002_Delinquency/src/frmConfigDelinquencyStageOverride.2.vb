' Sets up a form for editing one delinquency stage's override settings for a client. The
' constructors store the stage, client ID, process name and a flag, and show the stage in the
' header label. The load handler fills a fixed calculation-type list, then the template list and
' the stage's fee overrides from stored procedures, in that order.
Imports Common_Objects
Imports System.Data.SqlClient
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid

Partial Public Class frmConfigDelinquencyStageOverride
    Inherits DevExpress.XtraEditors.XtraForm

    Private mClientID As Int32 = 0
    ''' <summary>
    ''' The four-argument constructor leaves this default in place, so that path always edits in
    ''' Stage mode.
    ''' </summary>
    Private mEditMode As Enums.DelinquencyEditModes = Enums.DelinquencyEditModes.Stage
    Private mProcessName As String = ""


    Sub New(ByVal ds As DelinquencyStage, ByVal em As Enums.DelinquencyEditModes, iClientID As Integer, processName As String, bUseiColligo As Boolean)
        'Default mode is DelinquencyStage
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mEditMode = em
        mDelS = ds
        mClientID = iClientID
        mUseiColligo = bUseiColligo
        mProcessName = processName
        ' For example, code "A1" and name "Late" give "A1 - Late". An empty code gives just the
        ' name, with no dangling separator.
        lblNotificationProcess.Text = mDelS.StageCode & IIf(mDelS.StageCode = "", "", " - ") & mDelS.StageName
        btnSave.Enabled = True
        ' Only this constructor retitles the form for ClientDefault mode and hides Reset.
        If (mEditMode = Enums.DelinquencyEditModes.ClientDefault) Then
            Me.Text = "Client Override Settings"
        End If
        btnReset.Visible = False
    End Sub

    Sub New(ByVal ds As DelinquencyStage, iClientID As Integer, processName As String, bUseiColligo As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mDelS = ds
        mClientID = iClientID
        mUseiColligo = bUseiColligo
        mProcessName = processName
        lblNotificationProcess.Text = mDelS.StageCode & IIf(mDelS.StageCode = "", "", " - ") & mDelS.StageName
        btnSave.Enabled = True


    End Sub


    Private Sub frmConfigDelinquencyStageOverride_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim Obj As ComboObj
        Obj = New ComboObj(0, "Delinquency Open Amount") : cmbCalculationTypes.Items.Add(Obj)
        Obj = New ComboObj(1, "Total Open Amount") : cmbCalculationTypes.Items.Add(Obj)
        ' The ComboObj ids are 0 and 1, so index 0 preselects "Delinquency Open Amount".
        cmbCalculationTypes.SelectedIndex = 0

        ' These calls run in this fixed order on every load, before Save is re-enabled.
        LoadTemplates()
        LoadFeeOverrides()
        LoadStageDetails(False)
        btnSave.Enabled = True
    End Sub

    Private Sub LoadTemplates()
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim Obj As ListItem
        Dim DocType As Common_Objects.Template.TemplateTypes

        DocType = DirectCast(Template.TemplateTypes.Delinquency, Common_Objects.Template.TemplateTypes)

        cboTemplates.Items.Clear()
        ' "[none]" with ID 0 is added first, so index 0 is a valid selection even when the query
        ' fails.
        Obj = New ListItem("[none]", 0)
        cboTemplates.Items.Add(Obj)

        sSQL = "EXEC LoadTemplates " & iNull(DocType, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "Tmp", ds, sError) Then
            MsgBox("Error loading templates." & vbCrLf & sError, MsgBoxStyle.Exclamation, gBrandName)
            cboTemplates.SelectedIndex = 0
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("Tmp").Rows
            Obj = New ListItem(sNull(dr("Name"), 0, True), iNull(dr("TemplateID"), 0, True))
            cboTemplates.Items.Add(Obj)
        Next
        cboTemplates.SelectedIndex = 0
    End Sub

    Private Sub LoadFeeOverrides()
        Dim sSelect As String = ""
        Dim ds As New DataSet
        Dim sError As String = ""
        sSelect = "EXEC [LoadDelinquencyStageFeeOverrides] " & iNull(mDelS.StageID, 1, True) & "," & iNull(mClientID, 1, True)
        If Not Globals.DT.SelectFill(sSelect, "FeeOverrides", ds, sError) Then
            MsgBox("Error loading fee overrides." & vbCrLf & sError, MsgBoxStyle.Exclamation, gBrandName)
            ' On failure the stage's existing fee override list is left untouched.
            Exit Sub
        End If
        ' The list is replaced rather than appended to, so repeated loads cannot duplicate
        ' entries; each returned row becomes one DelinquencyFeeOverride.
        mDelS.DelinquencyFeeOverrides = New System.Collections.ArrayList

        For Each dr As DataRow In ds.Tables("FeeOverrides").Rows
            Dim dsfo As New DelinquencyFeeOverride(dr)
            mDelS.DelinquencyFeeOverrides.Add(dsfo)
        Next
    End Sub


End Class
