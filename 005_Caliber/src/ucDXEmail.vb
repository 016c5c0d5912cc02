' A user control that lists email addresses in a DevExpress grid and lets the user view, add,
' edit, soft-delete and write to them. LoadControl takes the caller's list and hands it to
' SetDataSource, which fills each address's display name from _ListOfNames, binds the grid and
' hides rows marked Deleted. The toolbar and double-click handlers act on the focused row through
' frmEmail, change State on the shared list objects and raise SomethingChanged. UpdateListOfNames
' must run before a rebind for the Name column to use new names. SendEmail opens the email
' library's form with contact field codes, or falls back to a mailto navigation in a WebBrowser.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo.Enums
Public Class ucDXEmail
    Private _ReadOnly As Boolean = False
    ''' <summary>
    ''' Holds the caller's own list object after LoadControl, so adds, state changes and ClearRows
    ''' all act on the caller's collection.
    ''' </summary>
    Private _Emails As New List(Of EmailAddress)
    Private _ListOfNames As New List(Of ListItem)
    Private _RefType As ObjectTypes = ObjectTypes.Contact
    ''' <summary>
    ''' True only while the grid is being bound; TriggerSomethingChanged returns early while it is
    ''' set.
    ''' </summary>
    Private _IsLoading As Boolean = False
    Private _MailBrowser As WebBrowser = Nothing

    Public Event SomethingChanged()

    Public Property ListOfNames As List(Of ListItem)
        Get
            Return _ListOfNames
        End Get
        Set(ByVal value As List(Of ListItem))
            _ListOfNames = value
        End Set
    End Property

    ''' <summary>
    ''' reftype is stored here because tsbNew stamps it onto every address it adds later.
    ''' </summary>
    Public Sub LoadControl(ByRef eas As List(Of EmailAddress), bReadOnly As Boolean, reftype As ObjectTypes)
        _RefType = reftype  'Important to set this here
        _Emails = eas
        _ReadOnly = bReadOnly
        tsbNew.Enabled = Not _ReadOnly

        SetDataSource()
    End Sub

    Private Sub SetDataSource()
        gcMain.DataSource = Nothing

        ' Names are recomputed on every rebind, so changes from UpdateListOfNames show only after
        ' the next SetDataSource call.
        For Each ec As EmailAddress In _Emails
            ec.NameOptionName = GetNameOptionName(ec.NameOption)
        Next

        _IsLoading = True
        gcMain.DataSource = _Emails
        _IsLoading = False

        Dim ColumnsToShow As String() = New String() {"Email", "EmailTypeName", "NameOptionName", "IsPrimary", "IsSecondary", "UseInMailMatrix"}
        Dim ColumnsToCenter As String() = New String() {"EmailTypeName", "IsPrimary", "IsSecondary", "UseInMailMatrix"}
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            col.Visible = ColumnsToShow.Contains(col.FieldName)
            ' IndexOf returns -1 for fields not in ColumnsToShow, which keeps them hidden; shown
            ' ones follow the array, e.g. Email at 0 and UseInMailMatrix at 5.
            col.VisibleIndex = ColumnsToShow.ToList.IndexOf(col.FieldName)
            col.Caption = FixColumnHeader(col.FieldName)
            col.OptionsColumn.ShowInCustomizationForm = col.Visible
            If ColumnsToCenter.Contains(col.FieldName) Then
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If
        Next
        ' Deleted addresses stay in the list with State Deleted and are only hidden here, so the
        ' caller still sees them.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.Deleted
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
        ' Leaves no row focused; every row handler checks for a negative handle before acting.
        gvMain.FocusedRowHandle = -1
    End Sub

    ''' <summary>
    ''' Maps field names to grid captions; any unmapped name, such as "Email", is returned
    ''' unchanged.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        Select Case fn
            Case "EmailTypeName"
                Return "Type"
            Case "NameOptionName"
                Return "Name"
            Case "IsPrimary"
                Return "Primary"
            Case "IsSecondary"
                Return "Secondary"
            Case "UseInMailMatrix"
                Return "Mail Matrix"
            Case Else
                Return fn
        End Select
    End Function

    ''' <summary>
    ''' Compares the enum's integer with each item's Value; with no match, or an empty list, the
    ''' Name cell gets an empty string.
    ''' </summary>
    Private Function GetNameOptionName(nOption As NameOptions) As String
        For Each li As ListItem In _ListOfNames
            If CInt(li.Value) = CType(nOption, Integer) Then Return li.Text
        Next
        Return ""
    End Function

    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Return

        Dim ea As EmailAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
        ' Passes True in the slot where tsbEdit passes _ReadOnly, and the result of the dialog is
        ' ignored.
        Dim fEmail As frmEmail = New frmEmail(ea, _ListOfNames, True)
        fEmail.ShowDialog()
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim ea As EmailAddress = Nothing
        ' ea is Nothing, so the address comes back through NewEmail; a full rebind follows so its
        ' Name cell is filled.
        Dim fEmail As frmEmail = New frmEmail(ea, _ListOfNames, False)
        If fEmail.ShowDialog = DialogResult.OK Then
            fEmail.NewEmail.RefType = _RefType
            _Emails.Add(fEmail.NewEmail)
            SetDataSource()
            TriggerSomethingChanged()
        End If
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Return

        Dim ea As EmailAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
        Dim fEmail As frmEmail = New frmEmail(ea, _ListOfNames, _ReadOnly)
        If fEmail.ShowDialog = DialogResult.OK Then
            ' Only the grid is refreshed, not rebound, so NameOptionName is not recomputed after
            ' an edit.
            ea.State = ObjectStates.Modified
            gvMain.RefreshData()
            TriggerSomethingChanged()
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Return
        If MsgBox("Are you sure you want to delete this email address?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            Dim ea As EmailAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' Soft delete: after RefreshData the State filter removes the row from view.
            ea.State = ObjectStates.Deleted
            gvMain.RefreshData()
            TriggerSomethingChanged()
        End If
    End Sub

    Private Sub tsbSendEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSendEmail.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Return
        Dim ea As EmailAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
        SendEmail(ea)
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        ' Reuses the button handlers so their focused-row checks also guard double-clicks.
        If _ReadOnly Then
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        tsbView.Enabled = e.FocusedRowHandle >= 0
        ' Edit, delete and send all need a focused row and a writable control; view needs only the
        ' row.
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbSendEmail.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub

    ''' <summary>
    ''' Rebuilds the name choices; e.g. fn1 "Ann", ln1 "Lee", fn2 "Bob", ln2 "Lee", ent "" gives
    ''' "Ann Lee" as Name1, "Bob Lee" as Name2 and dn as Joint.
    ''' </summary>
    Public Sub UpdateListOfNames(fn1 As String, ln1 As String, fn2 As String, ln2 As String, ent As String, dn As String)
        _ListOfNames.Clear()
        If fn1 <> "" Then _ListOfNames.Add(New ListItem(fn1 & " " & ln1, NameOptions.Name1))   'Name1
        If fn2 <> "" Then _ListOfNames.Add(New ListItem(fn2 & " " & ln2, NameOptions.Name2))
        If ent <> "" Then _ListOfNames.Add(New ListItem(ent, NameOptions.Entity))
        ' Joint is offered only when both first names exist and no entity is given.
        If ent = "" And fn1 <> "" And fn2 <> "" Then _ListOfNames.Add(New ListItem(dn, NameOptions.Joint))
        ' Falls back to the last name alone as Name1 when there are no first names and no entity.
        If fn1 = "" And fn2 = "" And ln1 <> "" And ent = "" Then _ListOfNames.Add(New ListItem(ln1, NameOptions.Name1))
    End Sub

    ''' <summary>
    ''' Empties the caller's list as well and raises no SomethingChanged.
    ''' </summary>
    Public Sub ClearRows()
        _Emails.Clear()
        gvMain.RefreshData()
    End Sub

    Private Sub TriggerSomethingChanged()
        If _IsLoading Then Return
        RaiseEvent SomethingChanged()
    End Sub

    ''' <summary>
    ''' The WebBrowser created by SendEmail is kept for reuse, so it is released here with the
    ''' control.
    ''' </summary>
    Private Sub ucDXEmail_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _MailBrowser IsNot Nothing Then _MailBrowser.Dispose()
        _MailBrowser = Nothing
    End Sub

    Private Function GetParams(iContactID As Integer) As OleDb.OleDbParameter()
        Dim p1 As OleDb.OleDbParameter = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iContactID, "@ContactID", ParameterDirection.Input, 0)
        Dim params() As OleDb.OleDbParameter = {p1}
        Return params
    End Function

    Private Sub SendEmail(emailAddress As EmailAddress)
        Dim oConnect As CaliberData.ConnectionParameters = New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

        Dim bBeta As Boolean = EmailLibrary.Email.IsEmailBeta(oConnect)
        Dim sError As String = ""
        Dim useDefaultClient = (New UserLibrary.User).UseDefaultEmailClient(oConnect, SharedObjects.Globals.gUsr.RefID, sError)

        Dim lFieldCodes As List(Of EmailLibrary.Classes.FieldCodeHelper) = Nothing

        ' The library form is used only when the beta flag is on and the user has not chosen the
        ' default client.
        If bBeta And Not useDefaultClient Then

            ' Field codes are built only for addresses owned by a contact; otherwise lFieldCodes
            ' stays Nothing and the form opens without them.
            If emailAddress.RefID > 0 And emailAddress.RefType = AlmeVo.Enums.ObjectTypes.Contact Then

                Dim dsData As DataSet = New DataSet

                If Globals.DT.ExecuteSPFill("[GetContactFieldCodeHelperInfoByContactID]",
                                                    GetParams(emailAddress.RefID), "FC", dsData, sError) Then

                    ' Only the first returned row supplies the ClientName, Manager and Name
                    ' values.
                    If dsData.Tables(0).Rows.Count > 0 Then

                        Dim dr As DataRow = dsData.Tables(0).Rows(0)

                        lFieldCodes = New List(Of EmailLibrary.Classes.FieldCodeHelper)

                        Dim fcClientName As EmailLibrary.Classes.FieldCodeHelper =
                            New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", CStr(dr("ClientName")))

                        Dim fcManager As EmailLibrary.Classes.FieldCodeHelper =
                            New EmailLibrary.Classes.FieldCodeHelper("[Manager]", CStr(dr("Manager")))

                        Dim fcName As EmailLibrary.Classes.FieldCodeHelper =
                            New EmailLibrary.Classes.FieldCodeHelper("[Name]", CStr(dr("Name")))

                        lFieldCodes.Add(fcClientName)
                        lFieldCodes.Add(fcManager)
                        lFieldCodes.Add(fcName)

                    End If

                End If
            End If

            Dim eMailForm As EmailFormsLibrary.Forms.frmMain = New EmailFormsLibrary.Forms.frmMain(emailAddress.Email, EmailLibrary.Email.EmailProviders.Unknown, oConnect,
                                                                                                   EmailLibrary.Email.EmailSettingTypes.IMAP, False, Nothing, "", "",
                                                                                                   False, -1, 0, lFieldCodes)
            ' Shown modeless, so the control stays usable while the message is composed.
            eMailForm.Show()
        Else
            ' Created once and reused; navigating to a mailto address hands it to the system's
            ' mail handler.
            If _MailBrowser Is Nothing Then _MailBrowser = New WebBrowser
            Dim eMail As WebBrowser = _MailBrowser
            eMail.Navigate("MailTo:" & emailAddress.Email)
        End If

    End Sub

End Class
