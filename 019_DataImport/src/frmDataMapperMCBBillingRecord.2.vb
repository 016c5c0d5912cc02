' Constructor for a DevExpress form that maps imported columns onto billing records for one
' client. It stores the client id and two mode flags, adds a solid magenta bitmap to the imgLocks
' image list, and then loads lookups from the database. The active import definitions go into
' mArImportDefinitions. The active import types for this form's base type go into mDTType and then
' into cmbImporttype. If a query fails, a message box is shown and the constructor exits early,
' which leaves the later lists and the combo empty.
Imports ControlsLib
Imports DevExpress.XtraEditors.Repository

Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents bwSaveProcess As System.ComponentModel.BackgroundWorker

#Region " Private Variables "

    Private mRectWid As Integer = 6
    Private mRectHt As Integer = 16
    Private mCenterX As Integer = 0
    Private mCenterIncrement As Integer = 0
    Private mLinkCount As Integer = 0
    Private mHighlightPen As New Pen(Color.Blue, 2)
    Private mSelCenterX As Integer = 0
    Private mArImportDefinitions As New ArrayList()

    'show open and save ,options
    Private mbForceSelect As Boolean = True  'force people to pick an option
    Private mBaseImportType As Globals.ImportTypes = Globals.ImportTypes.MCBBillingRecords


    Private mSingleUse As Boolean = False   'tracks if opened from single entity view
    Private mMultipleImportBilling As Boolean = False

    Private RepositoryItems As New Dictionary(Of String, RepositoryItemLookUpEdit)


    Private ReadOnly MUST_HAVE_ONE_OF_THESE As New List(Of String) From {
             "ClientCode",
             "ClientName"
         }
    Private proccessError As Boolean = False
    Private errorDetail As String = CStr(False)

#End Region

    Public Sub New(clientid As Integer, SingleUse As Boolean, multipleimport As Boolean)
        Dim strSql As String = ""

        ' The client id and both flags are stored before InitializeComponent, so they are already
        ' set when the designer code runs.
        Me.mCorporateAccountingClient = clientid

        mSingleUse = SingleUse
        mMultipleImportBilling = multipleimport


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'set the base type
        '-----------
        Me.mBaseImportType = Globals.ImportTypes.MCBBillingRecords

        'Build a gray list 
        '-----------------------------
        Dim T As Exception
        ' Any exception from building the bitmap is caught into T and not rethrown, so a drawing
        ' failure does not stop the database loading below.
        Try
            Dim bm As New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(bm)
            ' Paints the whole 32x32 bitmap magenta before it is added as one more image in
            ' imgLocks.
            g.FillRectangle(Brushes.Magenta, 0, 0, bm.Width, bm.Height)
            g.Dispose()
            imgLocks.Images.Add(bm)
        Catch ex As Exception
            T = ex
        End Try
        '-------------------------

        'fetch the import types
        '-----------------------
        Dim strError As String = ""
        Dim dT As New DataTable()

        'get import definitions first
        strSql = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & AlmeVo.xNullFunctions.iNull(Me.mBaseImportType, 1, True)
        ' SelectFillTable returns False on failure and puts the message in strError. The
        ' constructor then stops, so no definitions or types are loaded.
        If Not Globals.DT.SelectFillTable(strSql, dT, strError, "ImportDefinitions") Then
            MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'load the array of import definitions
        '------------------------------------------
        For Each dr As DataRow In dT.Rows
            Dim definition As New ImportDefinition()
            definition.ImportDefinitionName = AlmeVo.xNullFunctions.sNull(dr("DefinitionName"), 0, True)
            definition.ImportDefinitionID = CInt(AlmeVo.xNullFunctions.iNull(dr("ImportDefinitionID"), 0, True))
            ' Each definition keeps only its name and id. Both values pass through the
            ' xNullFunctions helpers before use.
            Me.mArImportDefinitions.Add(definition)
        Next dr


        ' Uses the same active-row filter on IsDeleted and the same ImportTypeEnum value as the
        ' definitions query, but fills the mDTType field so the type rows outlive the constructor.
        strSql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & AlmeVo.xNullFunctions.iNull(Me.mBaseImportType, 1, True)

        If Not Globals.DT.SelectFillTable(strSql, mDTType, strError, "ImportTypes") Then
            MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        '----------------
        'if no definitions were found then force creation 
        '   of our default definitions
        '------------------------------
        If mDTType.Rows.Count = 0 Then
            ' The second argument is False here, because mBaseImportType was set to
            ' MCBBillingRecords just above.
            If Not Globals.DT.InsertInitialImportData(strError, Me.mBaseImportType = Globals.ImportTypes.Vendors) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'retrieve them again...
            strSql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & AlmeVo.xNullFunctions.iNull(Me.mBaseImportType, 1, True)
            ' Refills mDTType after seeding. If this query still returns no rows, the combo simply
            ' stays empty and no error is shown.
            If Not Globals.DT.SelectFillTable(strSql, mDTType, strError, "ImportTypes") Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If

        '----------------------
        'add them to the combo
        Dim typeRow As DataRow
        ' An empty filter selects every row, sorted by ImportTypeName. For example, rows named
        ' "Invoices" and "Billing" are added as Billing, then Invoices.
        For Each typeRow In mDTType.Select("", "ImportTypeName")
            ' The stored enum integer is cast back to Globals.ImportTypes, so each combo item
            ' carries its name, id, table, identity field and type.
            Dim typeItem As New ImportTypeObject(AlmeVo.xNullFunctions.sNull(typeRow("ImportTypeName"), 0, True), CInt(AlmeVo.xNullFunctions.iNull(typeRow("ImportTypeID"), 0, True)), AlmeVo.xNullFunctions.sNull(typeRow("TableName"), 0, True), AlmeVo.xNullFunctions.sNull(typeRow("IdentityField"), 0, True), CType(CInt(AlmeVo.xNullFunctions.iNull(typeRow("ImportTypeEnum"), 0, True)), Globals.ImportTypes))
            cmbImporttype.Items.Add(typeItem)
        Next typeRow


    End Sub
End Class
