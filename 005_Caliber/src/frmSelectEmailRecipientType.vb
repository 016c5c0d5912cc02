''' <summary>
''' Dialog that gathers which recipient groups an email should go to (owners, occupants, client
''' contacts, vendors, third party), plus an ACH filter and an optional district, and hands them
''' back through read-only properties once DialogResult is OK. The constructor decides whether the
''' ACH picker is shown, Load fills the ACH choices and the district list, and checking the
''' selected-contacts radio loads the contact groups the first time it is needed. The Select button
''' turns the chosen group into a distinct list of group IDs before closing, so ClientID should be
''' set before the dialog is shown because both group queries pass it. Every handler follows one
''' logging pattern: Enter, a stopwatch, Fault and rethrow on error, and a timing Log in Finally.
''' </summary>
Public Class frmSelectEmailRecipientType
    ''' <summary>
    ''' Passed to both client-contact group queries; stays 0 unless the caller sets ClientID.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Written only by btnSelect_Click, which resets it on each click before checking the radio.
    ''' </summary>
    Private mUseSelectedClientContacts As Boolean = False
    ''' <summary>
    ''' Stays Nothing until GetClientContactGroupIDs runs; after that it holds distinct integer
    ''' group IDs.
    ''' </summary>
    Private mClientContactsGroupIDs As ArrayList = Nothing
    ''' <summary>
    ''' Stays empty until GetInfoForGroupIDs copies the selected group's text; a later call with no
    ''' selection keeps the earlier value.
    ''' </summary>
    Private mGroupName As String = ""
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public ReadOnly Property ACHFilterOption() As AlmeVo.Enums.ACHFilterOptions
        Get
            ' When nothing is selected, the fallback is All, so callers always get a defined
            ' option.
            If Not cmbACHOptions.SelectedItem Is Nothing Then
                ' The ComboObj IDs added in Load (0, 1, 2) are cast straight to the enum, so they
                ' must match its underlying values.
                Return CType(CType(cmbACHOptions.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.ACHFilterOptions)
            Else
                Return AlmeVo.Enums.ACHFilterOptions.All
            End If
        End Get
    End Property
    Public ReadOnly Property ClientContacts() As Boolean
        Get
            Return chkClientContacts.Checked
        End Get
    End Property
    Public ReadOnly Property UseSelectedClientContacts() As Boolean
        Get
            Return mUseSelectedClientContacts
        End Get
    End Property
    Public ReadOnly Property ClientContactGroupIDs() As ArrayList
        Get
            Return mClientContactsGroupIDs
        End Get
    End Property
    Public ReadOnly Property GroupName() As String
        Get
            Return mGroupName
        End Get
    End Property
    Public ReadOnly Property DistrictNumber() As String
        Get
            ' Index 0 is the "[All Districts]" entry added by LoadDistrictNumberCombo, and -1
            ' means the list is empty. Both give Nothing, so only a real district yields a string.
            If Me.cboDistrictNumbers.SelectedIndex > 0 Then
                Return cboDistrictNumbers.SelectedItem.ToString
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Owners() As Boolean
        Get
            Return chkOwners.Checked
        End Get
    End Property
    Public ReadOnly Property AllOwners() As Boolean
        Get
            ' True only when the Owners box and the all-owners radio are both checked.
            Return chkOwners.Checked And rAllOwners.Checked
        End Get
    End Property

    Public ReadOnly Property Occupants() As Boolean
        Get
            Return chkOccupants.Checked
        End Get
    End Property

    Public ReadOnly Property AllClientContacts() As Boolean
        Get
            ' Same rule as AllOwners: the Client Contacts box and the all-contacts radio must both
            ' be checked.
            Return chkClientContacts.Checked And rAllClientContacts.Checked
        End Get
    End Property
    Public ReadOnly Property Vendors() As Boolean
        Get
            Return chkVendors.Checked
        End Get
    End Property

    Public ReadOnly Property VendorExpired() As Boolean
        Get
            Return chkVExpired.Checked
        End Get
    End Property

    Public ReadOnly Property VendorExpiring() As Boolean
        Get
            Return chkVExpiring.Checked
        End Get
    End Property

    Public ReadOnly Property ExpiringDays() As Decimal
        Get
            ' Returns the spinner's value whether or not the vendor boxes are checked, so callers
            ' decide when it applies.
            Return udVDays.Value
        End Get
    End Property

    Public ReadOnly Property ThirdParty() As Boolean
        Get
            Return chkThirdParty.Checked
        End Get
    End Property

    ''' <summary>
    ''' bShowACHOptions only switches the visibility of the ACH combo and its label; the combo is
    ''' filled in Load either way, so ACHFilterOption still answers All when it is hidden.
    ''' </summary>
    Public Sub New(ByVal bShowACHOptions As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        'Add any initialization after the InitializeComponent() call.
        If bShowACHOptions Then
            cmbACHOptions.Visible = True
            lblACH.Visible = True
        Else
            cmbACHOptions.Visible = False
            lblACH.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the group combo, then refills it from the LoadClientContactGroups procedure for the
    ''' current client and division. Each row becomes a ListItem of GroupName and GroupID, and the
    ''' first item is selected.
    ''' </summary>
    Private Sub LoadClientContactGroups()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lItem As Common_Objects.ListItem = Nothing
            Dim sER As String = ""
            Dim ds As New DataSet
            Dim GroupID As Integer = 0
            Dim sSQL As String = ""

            ' The local is named GroupID but holds the current division's ID, and it stays 0 when
            ' no division is active.
            If Not Globals.gCore.CurrentDivision Is Nothing Then
                GroupID = Globals.gCore.CurrentDivision.DivisionID
            End If

            Me.cboClientContactTypes.Items.Clear()

            sSQL = "EXEC LoadClientContactGroups " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(GroupID, 1, True)
            Globals.DT.SelectFill(sSQL, "G", ds, sER)
            For Each Dr As DataRow In ds.Tables("G").Rows
                lItem = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(Dr("GroupName"), 0, True), AlmeVo.xNullFunctions.iNull(Dr("GroupID"), 0, True))
                cboClientContactTypes.Items.Add(lItem)
            Next
            ' Choosing the first item gives GetInfoForGroupIDs a SelectedItem to read when the
            ' user never touches the combo.
            If cboClientContactTypes.Items.Count > 0 Then
                cboClientContactTypes.SelectedIndex = 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the district combo with distinct, non-deleted district numbers. The scope is the
    ''' current client if one is set, otherwise the current division, otherwise every unit. The
    ''' group box is hidden first and is shown again only when the query returns rows.
    ''' </summary>
    Private Sub LoadDistrictNumberCombo()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sER As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            gDistrictNumber.Visible = False
            Me.cboDistrictNumbers.Items.Clear()

            If Not Globals.gCore.CurrentClient Is Nothing Then
                sSQL = "SELECT DISTINCT DistrictNumber FROM Units WHERE ClientID = " & Globals.gCore.CurrentClient.ClientID & " AND ISNULL(DistrictNumber, '') <> '' AND IsDeleted = 0 ORDER BY DistrictNumber"
            ElseIf Not Globals.gCore.CurrentDivision Is Nothing Then
                sSQL = "SELECT DISTINCT u.DistrictNumber FROM Units u INNER JOIN Clients c ON u.ClientID = c.ClientID WHERE c.DivisionID = " & Globals.gCore.CurrentDivision.DivisionID & " AND ISNULL(u.DistrictNumber, '') <> '' AND u.IsDeleted = 0 ORDER BY DistrictNumber"
            Else
                sSQL = "SELECT DISTINCT DistrictNumber FROM Units WHERE ISNULL(DistrictNumber, '') <> '' AND IsDeleted = 0 ORDER BY DistrictNumber"
            End If

            If Globals.DT.SelectFill(sSQL, "DN", ds, sER) Then
                If ds.Tables("DN").Rows.Count > 0 Then
                    ' The placeholder sits at index 0, which DistrictNumber treats as no district.
                    ' For example, rows "D1" and "D2" give the items "[All Districts]", "D1" and
                    ' "D2".
                    Me.cboDistrictNumbers.Items.Add("[All Districts]")
                    gDistrictNumber.Visible = True
                    For Each Dr As DataRow In ds.Tables("DN").Rows
                        ' Any value that trims to empty is skipped, so only non-blank districts
                        ' follow the placeholder.
                        If AlmeVo.xNullFunctions.sNull(Dr("DistrictNumber"), 0, True).Trim <> "" Then
                            Me.cboDistrictNumbers.Items.Add(AlmeVo.xNullFunctions.sNull(Dr("DistrictNumber"), 0, True))
                        End If
                    Next
                    ' Starting on the placeholder means DistrictNumber returns Nothing until the
                    ' user picks a real district.
                    cboDistrictNumbers.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selected group's name into mGroupName, then has GetClientContactGroupIDs resolve
    ''' it to IDs. The inner Try turns any exception into False with its text in erMsg, so callers
    ''' get a result rather than an exception for those failures.
    ''' </summary>
    Private Function GetInfoForGroupIDs(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim DivisionID As Integer = 0

                If Not Globals.gCore.CurrentDivision Is Nothing Then
                    DivisionID = Globals.gCore.CurrentDivision.DivisionID
                End If

                ' The name comes from the ListItem's Text, not its ID, so the lookup runs by group
                ' name within the division and client.
                If Not Me.cboClientContactTypes.SelectedItem Is Nothing Then
                    mGroupName = CType(cboClientContactTypes.SelectedItem, Common_Objects.ListItem).Text
                End If

                ' A False result passes up unchanged, keeping the erMsg text set by the lookup.
                If Not GetClientContactGroupIDs(DivisionID, mGroupName, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    ''' <summary>
    ''' Runs the LoadClientContactGroupIDs procedure with the division ID, the client ID and the
    ''' group name, and collects the returned GroupID values without duplicates into
    ''' mClientContactsGroupIDs. It returns False, with erMsg set, when the call fails or throws.
    ''' </summary>
    Private Function GetClientContactGroupIDs(ByVal iDivisionID As Integer, ByVal sGroupName As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {iDivisionID, sGroupName, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' The list is replaced before the query runs, so after a failure the property
                ' shows an empty list rather than the previous result.
                mClientContactsGroupIDs = New ArrayList
                Dim ds As New DataSet
                Dim alParams As New ArrayList

                alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.[Integer], iDivisionID, "@DivisionID", ParameterDirection.Input, 0))
                alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.[Integer], mClientID, "@ClientID", ParameterDirection.Input, 0))
                alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, sGroupName, "@GroupName", ParameterDirection.Input, 0))

                ' The parameters go in DivisionID, ClientID, GroupName order. When ExecuteSPFill
                ' reports failure, erMsg already holds its message and the method returns False.
                If Not Globals.DT.ExecuteSPFill("[LoadClientContactGroupIDs]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "IDs", ds, erMsg) Then Return False

                For Each Dr As DataRow In ds.Tables("IDs").Rows
                    ' Contains compares boxed integers by value, so rows with GroupID 5, 5 and 7
                    ' give the list [5, 7].
                    If Not mClientContactsGroupIDs.Contains(AlmeVo.xNullFunctions.iNull(Dr("GroupID"), 0, True)) Then
                        mClientContactsGroupIDs.Add(AlmeVo.xNullFunctions.iNull(Dr("GroupID"), 0, True))
                    End If
                Next
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    ''' <summary>
    ''' Adds the three ACH choices with IDs 0, 1 and 2 and selects "All", then builds the district
    ''' list. These run on Load, after the constructor has set the ACH visibility.
    ''' </summary>
    Private Sub frmSelectEmailRecipientType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            cmbACHOptions.Items.Add(New SharedObjects.ComboObj(0, "All"))
            cmbACHOptions.Items.Add(New SharedObjects.ComboObj(1, "ACH Recipients Only"))
            cmbACHOptions.Items.Add(New SharedObjects.ComboObj(2, "Non-ACH Recipients Only"))
            cmbACHOptions.SelectedIndex = 0
            Call LoadDistrictNumberCombo()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub chkOwners_CheckedChanged(sender As Object, e As EventArgs) Handles chkOwners.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The owner options inside the panel are usable only while the Owners box is checked.
            pnlOwners.Enabled = chkOwners.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub chkClientContacts_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientContacts.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The panel follows the checkbox, while the selected-contacts radio is enabled either
            ' way.
            pnlClientContacts.Enabled = chkClientContacts.Checked
            rSelectedClientContacts.Enabled = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck. The guard queries the groups only when the
    ''' radio becomes checked and the combo is still empty, so switching back and forth loads them
    ''' once.
    ''' </summary>
    Private Sub rSelectedClientContacts_CheckedChanged(sender As Object, e As EventArgs) Handles rSelectedClientContacts.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            cboClientContactTypes.Enabled = True
            If rSelectedClientContacts.Checked And cboClientContactTypes.Items.Count = 0 Then
                Call LoadClientContactGroups()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Any ACH choice except "All" (index 0) asks for confirmation first. Cancel returns
            ' and leaves the dialog open with nothing changed.
            If cmbACHOptions.SelectedIndex > 0 Then
                If MsgBox("Selecting this ACH option will substantially slow the loading of email recipients.", MsgBoxStyle.OkCancel, "Performance Option") = MsgBoxResult.Cancel Then Return
            End If

            ' The flag is reset first, so a second click after switching back to all contacts
            ' doesn't leave a stale True.
            mUseSelectedClientContacts = False
            If rSelectedClientContacts.Checked Then
                mUseSelectedClientContacts = True
                Dim sER As String = ""

                ' Group IDs are resolved only in selected-contacts mode. On failure the message is
                ' shown and the dialog stays open, so DialogResult is never set to OK with a
                ' partial list.
                If Not GetInfoForGroupIDs(sER) Then
                    MsgBox(sER, MsgBoxStyle.Exclamation)
                    Return
                End If
            End If

            ' Setting DialogResult closes a modal form, and callers read the properties only after
            ' they see OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Cancel changes no fields, so callers should ignore the properties when the result is
            ' Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub frmSelectEmailRecipientType_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Draws the themed gradient over the whole client area on every paint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub chkVendors_CheckedChanged(sender As Object, e As EventArgs) Handles chkVendors.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The expired, expiring and days controls are usable only while the Vendors box is
            ' checked.
            pnlVendors.Enabled = chkVendors.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The clicked control is passed to GetNaviToolTip, which decides which help text to
            ' show.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub pbHelpVendors_Click(sender As Object, e As EventArgs) Handles pbHelpVendors.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Same as pbHelp_Click, but wired to the vendors help image.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub
End Class
