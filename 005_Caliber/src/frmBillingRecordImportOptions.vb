' A modal dialog that collects the client, posting code, transaction account, cost center,
' description, payment type and ACH flag for a billing record import file, saves them through a
' stored procedure and hands them back to the caller. The constructor fills the lookup combos from
' the supplied DataSet and, when saved options exist, selects them again. Each client selection
' drives LoadPostingCodesForClients, which refills the dependent combos, and each posting code
' selection fills the description and cost center from its data row. Continue validates the input,
' copies the controls into the shared options object, persists it and closes the form with OK,
' after which the caller can read BillingRecOptions, FileLocation and MultipleImport. Every
' handler logs its entry, its elapsed time and any fault, and rethrows the fault.
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Data
Imports System.IO
Imports System.Collections
Imports System.Linq
Imports Caliber.Common_Objects

Public Class frmBillingRecordImportOptions
    ''' <summary>
    ''' Path returned through FileLocation. Browse and Continue refresh it from the textbox, so
    ''' after Cancel it can differ from what the textbox shows.
    ''' </summary>
    Dim mPath As String = ""
    ''' <summary>
    ''' Lookup DataSet supplied by the caller. The code reads the tables Clients, PostingCodes,
    ''' TransactionAccounts and CostCenters from it, and filters the last three by ClientID.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Options being edited. When the caller passes Nothing, a new object is created and loaded for
    ''' mImportDefID. Continue writes the chosen values back into it.
    ''' </summary>
    Dim mOpts As BillingRecordImportOptions
    ''' <summary>
    ''' Import definition key, used to load existing options and sent as the first stored procedure
    ''' parameter.
    ''' </summary>
    Dim mImportDefID As Integer = 0
    Dim _MultipleImport As Boolean = False


    ''' <summary>
    ''' Builds the lookup lists and, if saved options were found, restores them in dependency order.
    ''' </summary>
    Public Sub New(sPath As String, iOpts As BillingRecordImportOptions, importDefID As Integer, ds As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds
        mOpts = iOpts
        mImportDefID = importDefID
        If mOpts Is Nothing Then
            mOpts = New BillingRecordImportOptions()
            mOpts.LoadOptions(mImportDefID)
        End If
        mPath = sPath
        txtExcelPath.Text = mPath

        Dim r As DataRow
        ' Each client gets two ComboObjs that share its ClientID, one showing the name and one
        ' showing the code. Their Tags point at each other, so either combo can select the
        ' matching item in the other.
        For Each r In ds.Tables("Clients").Select("", "ClientName")
            Dim c As ComboObj = New ComboObj(CInt(iNull(r.Item("ClientID"))), sNull(r.Item("ClientName")))
            cmbClientName.Items.Add(c)

            Dim cc As ComboObj = New ComboObj(CInt(iNull(r.Item("ClientID"))), sNull(r.Item("ClientCode")))
            cmbClientCode.Items.Add(cc)

            cc.Tag = c
            c.Tag = cc


        Next r

        cmbPaymentType.Items.Clear()

        ' Value is the position in Enum.GetNames, which lists names ordered by underlying value.
        ' It therefore equals the enum's numeric value only when those values run 0, 1, 2 and so
        ' on with no gaps.
        For i As Integer = 0 To [Enum].GetNames(GetType(Enums.PaymentTypes)).Length - 1
            Dim Name = Enums.GetNameFromEnum([Enum].GetNames(GetType(Enums.PaymentTypes))(i).Replace("PaymentTypes.", ""))
            Dim pType As New ListItem
            With pType
                .Text = Name
                .Value = i
            End With
            cmbPaymentType.Items.Add(pType)
        Next

        ' Order matters here. Selecting the client code raises its SelectedIndexChanged, which
        ' syncs the name combo and fills the posting code, transaction account and cost center
        ' lists, so those lists are populated before the following loops search them.
        If mOpts.FoundExisting Then

            For Each c As ComboObj In cmbClientCode.Items
                If c.ID = mOpts.ClientID Then
                    cmbClientCode.SelectedItem = c
                    Exit For
                End If
            Next

            Application.DoEvents()
            ' Selecting the posting code fires its handler, which overwrites the description and
            ' cost center from the posting code row. The cost center loop and the description
            ' check below then reapply the saved values on top.
            For Each c As ComboObj In cmbPostingCode.Items
                If c.ID = mOpts.PostingCode.ID Then
                    cmbPostingCode.SelectedItem = c
                    Exit For
                End If
            Next

            Application.DoEvents()
            For Each c As ComboObj In cmbTransactionAccount.Items
                If c.ID = mOpts.TransactionAccountID Then
                    cmbTransactionAccount.SelectedItem = c
                    Exit For
                End If
            Next

            Application.DoEvents()
            For Each c As ComboObj In cmbCostCenters.Items
                If c.ID = mOpts.CostCenterID Then
                    cmbCostCenters.SelectedItem = c
                    Exit For
                End If
            Next

            Application.DoEvents()
            ' An empty saved description keeps the text just filled in from the posting code.
            If mOpts.Description <> "" Then txtDescription.Text = mOpts.Description
            chkACH.Checked = mOpts.ACH

            ' There is no Exit For here. With distinct values at most one item matches, and none
            ' matches the -1 saved when no payment type was chosen.
            For Each p As ListItem In cmbPaymentType.Items
                If p.Value = mOpts.PaymentType Then
                    cmbPaymentType.SelectedItem = p
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Keeps the name combo in step with the code combo, then reloads the client-dependent lists.
    ''' When the name handler sets the code combo back to the item it already shows, the index does
    ''' not change, so the two handlers do not bounce back and forth.
    ''' </summary>
    Private Sub cmbClientCode_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbClientCode.SelectedIndexChanged
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            If cmbClientCode.SelectedItem Is Nothing Then
                cmbClientName.SelectedItem = Nothing
            Else
                cmbClientName.SelectedItem = DirectCast(cmbClientCode.SelectedItem, ComboObj).Tag
            End If
            LoadPostingCodesForClients()
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try

    End Sub
    ''' <summary>
    ''' Only mirrors the selection. The dependent lists are reloaded when the resulting code combo
    ''' change fires its own handler.
    ''' </summary>
    Private Sub cmbClientName_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbClientName.SelectedIndexChanged
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            If cmbClientName.SelectedItem Is Nothing Then
                cmbClientCode.SelectedItem = Nothing
            Else
                cmbClientCode.SelectedItem = DirectCast(cmbClientName.SelectedItem, ComboObj).Tag
            End If
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the three dependent combos, including their typed text, and refills each with the
    ''' rows whose ClientID equals the selected client, sorted by the display column. With no client
    ''' selected, they stay empty.
    ''' </summary>
    Private Sub LoadPostingCodesForClients()
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            cmbPostingCode.Items.Clear()
            cmbTransactionAccount.Items.Clear()
            cmbCostCenters.Items.Clear()

            cmbPostingCode.Text = ""
            cmbCostCenters.Text = ""
            cmbTransactionAccount.Text = ""
            '' end clear frm

            If Not cmbClientCode.SelectedItem Is Nothing Then
                ''Load PC
                For Each r As DataRow In (mDS.Tables("PostingCodes")).Select("ClientID = " & iNull(DirectCast(cmbClientCode.SelectedItem, ComboObj).ID, 1, True), "PostingCode")
                    Dim PC As ComboObj = New ComboObj(CInt(iNull(r.Item("PostingCodeID"))), sNull(r.Item("PostingCode")))
                    ' The row is kept on the item so cmbPostingCode_SelectedIndexChanged can read
                    ' its LineItemDescription and default CostCenterID.
                    PC.Tag = r
                    cmbPostingCode.Items.Add(PC)
                Next r
                ''load TACCTS
                For Each r As DataRow In (mDS.Tables("TransactionAccounts")).Select("ClientID = " & iNull(DirectCast(cmbClientCode.SelectedItem, ComboObj).ID, 1, True), "TAcctName")
                    Dim tac As ComboObj = New ComboObj(CInt(iNull(r.Item("TACctID"))), sNull(r.Item("TAcctName")))

                    cmbTransactionAccount.Items.Add(tac)
                Next r
                ''cost cen
                For Each r As DataRow In (mDS.Tables("CostCenters")).Select("ClientID = " & iNull(DirectCast(cmbClientCode.SelectedItem, ComboObj).ID, 1, True), "CostCenterName")
                    ' Display text joins the number and the name, so number 100 with name Admin
                    ' shows as "100 - Admin".
                    Dim CC As ComboObj = New ComboObj(CInt(iNull(r.Item("CostCenterID"))), sNull(r.Item("CostCenterNumber")) & " - " & sNull(r.Item("CostCenterName")))

                    cmbCostCenters.Items.Add(CC)
                Next r
            End If
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub


    Private Sub cmbPostingCode_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbPostingCode.SelectedIndexChanged
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clearing the description first means that deselecting a posting code leaves the
            ' description blank.
            txtDescription.Text = ""
            If Not cmbPostingCode.SelectedItem Is Nothing Then
                Dim r As DataRow = DirectCast(cmbPostingCode.SelectedItem, ComboObj).Tag
                ' Falls back to the posting code text when the row's line item description is
                ' empty.
                txtDescription.Text = IIf(sNull(r.Item("LineItemDescription")) = "", sNull(r.Item("PostingCode")), sNull(r.Item("LineItemDescription")))
                ' Reset first, so a posting code whose CostCenterID matches no listed cost center
                ' leaves the cost center unselected instead of keeping the previous one.
                cmbCostCenters.SelectedIndex = -1
                For Each c As ComboObj In cmbCostCenters.Items
                    If c.ID = iNull(r.Item("CostCenterID")) Then cmbCostCenters.SelectedItem = c
                Next

            End If
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub

    Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fileDialog As New OpenFileDialog()
            Dim sExt As String
            mPath = txtExcelPath.Text.Trim()
            ' The greedy .+ makes the group capture the last dot plus three or four word
            ' characters, so "C:\in\bills.xlsx" gives ".xlsx". An unrecognised or missing
            ' extension matches no case, and the dialog keeps its default filter.
            sExt = Regex.Match(mPath, ".+(?<Extension>\.\w{3,4})\b").Groups("Extension").Value.Trim.ToLower
            Select Case sExt 'get excel file extension
                Case ".txt"
                    fileDialog.Filter = "Text Files (*.txt)|*.txt"
                Case ".xls", ".xlsx"
                    fileDialog.Filter = "Excel Files (*.xlsx)|*.xlsx|Excel 97-2000 Files (*.xls)|*.xls"
                Case ".csv"
                    fileDialog.Filter = "Comma Delimited Files (*.csv)|*.csv"
            End Select

            ' Opens the dialog on the current path so the existing choice is shown.
            fileDialog.FileName = mPath

            fileDialog.Multiselect = False
            If fileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtExcelPath.Text = fileDialog.FileName
                ' Resetting to None on both branches keeps the form open.
                Me.DialogResult = Windows.Forms.DialogResult.None
            Else
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Setting DialogResult on a modal form closes it. Here it closes with Cancel and
            ' leaves mOpts unchanged.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub
    ''' <summary>
    ''' Saves and closes with OK only after validation and the stored procedure succeed. Any failure
    ''' returns early with DialogResult unchanged, so the form stays open.
    ''' </summary>
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        LoggingService.MethodEntryLog()
        Dim Multimport As Boolean = False
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Holding Ctrl while clicking, for one specific username, sets MultipleImport. It also
            ' skips validation, option capture and saving entirely.
            If Control.ModifierKeys = Keys.Control And SharedObjects.Globals.gUsr.Username = "devuser" Then
                Multimport = True
                MultipleImport = True
            End If

            If Not Multimport Then
                If ValidateInput() = False Then Exit Sub
                If mOpts Is Nothing Then mOpts = New BillingRecordImportOptions()

                mPath = txtExcelPath.Text.Trim
                ' ValidateInput has ensured that a client, a posting code and a transaction
                ' account are selected, so these casts never receive Nothing. The client name
                ' combo is already selected alongside the code through the paired Tags.
                mOpts.ClientCode = DirectCast(cmbClientCode.SelectedItem, ComboObj).Text
                mOpts.ClientID = DirectCast(cmbClientName.SelectedItem, ComboObj).ID
                mOpts.ClientName = DirectCast(cmbClientName.SelectedItem, ComboObj).Text
                ' Cost center is optional. It is reset to 0 and an empty name so a previous value
                ' does not survive when none is selected.
                mOpts.CostCenterID = 0
                mOpts.CostCenterName = ""

                If Not cmbCostCenters.SelectedItem Is Nothing Then
                    mOpts.CostCenterID = DirectCast(cmbCostCenters.SelectedItem, ComboObj).ID
                    mOpts.CostCenterName = DirectCast(cmbCostCenters.SelectedItem, ComboObj).Text
                End If

                mOpts.Description = txtDescription.Text
                mOpts.PostingCodeID = DirectCast(cmbPostingCode.SelectedItem, ComboObj).ID
                mOpts.TransactionAccountID = DirectCast(cmbTransactionAccount.SelectedItem, ComboObj).ID
                mOpts.TransactionAccount = DirectCast(cmbTransactionAccount.SelectedItem, ComboObj).Text
                If Not cmbPaymentType.SelectedItem Is Nothing Then
                    mOpts.PaymentType = CInt(DirectCast(cmbPaymentType.SelectedItem, ListItem).Value)
                Else
                    ' A value of -1 records that no payment type was chosen.
                    mOpts.PaymentType = -1
                End If
                mOpts.ACH = chkACH.Checked

                Dim erMsg As String = ""
                ' On failure the stored procedure's message is shown and the form stays open for
                ' correction.
                If UpdateBillingRecordImport(erMsg) = False Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' Packs the import definition, the chosen options and the current user's RefID into parameters
    ''' for SaveBillingRecordOptions, and returns whether the call succeeded. erMsg carries the
    ''' error text back to btnContinue_Click.
    ''' </summary>
    Private Function UpdateBillingRecordImport(ByRef erMsg As String) As Boolean
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' OleDb binds parameters by position rather than by name, so the order in which they
            ' are added must match the stored procedure's parameter order.
            Dim params As New ArrayList()
            Dim p As OleDbParameter

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@ImportDefID"
            p.Value = mImportDefID
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@ClientID"
            p.Value = mOpts.ClientID
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@PostingCodeID"
            p.Value = mOpts.PostingCode.ID
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.VarChar
            p.ParameterName = "@Description"
            p.Value = mOpts.Description
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@TransAcctID"
            p.Value = mOpts.TransactionAccountID
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Boolean
            p.ParameterName = "@ACH"
            p.Value = mOpts.ACH
            params.Add(p)


            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@PaymentType"
            p.Value = mOpts.PaymentType
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@UserID"
            p.Value = SharedObjects.Globals.gUsr.RefID
            params.Add(p)

            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@BRImportID"
            p.Value = mOpts.ImportID
            params.Add(p)


            p = New OleDbParameter()
            p.OleDbType = OleDbType.Integer
            p.ParameterName = "@CostCenterID"
            p.Value = mOpts.CostCenterID
            params.Add(p)
            'end params

            Dim oParams As OleDbParameter() = params.ToArray(GetType(OleDbParameter))

            If Not Globals.DT.ExecuteSP("SaveBillingRecordOptions", oParams, erMsg) Then
                Return False

            Else
                mOpts.ImportID = 1
                Return True
            End If

        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first problem with a message: a non-blank path, an
    ''' existing file, then a selected client, posting code and transaction account. Cost center and
    ''' payment type are optional.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            If txtExcelPath.Text.Trim = "" Then
                MsgBox("You must select a path for the import file before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            ElseIf File.Exists(txtExcelPath.Text.Trim) = False Then
                MsgBox("The specified file cannot be found, please specify a valid file location.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            ElseIf cmbClientCode.SelectedItem Is Nothing Then
                MsgBox("You must select a client for this import before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            ElseIf cmbPostingCode.SelectedItem Is Nothing Then
                MsgBox("You must select a posting code for this import before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            ElseIf cmbTransactionAccount.SelectedItem Is Nothing Then
                MsgBox("You must select a transaction account for this import before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If

            Return True

        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Function

    ''' <summary>
    ''' Returns the same object the form edited, including one the constructor created when the
    ''' caller passed Nothing.
    ''' </summary>
    Public Property BillingRecOptions() As BillingRecordImportOptions
        Get
            Return mOpts
        End Get
        Set(ByVal Value As BillingRecordImportOptions)
            mOpts = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the path last taken from the textbox by Browse or Continue, or the one given to the
    ''' constructor.
    ''' </summary>
    Public Property FileLocation() As String
        Get
            Return mPath
        End Get
        Set(ByVal Value As String)
            mPath = Value
        End Set
    End Property
    ''' <summary>
    ''' Becomes True only through the Ctrl-click path in btnContinue_Click, and no code in this form
    ''' resets it to False.
    ''' </summary>
    Public Property MultipleImport() As Boolean
        Get
            Return _MultipleImport
        End Get
        Set(ByVal Value As Boolean)
            _MultipleImport = Value
        End Set
    End Property
    Private Sub frmBillingRecordImportOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodEntryLog()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Repaints the gradient background over the whole client area on every Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodFaultLog(ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds)
        End Try
    End Sub

End Class
