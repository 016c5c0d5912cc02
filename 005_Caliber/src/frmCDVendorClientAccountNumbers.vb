' Lets the user view and edit account numbers that link vendors and other payees to clients, then
' save the changed ones. The constructor runs LoadData, which fills one DataSet with link, vendor,
' other-payee and client tables and fills three combo boxes from them. LoadGrid rebuilds a
' two-column grid for the chosen radio mode and stores the matching link DataRow in each grid
' row's Tag. Cell edits are written into that row's NewAccountNumber column. The save button sends
' one statement for each link whose new number differs from the loaded one.
Imports AlmeVo
Imports SharedObjects

Public Class frmCDVendorClientAccountNumbers
    ''' <summary>
    ''' Holds the Links, Vendors, OtherPayees and Clients tables. LoadGrid and the cell-edit handler
    ''' change or add Links rows in memory, and nothing reaches the database until btnSAve_Click
    ''' runs.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' True only while the constructor runs LoadData, so the combo and radio handlers skip LoadGrid
    ''' until the tables exist.
    ''' </summary>
    Private bLoading As Boolean = False

    ''' <summary>
    ''' Save returns False and puts the exception message in erMsg only if LoadDBParams throws;
    ''' otherwise it returns True.
    ''' </summary>
    Private Class VendorClientAccountNumbers
        Private mVendorID As Int32 = 0
        Private mVendorName As String = ""
        Private mClientID As Int32 = 0
        Private mClientName As String = ""
        Private mAccountNumber As String = ""

        Public Property VendorID() As Int32
            Get
                Return mVendorID
            End Get
            Set(ByVal Value As Int32)
                mVendorID = Value
            End Set
        End Property

        Public Property ClientID() As Int32
            Get
                Return mClientID
            End Get
            Set(ByVal Value As Int32)
                mClientID = Value
            End Set
        End Property

        Public Property AccountNumber() As String
            Get
                Return mAccountNumber
            End Get
            Set(ByVal Value As String)
                mAccountNumber = Value
            End Set
        End Property

        Public Function Save(ByRef erMsg As String) As Boolean
            Try
                LoadDBParams()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Collects parameters in an ArrayList and converts it to a typed OleDbParameter array;
        ''' with nothing added, the array is empty.
        ''' </summary>
        Private Function LoadDBParams() As OleDb.OleDbParameter()
            Dim alParams As New ArrayList

            Return alParams.ToArray(GetType(OleDb.OleDbParameter))
        End Function
    End Class

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Icon = Favicon

        bLoading = True

        LoadData()

        bLoading = False

    End Sub

    ''' <summary>
    ''' Each query fills its own named table in mDS. If one fails, its message is shown and the
    ''' method stops, so later tables are never created and the combos stay empty.
    ''' </summary>
    Private Sub LoadData()
        Try
            mDS = New DataSet
            Dim sErrorMessage As String = ""
            If Not DT.SelectFill("EXEC [LoadCDVendorLinks]", "Links", mDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            ' Holds the pending edit for each link. It is DBNull on every loaded row until
            ' LoadGrid seeds it, and the save handler relies on that to skip links the user never
            ' displayed.
            mDS.Tables("Links").Columns.Add("NewAccountNumber", GetType(String))

            If Not DT.SelectFill("EXEC [LoadVendors]", "Vendors", mDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            If Not DT.SelectFill("EXEC [LoadAllOtherPayees]", "OtherPayees", mDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            If Not DT.SelectFill("EXEC [LoadAllCDClients]", "Clients", mDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In mDS.Tables("Clients").Rows
                ' Each item pairs an ID with a display name, and LoadGrid reads the ID back from
                ' the selected item.
                Dim co As New ComboObj(xNullFunctions.iNull(dr("ClientID")), xNullFunctions.sNull(dr("ClientName")))
                cmbClients.Items.Add(co)
            Next

            For Each dr As DataRow In mDS.Tables("Vendors").Rows
                Dim co As New ComboObj(xNullFunctions.iNull(dr("VendorID")), xNullFunctions.sNull(dr("CompanyName")))
                cmbVendors.Items.Add(co)
            Next

            ' An empty filter with a sort string returns all payees ordered by PayeeName; vendors
            ' and clients keep the order their queries return.
            For Each dr As DataRow In mDS.Tables("OtherPayees").Select("", "PayeeName")
                Dim co As New ComboObj(xNullFunctions.iNull(dr("PayeeID")), xNullFunctions.sNull(dr("PayeeName")))
                cmbOtherPayee.Items.Add(co)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Every branch looks up the link for the selected entity paired with each listed entity. It
    ''' seeds or creates that link row and tags the grid row with it, so later cell edits update the
    ''' same DataRow.
    ''' </summary>
    Private Sub LoadGrid()
        dgAccountNumbers.Rows.Clear()

        ' In client mode the grid lists every vendor, followed by every other payee, for the one
        ' selected client.
        If rdoByClient.Checked Then
            If cmbClients.SelectedItem Is Nothing Then Exit Sub
            Dim iClientID As Int32 = CType(cmbClients.SelectedItem, ComboObj).ID
            dgAccountNumbers.Rows.Clear()
            For Each dr As DataRow In mDS.Tables("Vendors").Rows
                Dim dgr As New DataGridViewRow

                Dim bExists As Boolean = False
                ' Both branches of the loop below leave after the first match, so if several links
                ' match, only the first one is shown and edited.
                Dim drLinks() As DataRow = mDS.Tables("Links").Select("VendorID = " & xNullFunctions.iNull(dr("VendorID"), 1) & " AND ClientID = " & xNullFunctions.iNull(iClientID, 1))

                For Each drLink As DataRow In drLinks
                    bExists = True
                    dgr.Tag = drLink

                    ' A non-empty NewAccountNumber is a pending edit from earlier in this session
                    ' and is kept when the user switches away and back. Otherwise the loaded
                    ' number is copied in. Example: AccountNumber "A1" with NewAccountNumber
                    ' DBNull becomes "A1"/"A1", which save skips unless the user changes the cell.
                    If xNullFunctions.sNull(drLink("NewAccountNumber")) <> "" Then
                        Exit For
                    Else
                        drLink("NewAccountNumber") = drLink("AccountNumber")
                        Exit For
                    End If
                Next

                ' A vendor with no stored link gets a new in-memory row with both numbers "", so
                ' it is saved only if the user types a number. The OPID column stays DBNull here.
                If Not bExists Then
                    Dim drLink As DataRow = mDS.Tables("Links").NewRow
                    drLink("VendorID") = xNullFunctions.iNull(dr("VendorID"))
                    drLink("ClientID") = iClientID
                    drLink("NewAccountNumber") = ""
                    drLink("AccountNumber") = ""
                    mDS.Tables("Links").Rows.Add(drLink)

                    dgr.Tag = drLink
                End If

                ' The cell shows NewAccountNumber when it is non-empty and falls back to
                ' AccountNumber otherwise. IIf evaluates both arguments before choosing.
                dgr.CreateCells(dgAccountNumbers, LoadVendorDGR(dr, IIf(xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")) <> "", xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")), xNullFunctions.sNull(CType(dgr.Tag, DataRow)("AccountNumber")))))
                dgAccountNumbers.Rows.Add(dgr)
            Next

            For Each dr As DataRow In mDS.Tables("OtherPayees").Select("", "PayeeName")
                Dim dgr As New DataGridViewRow
                Dim bExists As Boolean = False

                ' Other payees are matched on OPID instead of VendorID. New rows below leave
                ' VendorID DBNull.
                Dim drLinks() As DataRow = mDS.Tables("Links").Select("OPID = " & xNullFunctions.iNull(dr("PayeeID"), 1) & " AND ClientID = " & xNullFunctions.iNull(iClientID, 1))

                For Each drLink As DataRow In drLinks
                    bExists = True
                    dgr.Tag = drLink

                    If xNullFunctions.sNull(drLink("NewAccountNumber")) <> "" Then
                        Exit For
                    Else
                        drLink("NewAccountNumber") = drLink("AccountNumber")
                        Exit For
                    End If
                Next

                If Not bExists Then
                    Dim drLink As DataRow = mDS.Tables("Links").NewRow
                    drLink("OPID") = xNullFunctions.iNull(dr("PayeeID"))
                    drLink("ClientID") = iClientID
                    drLink("NewAccountNumber") = ""
                    drLink("AccountNumber") = ""
                    mDS.Tables("Links").Rows.Add(drLink)

                    dgr.Tag = drLink
                End If

                dgr.CreateCells(dgAccountNumbers, LoadOPDGR(dr, IIf(xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")) <> "", xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")), xNullFunctions.sNull(CType(dgr.Tag, DataRow)("AccountNumber")))))
                dgAccountNumbers.Rows.Add(dgr)
            Next
        ElseIf rdoByVendor.Checked Then
            ' In vendor mode the grid lists every client for the selected vendor.
            If cmbVendors.SelectedItem Is Nothing Then Exit Sub
            Dim iVendorID As Int32 = CType(cmbVendors.SelectedItem, ComboObj).ID
            dgAccountNumbers.Rows.Clear()
            For Each dr As DataRow In mDS.Tables("Clients").Rows
                Dim dgr As New DataGridViewRow

                Dim bExists As Boolean = False
                Dim drLinks() As DataRow = mDS.Tables("Links").Select("VendorID = " & xNullFunctions.iNull(iVendorID, 1) & " AND ClientID = " & xNullFunctions.iNull(dr("ClientID"), 1))

                For Each drLink As DataRow In drLinks
                    bExists = True
                    dgr.Tag = drLink

                    If xNullFunctions.sNull(drLink("NewAccountNumber")) <> "" Then
                        Exit For
                    Else
                        drLink("NewAccountNumber") = drLink("AccountNumber")
                        Exit For
                    End If
                Next

                If Not bExists Then
                    Dim drLink As DataRow = mDS.Tables("Links").NewRow
                    drLink("VendorID") = iVendorID
                    drLink("ClientID") = xNullFunctions.iNull(dr("ClientID"))
                    drLink("NewAccountNumber") = ""
                    drLink("AccountNumber") = ""
                    mDS.Tables("Links").Rows.Add(drLink)

                    dgr.Tag = drLink
                End If

                dgr.CreateCells(dgAccountNumbers, LoadClientDGR(dr, IIf(xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")) <> "", xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")), xNullFunctions.sNull(CType(dgr.Tag, DataRow)("AccountNumber")))))
                dgAccountNumbers.Rows.Add(dgr)

            Next
        ElseIf rdoOtherPayee.Checked Then
            ' In other-payee mode the grid lists every client, matched by OPID for the selected
            ' payee. The rows describe clients, so LoadClientDGR builds them.
            If cmbOtherPayee.SelectedItem Is Nothing Then Exit Sub
            Dim iPayeeID As Int32 = CType(cmbOtherPayee.SelectedItem, ComboObj).ID
            dgAccountNumbers.Rows.Clear()
            For Each dr As DataRow In mDS.Tables("Clients").Rows
                Dim dgr As New DataGridViewRow

                Dim bExists As Boolean = False
                Dim drLinks() As DataRow = mDS.Tables("Links").Select("OPID = " & xNullFunctions.iNull(iPayeeID, 1) & " AND ClientID = " & xNullFunctions.iNull(dr("ClientID"), 1))

                For Each drLink As DataRow In drLinks
                    bExists = True
                    dgr.Tag = drLink

                    If xNullFunctions.sNull(drLink("NewAccountNumber")) <> "" Then
                        Exit For
                    Else
                        drLink("NewAccountNumber") = drLink("AccountNumber")
                        Exit For
                    End If
                Next

                If Not bExists Then
                    Dim drLink As DataRow = mDS.Tables("Links").NewRow
                    drLink("OPID") = iPayeeID
                    drLink("ClientID") = xNullFunctions.iNull(dr("ClientID"))
                    drLink("NewAccountNumber") = ""
                    drLink("AccountNumber") = ""
                    mDS.Tables("Links").Rows.Add(drLink)

                    dgr.Tag = drLink
                End If

                dgr.CreateCells(dgAccountNumbers, LoadClientDGR(dr, IIf(xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")) <> "", xNullFunctions.sNull(CType(dgr.Tag, DataRow)("NewAccountNumber")), xNullFunctions.sNull(CType(dgr.Tag, DataRow)("AccountNumber")))))
                dgAccountNumbers.Rows.Add(dgr)

            Next
        End If
    End Sub

    ''' <summary>
    ''' The cell order must match the grid columns: the name goes first and the account number
    ''' second, in the column the edit handler checks as colAccountNumber.
    ''' </summary>
    Private Function LoadVendorDGR(ByVal dr As DataRow, ByVal currAccountNumber As String) As Object()
        Dim alCells As New ArrayList

        With dr
            alCells.Add(xNullFunctions.sNull(.Item("CompanyName")))
            alCells.Add(currAccountNumber)
        End With

        Return alCells.ToArray(GetType(Object))
    End Function

    Private Function LoadOPDGR(ByVal dr As DataRow, ByVal currAccountNumber As String) As Object()
        Dim alCells As New ArrayList

        With dr
            ' The prefix marks payees apart from vendors in the mixed list shown in client mode.
            alCells.Add("*(OP) " & xNullFunctions.sNull(.Item("PayeeName")))
            alCells.Add(currAccountNumber)
        End With

        Return alCells.ToArray(GetType(Object))
    End Function
    Private Function LoadClientDGR(ByVal dr As DataRow, ByVal currAccountNumber As String) As Object()
        Dim alCells As New ArrayList

        With dr
            alCells.Add(xNullFunctions.sNull(.Item("ClientName")))
            alCells.Add(currAccountNumber)
        End With

        Return alCells.ToArray(GetType(Object))
    End Function

    Private Sub cmbClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbClients.SelectedIndexChanged
        If bLoading Then Exit Sub
        LoadGrid()
    End Sub

    ''' <summary>
    ''' One handler serves both the vendor and the other-payee combo, because LoadGrid reads the
    ''' radio buttons to decide which selection to use.
    ''' </summary>
    Private Sub cmbVendors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVendors.SelectedIndexChanged, cmbOtherPayee.SelectedIndexChanged
        If bLoading Then Exit Sub
        LoadGrid()
    End Sub

    ''' <summary>
    ''' Shows only the combo for the current mode and relabels the name column, then rebuilds the
    ''' grid.
    ''' </summary>
    Private Sub rdoByClient_CheckedChanged(sender As Object, e As EventArgs) Handles rdoByClient.CheckedChanged, rdoByVendor.CheckedChanged
        If bLoading Then Exit Sub

        If rdoByClient.Checked Then
            cmbOtherPayee.Visible = False
            cmbClients.Visible = True
            cmbVendors.Visible = False
            colClientVendor.HeaderText = "Vendor/Payee"
        ElseIf rdoByVendor.Checked Then
            cmbOtherPayee.Visible = False
            cmbClients.Visible = False
            cmbVendors.Visible = True
            colClientVendor.HeaderText = "Client"
        ElseIf rdoOtherPayee.Checked Then
            cmbOtherPayee.Visible = True
            cmbClients.Visible = False
            cmbVendors.Visible = False
            colClientVendor.HeaderText = "Client"
        End If

        LoadGrid()
    End Sub

    Private Sub dgAccountNumbers_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgAccountNumbers.CellValueChanged
        ' Header rows (index -1) and the name column are ignored. Only the account-number cell
        ' writes its value, converted through sNull, back to the tagged link row.
        If e.RowIndex > -1 AndAlso e.ColumnIndex = colAccountNumber.Index Then
            CType(dgAccountNumbers.Rows(e.RowIndex).Tag, DataRow)("NewAccountNumber") = xNullFunctions.sNull(dgAccountNumbers.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        End If
    End Sub

    Private Sub dgAccountNumbers_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgAccountNumbers.CurrentCellDirtyStateChanged

    End Sub

    ''' <summary>
    ''' Builds the statements first and runs them all in a single ExecuteMultiple call. If that call
    ''' fails or anything throws, the message is shown and the form stays open.
    ''' </summary>
    Private Sub btnSAve_Click(sender As Object, e As EventArgs) Handles btnSAve.Click
        Try
            Dim alSaves As New ArrayList

            For Each dr As DataRow In mDS.Tables("Links").Rows
                ' Rows never shown in the grid still have DBNull and are skipped. Example: loaded
                ' "A1", edited to "B2" gives a statement passing VendorID, OPID, ClientID and
                ' "B2", while "A1"/"A1" gives none. A new row edited from "" to "C3" is also sent.
                If Not IsDBNull(dr("NewAccountNumber")) AndAlso xNullFunctions.sNull(dr("AccountNumber")) <> xNullFunctions.sNull(dr("NewAccountNumber")) Then
                    alSaves.Add("EXEC [SaveCDVendorLinks] " & xNullFunctions.iNull(dr("VendorID")) & ", " & xNullFunctions.iNull(dr("OPID")) & "," & xNullFunctions.iNull(dr("ClientID")) & ", " & xNullFunctions.sNull(dr("NewAccountNumber"), 1))
                End If
            Next

            Dim erMsg As String = ""
            ' With no changes no statement runs, and the form still closes with OK.
            If alSaves.Count > 0 Then
                If Not DT.ExecuteMultiple(alSaves, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            Exit Sub
        End Try

        ' Setting DialogResult closes the form when it is shown modally and reports success to the
        ' caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmCDVendorClientAccountNumbers_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Repaints the gradient over the whole client area on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
