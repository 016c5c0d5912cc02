' Sets up a form for editing a delinquency stage. The constructor records the edit mode and
' process settings, fills the calculation-type choices, and loads the template list. Only after
' the lists are filled does it load the supplied stage. In client-override mode it hides the
' client-override button and changes the caption. LoadTemplates always puts a "[none]" entry with
' value 0 first and selects it, even when the query fails.
Imports Common_Objects
Imports SharedObjects.ValidationFunctions
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm

    Private mDelinquencyEditMode As AlmeVo.Enums.DelinquencyEditModes = AlmeVo.Enums.DelinquencyEditModes.Standard

    Public Sub New(ByVal dds As DelinquencyStage, mode As AlmeVo.Enums.DelinquencyEditModes, ByVal processName As String, ByVal bUseiColligo As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDelinquencyEditMode = mode
        mUseiColligo = bUseiColligo
        mProcessName = processName

        ' The calculation types are stored as ComboObj values 0 and 1. Selecting index 0 makes
        ' "Delinquency Open Amount" the default.
        Dim ccombo As New SharedObjects.ComboObj(0, "Delinquency Open Amount")
        Me.cmbCalculationTypes.Items.Add(ccombo)
        ccombo = New SharedObjects.ComboObj(1, "Total Open Amount")
        Me.cmbCalculationTypes.Items.Add(ccombo)

        Me.cmbCalculationTypes.SelectedIndex = 0

        LoadTemplates()
        mDS = dds
        ' With no stage passed in, the form keeps its default selections.
        If mDS IsNot Nothing Then
            LoadDelStage()
        End If

        If mDelinquencyEditMode = AlmeVo.Enums.DelinquencyEditModes.ClientOverride Then
            btnClientOverrides.Visible = False
            Me.Text = "Client Override Settings"
        End If
        Me.btnSave.Enabled = True
    End Sub

    Public Property DelStage As DelinquencyStage
        Get
            Return mDS
        End Get
        Set(ByVal value As DelinquencyStage)
            mDS = value
        End Set
    End Property

    Private Sub LoadTemplates()

        Dim ds As New DataSet
        Dim ErrorString As String = ""
        Dim lstitem As ListItem
        Dim nTemplateType As Common_Objects.Template.TemplateTypes = Common_Objects.Template.TemplateTypes.Delinquency
        Dim jsHoldSelect As String = ""

        Me.cboTemplates.Items.Clear()
        lstitem = New ListItem("[none]", 0)
        Me.cboTemplates.Items.Add(lstitem)

        ' The enum is concatenated into the EXEC text as its numeric value.
        jsHoldSelect = "EXEC LoadTemplates " & nTemplateType

        ' On failure, a message is shown and the list holds only "[none]".
        If Not DT.SelectFill(jsHoldSelect, "Tmp", ds, ErrorString) Then
            MsgBox("Error loading templates." & vbCrLf & ErrorString, MsgBoxStyle.Exclamation, gBrandName)
            Me.cboTemplates.SelectedIndex = 0
            Exit Sub
        End If

        Dim dr As DataRow
        For Each dr In ds.Tables("Tmp").Rows
            lstitem = New ListItem(sNull(dr("Name")), iNull(dr("TemplateID")))
            Me.cboTemplates.Items.Add(lstitem)
        Next

        Me.cboTemplates.SelectedIndex = 0

    End Sub

End Class
