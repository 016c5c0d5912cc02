' Shows a check image beside a searchable grid of contacts for one client, so the user can match
' the check to an owner account. The constructor stores the front and back bitmaps. The Load event
' then shows the form, runs the contact query and binds the grid, with columns laid out from the
' "Account" search tab. Picking a row copies its account fields into the read-only properties and
' returns OK. Skip and Do Not Process both return Cancel, and the caller tells them apart by
' reading DoNotProcess.
Imports System
Imports Caliber_Base
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports System.IO.File
Imports System.Drawing
Imports ThemeTools
Imports SharedObjects.Globals
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports UtilityClasses
Imports System.Collections.Generic

Public Class frmMatchOwner
    Inherits DevExpress.XtraEditors.XtraForm
    Private frontImage As Bitmap
    Private backImage As Bitmap
    ''' <summary>
    ''' False makes Load show a warning with origAmount once the grid is filled.
    ''' </summary>
    Private amountsMatch As Boolean
    Private origAmount As Decimal
    Private listCheckImages As New List(Of CheckImage)
    ''' <summary>
    ''' Position in listCheckImages that the arrow buttons and btnBack use.
    ''' </summary>
    Private index As Integer = 0
    Public origHeight As Integer
    Private mDS As DataSet
    ''' <summary>
    ''' Outcome of the last query; LoadDataGrid binds the grid only when this is True.
    ''' </summary>
    Private bSuccess As Boolean = False
    Private advSettings As AdvSearchSettings
    Private bSuspendSearch As Boolean = False
    Private bIsClearing As Boolean = False
    ''' <summary>
    ''' Name of the AdvSearchSettings tab whose ResultsColumns set the grid's column order and
    ''' visibility.
    ''' </summary>
    Private curTabName As String = "Account"
    Private mAccountNumber As Integer = 0
    Private mUnitAccountID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Client whose rows were last queried, so LoadData can requery when mClientID changes.
    ''' </summary>
    Private mLoadedClientID As Integer = 0
    Private mDoNotProcess As Boolean = False
    Private mUnitAccountNumber As String = ""

    Public ReadOnly Property AccountNumber() As Integer
        Get
            Return mAccountNumber
        End Get
    End Property
    Public ReadOnly Property UnitAccountNumber() As String
        Get
            Return mUnitAccountNumber
        End Get
    End Property
    Public ReadOnly Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
    End Property
    Public ReadOnly Property ClientID() As Integer
        Get
            Return mClientID
        End Get
    End Property
    Public ReadOnly Property DoNotProcess() As Boolean
        Get
            Return mDoNotProcess
        End Get
    End Property

    ''' <summary>
    ''' decOrigAmount defaults to Nothing, which is 0 for a Decimal. The arrow buttons and page
    ''' label start hidden, and Back is usable only when a back bitmap was passed in.
    ''' </summary>
    Public Sub New(ByVal ClientID As Integer, ByVal fbmp As Bitmap, ByVal bbmp As Bitmap, Optional bAmountsMatch As Boolean = True, Optional decOrigAmount As Decimal = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = Favicon

        mClientID = ClientID
        'Add any initialization after the InitializeComponent() call.
        frontImage = fbmp
        backImage = bbmp
        amountsMatch = bAmountsMatch
        origAmount = decOrigAmount
        btnLeft.Visible = False
        btnRight.Visible = False
        Label1.Visible = False
        pbMain.Image = fbmp
        btnBack.Enabled = (backImage IsNot Nothing)
    End Sub

    Private Sub frmCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Show makes the form visible before the query runs, and BringToFront keeps the amount
        ' warning in front of the caller.
        Me.Show()
        LoadSearchData()
        If amountsMatch = False Then
            Me.BringToFront()
            MsgBox("The amount recorded for this check doesn't match the original amount (" & FormatCurrency(origAmount) & ").", MsgBoxStyle.Exclamation, "Discrepancy with Amount")
        End If
    End Sub

    Private Sub pbMain_SizeChanged(sender As Object, e As EventArgs) Handles pbMain.SizeChanged
        ' Sizes the form around the auto-sized check image. Width is the image plus the border.
        ' Height stacks grid, image and button bar plus the caption and border. For example, with
        ' a 350 px image, grid 148 and bar 38, the client height is 536. Without an image (the box
        ' only scaled with the form's font) the form keeps its own size.
        If pbMain.Image Is Nothing Then Exit Sub
        Me.Width = pbMain.Width + (Me.Width - Me.ClientRectangle.Width)
        Me.Height = dgMain.Height + pbMain.Height + Panel1.Height + (Me.Height - Me.ClientRectangle.Height)
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' The button caption doubles as state: " Back" (leading space included) means the front is
        ' showing. Any change to the caption text must match these comparisons.
        If listCheckImages.Count > 0 Then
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

        ' Toggling the dock makes the button bar lay out again at the bottom after the image, and
        ' so the picture box size, has changed.
        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
    End Sub

    Private Sub btnSkip_Click(sender As Object, e As EventArgs) Handles btnSkip.Click
        ' Leaves DoNotProcess False, so a Cancel from here means retry later, unlike
        ' btnDoNotProcess.
        mDoNotProcess = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCheck_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        ' Stepping out of range clears the image and disables Back instead of throwing. Left is
        ' enabled only above 0 and Right only below Count - 1. For example, with 3 images, moving
        ' from 2 to 1 shows "2 of 3" with both arrows enabled.
        index -= 1

        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = (listCheckImages(index).Back IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < listCheckImages.Count - 1)
        Label1.Text = (index + 1) & " of " & listCheckImages.Count

        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        ' Each page opens on its front image, so the toggle caption is reset.
        btnBack.Text = " Back"
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        ' Mirrors btnLeft_Click with the index moving up; the same range check guards the list
        ' access.
        index += 1

        If listCheckImages.Count > index And index >= 0 Then
            pbMain.Image = listCheckImages(index).Front
            btnBack.Enabled = (listCheckImages(index).Back IsNot Nothing)
        Else
            pbMain.Image = Nothing
            btnBack.Enabled = False
        End If

        btnLeft.Enabled = (index > 0)
        btnRight.Enabled = (index < listCheckImages.Count - 1)
        Label1.Text = (index + 1) & " of " & listCheckImages.Count

        Panel1.Dock = DockStyle.None
        Panel1.Dock = DockStyle.Bottom
        btnBack.Text = " Back"
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' Keeps the right arrow 60 px past the label as the text widens, for example from "9 of 9"
        ' to "10 of 12".
        btnRight.Left = Label1.Width + 60
    End Sub

    Private Sub LoadSearchData()
        origHeight = Me.Height
        advSettings = New AdvSearchSettings
        ' Always passes True, so the stored procedure runs on every load.
        LoadData(True, mClientID)
    End Sub

    Private Sub LoadData(bReload As Boolean, ClientID As Integer)
        Dim sReturn As String = ""

        ' A fresh DataSet is created on every call, before the reload check.
        mDS = New DataSet

        Dim sSql As String = ""

        If bReload = True Or mLoadedClientID <> mClientID Then
            ' Runs the contacts search procedure with the client, a fixed 1, and the current
            ' user's RefID. The rows arrive in the "Data" table, and the call's success is kept in
            ' bSuccess.
            sSql = "EXEC LoadAdvSearchData_Contacts " & iNull(mClientID) & ", 1, " & iNull(SharedObjects.Globals.gUsr.RefID)
            bSuccess = DT.SelectFill(sSql, "Data", mDS, sReturn)

            mLoadedClientID = mClientID
        End If

        LoadDataGrid()
    End Sub

    Private Sub LoadDataGrid()
        dgMain.DataSource = Nothing
        dgMain.Refresh()

        If bSuccess Then
            If mDS.Tables("Data") IsNot Nothing Then
                Dim dt As DataTable = mDS.Tables("Data")
                Dim tab As AdvSearchSettings.SearchTab = advSettings.GetTabByName(curTabName)

                ' Moves each result column to its position in the tab's list. For example, for
                ' ResultsColumns {"Name", "AccountNumber"}, Name moves to ordinal 0 and
                ' AccountNumber to 1. Names missing from the table are skipped.
                For i = 0 To tab.ResultsColumns.Count - 1
                    Dim col As DataColumn = dt.Columns(tab.ResultsColumns(i))

                    If col IsNot Nothing Then
                        col.SetOrdinal(i)
                    End If
                Next

                dt.AcceptChanges()

                dgMain.DataSource = dt

                Dim colFilter As New ArrayList

                dgMain.ManualLoading = True
                ' Grid columns not named in the tab's ResultsColumns stay bound but hidden.
                For Each col As GridColumn In gvMain.Columns
                    If tab.ResultsColumns.Contains(col.FieldName) Then
                        col.Visible = True
                    Else
                        col.Visible = False
                    End If
                Next
                dgMain.ManualLoading = False
            End If
        End If

        dgMain.SetProperties(True, gvMain, True, False)

        ' The find panel stays visible, so the user can type a filter at once.
        gvMain.OptionsFind.AllowFindPanel = True
        gvMain.OptionsFind.AlwaysVisible = True
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs)
        ' Down arrow hands focus to the grid and selects the first row, but only when there are
        ' rows.
        If e.KeyCode = Keys.Down Then
            If gvMain.RowCount > 0 Then
                dgMain.Focus()
                gvMain.SelectRow(0)
            End If
        End If
    End Sub

    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick
        If gvMain.SelectedRowsCount > 0 Then GoToResult()
    End Sub

    Private Sub dgMain_KeyUp(sender As Object, e As KeyEventArgs) Handles dgMain.KeyUp
        If gvMain.SelectedRowsCount > 0 And e.KeyCode = Keys.Enter Then GoToResult()
    End Sub

    ''' <summary>
    ''' With no selected row this does nothing and the form stays open. Otherwise the first selected
    ''' row fills the properties, and the OK result closes a modal dialog. AccountNumber is read
    ''' twice from the same column, once as an Integer and once as a String.
    ''' </summary>
    Private Sub GoToResult()
        If gvMain.SelectedRowsCount > 0 Then
            Dim row As System.Data.DataRow = gvMain.GetDataRow(gvMain.GetSelectedRows(0))

            mAccountNumber = iNull(row("AccountNumber"))
            mUnitAccountNumber = sNull(row("AccountNumber"))
            mUnitAccountID = iNull(row("UnitAccountID"))
            mClientID = iNull(row("ClientID"))
            mDoNotProcess = False

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnMatch_Click(sender As Object, e As EventArgs) Handles btnMatch.Click
        Call GoToResult()
    End Sub

    Private Sub btnDoNotProcess_Click(sender As Object, e As EventArgs) Handles btnDoNotProcess.Click
        ' Sets DoNotProcess True and returns Cancel only after a Yes. Answering No keeps the form
        ' open with nothing changed.
        If MsgBox("Selecting this option will prevent this lockbox entry from ever being processed again. You should select this option only if the lockbox deposit is being manually entered. Choose 'Skip' if you want Caliber to attempt to reprocess this lockbox record at a later time." & vbNewLine & vbNewLine & "Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Action - Do Not Process") = MsgBoxResult.Yes Then
            mDoNotProcess = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

End Class
