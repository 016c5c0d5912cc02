' Shows one lockbox record beside a searchable contact grid so the user can tie the payment to an
' account. On load the search data is fetched first; then the record's check images come from the
' LockboxCheckResource API when BankDataType is 0, or its ExtraData text is shown when it is 1.
' Typing in txtSearch filters the grid. Choosing a row stores AccountNumber, UnitAccountID and the
' row's ClientID and returns OK. Skip and Do Not Process both return Cancel, and the caller tells
' them apart through DoNotProcess.
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Text
Imports System.IO
Imports TALBERO.DataVault.Sdk
Imports Common_Objects
Imports ThemeTools.Functions

Public Class frmMatchOwner

    Private frontImage As Bitmap
    Private backImage As Bitmap
    ''' <summary>
    ''' Only LoadCheck sets this True, so every other load path leads to the discrepancy warning in
    ''' frmCheck_Load.
    ''' </summary>
    Private amountsMatch As Boolean
    Private origAmount As Decimal

    ''' <summary>
    ''' Takes priority over frontImage/backImage in btnBack_Click whenever it holds items; index
    ''' selects the entry shown by the left/right buttons.
    ''' </summary>
    Private listCheckImages As New List(Of CheckImage)
    Private index As Integer = 0
    Public origHeight As Integer


    Private mDS As DataSet

    Private bSuccess As Boolean = False
    Private advSettings As AdvSearchSettings

    Private bSuspendSearch As Boolean = False
    Private bIsClearing As Boolean = False
    ''' <summary>
    ''' Name of the AdvSearchSettings tab whose ResultsColumns decide both which grid columns are
    ''' shown and which fields Search matches against.
    ''' </summary>
    Private curTabName As String = "Account"
    Private mAccountNumber As Integer = 0
    Private mUnitAccountID As Integer = 0
    Private mLoadedClientID As Integer = 0

    ''' <summary>
    ''' Set True only after the user confirms in btnDoNotProcess_Click; both Cancel exits rely on
    ''' this flag to tell skip apart from permanent exclusion.
    ''' </summary>
    Private mDoNotProcess As Boolean = False

    Public ReadOnly Property AccountNumber() As Integer
        Get
            Return mAccountNumber
        End Get
    End Property
    Public ReadOnly Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
    End Property
    ''' <summary>
    ''' Reads straight from the record, so after GoToResult it returns the ClientID of the chosen
    ''' row, not the one passed in.
    ''' </summary>
    Public ReadOnly Property ClientID() As Integer
        Get
            Return lr.ClientID
        End Get
    End Property
    Public ReadOnly Property DoNotProcess() As Boolean
        Get
            Return mDoNotProcess
        End Get
    End Property

    Private pp As PPBIAPISetting
    Private apiConfig As ApiTaskConfig
    Private lr As LockboxRecord

    Public Sub New(lockrec As LockboxRecord, ppAPI As PPBIAPISetting)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon
        lr = lockrec
        pp = ppAPI

    End Sub

    Private Sub frmCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Showing the form before the data loads lets it appear while the search query and image
        ' download run.
        Show()
        LoadSearchData()

        ' apiConfig is built only when API settings were supplied, which is why the BankDataType 0
        ' branch below also requires pp.
        If pp IsNot Nothing Then
            apiConfig = New ApiTaskConfig
            apiConfig.BaseUrl = APIBaseURL
            apiConfig.Version = APIVersion
            apiConfig.ClientID = pp.PPBIAPICode
            apiConfig.ClientSecret = pp.QUAVENOPassword
        End If


        If lr.LockboxID > 0 Then
            If lr.BankDataType = 0 And pp IsNot Nothing Then
                LoadCheck()
            ElseIf lr.BankDataType = 1 Then
                LoadAttributeData()
            End If
        End If


        ' When the record isn't an image record, or the front image couldn't be fetched,
        ' amountsMatch is still False and origAmount is 0, so this message appears with a zero
        ' amount.
        If Not amountsMatch Then
            BringToFront()
            MsgBox("The amount recorded for this check doesn't match the original amount (" & FormatCurrency(origAmount) & ").", MsgBoxStyle.Exclamation, "Discrepancy with Amount")
        End If

    End Sub


    ''' <summary>
    ''' Hides the picture box and fills the form with the panel so the record's text takes the place
    ''' of an image.
    ''' </summary>
    Private Sub LoadAttributeData()

        pnlMain.Visible = True
        pnlMain.Dock = DockStyle.Fill

        pnlMain.BringToFront()
        pbMain.Visible = False

        lblMain.Text = lr.ExtraData

    End Sub

    Private Sub LoadCheck()
        pbMain.Visible = True
        pnlMain.Visible = False

        ' The front side is required: if it is missing the method returns before any flags or
        ' buttons are set. The back side is optional.
        Dim resource As New LockboxCheckResource(apiConfig)


        Dim fileresourceF As ResourceFileResult(Of LockboxCheck) = resource.File(lr.LockboxID, CheckSide.Front)
        If fileresourceF Is Nothing Then
            Exit Sub
        End If
        If fileresourceF.File Is Nothing Then
            Exit Sub
        End If
        Dim str As New MemoryStream()
        str.Write(fileresourceF.File, 0, fileresourceF.File.Length)
        ' Each bitmap is copied out of a temporary one, because a GDI+ Bitmap built from a stream
        ' needs that stream kept open. The copy is independent, so the stream can be closed
        ' afterwards.
        Using tmpF As New Bitmap(str)
            frontImage = New Bitmap(tmpF)
        End Using
        str.Close()
        str.Dispose()

        fileresourceF = resource.File(lr.LockboxID, CheckSide.Back)
        If fileresourceF IsNot Nothing AndAlso fileresourceF.File IsNot Nothing Then
            str = New MemoryStream()
            str.Write(fileresourceF.File, 0, fileresourceF.File.Length)
            Using tmpB As New Bitmap(str)
                backImage = New Bitmap(tmpB)
            End Using

            str.Close()
            str.Dispose()
        End If

        amountsMatch = True
        origAmount = 0

        btnLeft.Visible = False
        btnRight.Visible = False
        Label1.Visible = False

        txtSearch.Text = ""

        pbMain.Image = frontImage

        ' The Back button works only when the API returned a back image.
        btnBack.Enabled = (backImage IsNot Nothing)

    End Sub

    Private Sub pbMain_SizeChanged(sender As Object, e As EventArgs) Handles pbMain.SizeChanged
        ' Subtracting the client size from the outer size gives the border and title-bar
        ' allowance. For example, an 800-pixel image with 16 pixels of border makes the form 816
        ' wide, and the height stacks the search panel, the image and Panel1.
        Width = pbMain.Width + (Width - ClientRectangle.Width)
        Height = pnlSearch.Height + pbMain.Height + Panel1.Height + (Height - ClientRectangle.Height)

    End Sub


    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If listCheckImages.Count > 0 Then
            ' The caption, including its leading space, is the only record of which side is
            ' showing, so changing the button text without matching these comparisons breaks the
            ' toggle.
            If btnBack.Text = " Back" Then
                pbMain.Image = listCheckImages(index).Back
                btnBack.Text = " Front"
            Else
                pbMain.Image = listCheckImages(index).Front
                btnBack.Text = " Back"
            End If
        Else
            If btnBack.Text = " Back" Then
                pbMain.Image = backImage
                btnBack.Text = " Front"
            Else
                pbMain.Image = frontImage
                btnBack.Text = " Back"
            End If
        End If

        ' Undocking and redocking Panel1 makes the layout recalculate so the panel stays at the
        ' bottom after the image changes.
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom

    End Sub

    Private Sub btnSkip_Click(sender As Object, e As EventArgs) Handles btnSkip.Click
        mDoNotProcess = False
        ' Clearing the flag marks this Cancel as a plain skip rather than a Do Not Process exit.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmCheck_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

        index -= 1
        ' An out-of-range index blanks the picture instead of throwing; the enable rules below
        ' stop the user from stepping past either end.
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = (listCheckImages(index).Back IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = index > 0
        btnRight.Enabled = index < listCheckImages.Count - 1
        ' Shows a 1-based position, e.g. index 2 of 5 items reads "3 of 5".
        Label1.Text = index + 1 & " of " & listCheckImages.Count

        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        ' The front side is always shown after a move, so the caption is reset to match.
        btnBack.Text = " Back"

    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

        index += 1
        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = (listCheckImages(index).Back IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = index > 0
        btnRight.Enabled = index < listCheckImages.Count - 1
        Label1.Text = index + 1 & " of " & listCheckImages.Count


        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        btnBack.Text = " Back"

    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' Keeps the right button 60 pixels past the label as the counter text changes width.
        btnRight.Left = Label1.Width + 60

    End Sub

#Region "search code"


    Private Sub LoadSearchData()
        origHeight = Height
        advSettings = New AdvSearchSettings

        ' Pipe-separated candidate fields for text search; Search only uses those that are also
        ' results columns of the current tab.
        txtSearch.Tag = "FirstName1|FirstName2|LastName1|LastName2|MiddleInitial1|MiddleInitial2|DisplayName|Entity|UnitAddress1|UnitAddress2|UnitCity|UnitState|UnitZipCode|UnitCountry|UnitNumber|LotNumber|MailingAddress1|MailingAddress2|MailingCity|MailingState|MailingZipCode|MailingCountry|MailingUnitNumber|AccountNumber|AccountNumber2|PriorAccountNumber"

        LoadData(True, lr.ClientID)
    End Sub

    Private Sub LoadData(bReload As Boolean, ClientID As Integer)

        Dim strSQL As String = ""
        Dim strError As String = ""

        mDS = New DataSet

        ' The DataSet is cached in pnlSearch.Tag. A forced reload, no cached data, or a different
        ' client queries the database again; otherwise the cached set is reused and bSuccess keeps
        ' its value from the last query.
        If bReload Or pnlSearch.Tag Is Nothing Or mLoadedClientID <> ClientID Then

            strSQL = "EXEC LoadAdvSearchData_Contacts " & iNull(ClientID, 1, True) & ", 1, " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            bSuccess = DT.SelectFill(strSQL, "Data", mDS, strError)

            'populate pnlSearch.Tag with the data table so we don't have to call 
            'the database twice.
            pnlSearch.Tag = mDS
            mLoadedClientID = ClientID
        Else
            mDS = pnlSearch.Tag
        End If

        LoadDataGrid()

    End Sub

    Private Sub LoadDataGrid()

        ' When the query failed the grid keeps its previous data source.
        If bSuccess Then
            If mDS.Tables("Data") IsNot Nothing Then
                Dim dtResults As DataTable = mDS.Tables("Data")
                Dim curTab As AdvSearchSettings.SearchTab = advSettings.GetTabByName(curTabName)
                Dim lColumns As New List(Of String)

                For ci As Integer = 0 To curTab.ResultsColumns.Count - 1
                    lColumns.Add(curTab.ResultsColumns(ci))
                Next

                gcMain.DataSource = dtResults
                For Each col As GridColumn In gvMain.Columns
                    ' Grid columns are shown and ordered by the tab's ResultsColumns list. For
                    ' example, with [DisplayName, AccountNumber], DisplayName goes to position 0
                    ' and all other columns are hidden.
                    col.Visible = lColumns.Contains(col.FieldName)
                    If col.Visible Then
                        col.VisibleIndex = lColumns.IndexOf(col.FieldName)
                    End If

                Next
                gvMain.BestFitColumns()

            End If


        End If


    End Sub


    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' The Down arrow moves the keyboard from the search box to the first result row.
        If e.KeyCode = Keys.Down Then
            If gvMain.RowCount > 0 Then

                gvMain.Focus()


                gvMain.FocusedRowHandle = 0
            End If

        End If
    End Sub


    Private Sub Search()

        If Not bSuspendSearch Then

            Dim sbFilter As New System.Text.StringBuilder
            ' Single quotes are doubled so the text can sit inside a quoted filter literal. For
            ' example, typing O'Neil against results columns LastName1 and DisplayName produces
            ' (LastName1 LIKE '%O''Neil%' OR DisplayName LIKE '%O''Neil%'), with fields in Tag
            ' order.
            Dim strVal As String = txtSearch.Text.Replace("'", "''")
            Dim ar() As String = txtSearch.Tag.ToString.Split("|"c)

            Dim sbSearchGroup As New StringBuilder
            For i As Integer = 0 To ar.Length - 1
                If advSettings.GetTabByName(curTabName).ResultsColumns.Contains(ar(i)) Then
                    If sbSearchGroup.Length = 0 Then
                        If ar.Length > 1 Then sbSearchGroup.Append("(")
                        sbSearchGroup.Append(ar(i) & " LIKE '%" & strVal & "%'")

                    Else
                        sbSearchGroup.Append(" OR " & ar(i) & " LIKE '%" & strVal & "%'")

                    End If
                End If
            Next

            If sbSearchGroup.Length > 0 Then
                If ar.Length > 1 Then sbSearchGroup.Append(")")
                ' sbFilter is always empty here, so the group becomes the whole filter; no
                ' matching field leaves it empty, which clears the grid filter.
                If sbFilter.Length = 0 Then
                    sbFilter.Append(sbSearchGroup.ToString)
                Else
                    sbFilter.Append(" AND " & sbSearchGroup.ToString)
                End If
            End If

            gvMain.ActiveFilterString = sbFilter.ToString

            gvMain.RefreshData()

            gvMain.BestFitColumns()

        End If
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Skipped while ClearSearch resets the box, so clearing runs one search instead of one per
        ' text change.
        If bIsClearing = False Then
            Search()
        End If
    End Sub


    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If gvMain.FocusedRowHandle >= 0 Then
            GoToResult()
        End If
    End Sub

    Private Sub gvMain_KeyUp(sender As Object, e As KeyEventArgs) Handles gvMain.KeyUp
        If gvMain.FocusedRowHandle >= 0 And e.KeyCode = Keys.Enter Then
            GoToResult()
        End If
    End Sub

    Private Sub GoToResult()
        If gvMain.FocusedRowHandle >= 0 Then


            ' The data source must expose AccountNumber, UnitAccountID and ClientID columns.
            ' Setting DialogResult to OK ends a modal display of the form.
            Dim dv As DataRowView = gvMain.GetRow(gvMain.FocusedRowHandle)
            Dim dr As DataRow = dv.Row
            mAccountNumber = iNull(dr("AccountNumber"), 0, True)
            mUnitAccountID = iNull(dr("UnitAccountID"), 0, True)
            ' Writing back to the record makes the ClientID property return the chosen row's
            ' client.
            lr.ClientID = iNull(dr("ClientID"), 0, True)
            mDoNotProcess = False
            DialogResult = System.Windows.Forms.DialogResult.OK

        End If
    End Sub


    ''' <summary>
    ''' Reloads the last loaded client and then reapplies the current search text to the new data.
    ''' </summary>
    Public Sub Reload()
        LoadData(True, mLoadedClientID)
        Search()

    End Sub
    Private Sub pbReloadData_Click(sender As Object, e As EventArgs) Handles pbReloadData.Click
        ' The search is cleared first, so the reloaded grid appears unfiltered.
        ClearSearch()
        LoadData(True, mLoadedClientID)
    End Sub

    Private Sub btnMatch_Click(sender As Object, e As EventArgs) Handles btnMatch.Click
        GoToResult()
    End Sub
    Private Sub ClearSearch()

        ' The flag must be reset before the explicit Search call, or later typing would stop
        ' filtering.
        bIsClearing = True
        txtSearch.Focus()
        txtSearch.Text = ""

        bIsClearing = False

        Search()

    End Sub

    Private Sub pbClear_Click(sender As Object, e As EventArgs) Handles pbClear.Click
        ClearSearch()
    End Sub


#End Region

    Private Sub btnDoNotProcess_Click(sender As Object, e As EventArgs) Handles btnDoNotProcess.Click
        ' Only a Yes answer sets the flag; closing through this Cancel is how the caller learns
        ' the record must be excluded for good.
        If MsgBox("Selecting this option will prevent this lockbox entry from ever being processed again. You should select this option only if the lockbox deposit is being manually entered. Choose 'Skip' if you want Caliber to attempt to reprocess this lockbox record at a later time." & ControlChars.NewLine & ControlChars.NewLine & "Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Action - Do Not Process") = MsgBoxResult.Yes Then
            mDoNotProcess = True
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub
End Class
