' Edits one pass, badge or key entry for a unit account and hands the edited values back through
' read-only properties; the form itself writes nothing to the database. Load fills the type list
' from a stored procedure and the issued-to list from the account's contacts, then copies an
' existing entry into the controls when one was passed in. Both lists end with an "<Add New>"
' entry whose selection opens an input box, and the bIsLoading flag keeps those handlers quiet
' while Load sets indexes. Save only checks that a type and a recipient are chosen and returns OK,
' after which the caller reads the properties.
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports Common_Objects
Imports ThemeTools

Public Class frmPassBadgeKeyDetail
    ''' <summary>
    ''' Used for a new entry: mCurPBK stays Nothing, so Load clears every control.
    ''' </summary>
    Public Sub New(ByVal ua As UnitAccount)

        ' This call is required by the designer.
        InitializeComponent()

        'Set form icon
        Me.Icon = SharedObjects.Globals.Favicon

        'Add any initialization after the InitializeComponent() call.
        mCurUnitAccount = ua
    End Sub

    ''' <summary>
    ''' Used to edit an existing entry, whose values Load copies into the controls.
    ''' </summary>
    Public Sub New(ByVal ua As UnitAccount, ByVal pbk As PassBadgeKey)

        ' This call is required by the designer.
        InitializeComponent()

        'Set form icon
        Me.Icon = SharedObjects.Globals.Favicon

        'Store values
        Me.mCurUnitAccount = ua
        Me.mCurPBK = pbk

    End Sub
    Private mCurUnitAccount As UnitAccount
    Private mCurPBK As PassBadgeKey
    ''' <summary>
    ''' True only while Load sets selections, so the SelectedIndexChanged handlers don't open input
    ''' boxes for those programmatic changes.
    ''' </summary>
    Private bIsLoading As Boolean = False
    Private Sub frmPassBadgeKeyDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer

        bIsLoading = True

        Call LoadTypesCombobox()

        Call LoadIssuedToCombobox()

        If Not Me.mCurPBK Is Nothing Then
            For x = 0 To Me.cboTypes.Items.Count - 1
                If CType(Me.cboTypes.Items(x), ListItem).Value = Me.mCurPBK.Type Then
                    Me.cboTypes.SelectedIndex = x
                    Exit For
                End If
            Next

            Me.dpIssued.Value = Me.mCurPBK.IssuedDate
            ' Expiry values not later than this cutoff count as "no expiry": the picker is
            ' unchecked and shows today, so DoesExpire later reports False.
            If Me.mCurPBK.Expires > New Date(2001, 1, 1) Then
                Me.dpExpires.Value = Me.mCurPBK.Expires
                Me.dpExpires.Checked = True
            Else
                Me.dpExpires.Value = Today()
                Me.dpExpires.Checked = False
            End If

            ' Recipients are matched by exact display text, so a name typed by hand earlier, or a
            ' contact renamed since, finds no match here.
            For x = 0 To Me.cboIssuedTo.Items.Count - 1
                If Me.cboIssuedTo.Items(x).ToString = Me.mCurPBK.IssuedTo Then
                    Me.cboIssuedTo.SelectedIndex = x
                    Exit For
                End If
            Next
            ' A saved recipient missing from the contact list is put at the top and selected, so
            ' it is kept rather than lost on save.
            If Me.cboIssuedTo.SelectedItem Is Nothing And Me.mCurPBK.IssuedTo <> "" Then
                Me.cboIssuedTo.Items.Insert(0, Me.mCurPBK.IssuedTo)
                Me.cboIssuedTo.SelectedIndex = 0
            End If

            Me.txtSerialNumber.Text = Me.mCurPBK.SerialNumber
            Me.txtNotes.Text = Me.mCurPBK.Note
        Else
            ' A new entry starts with no type or recipient, so Save forces the user to choose
            ' both.
            Me.cboTypes.SelectedIndex = -1
            Me.dpIssued.Value = Today()
            Me.dpExpires.Value = Today()
            Me.dpExpires.Checked = False
            Me.cboIssuedTo.SelectedIndex = -1
            Me.txtSerialNumber.Text = ""
            Me.txtNotes.Text = ""
        End If

        Me.bIsLoading = False
    End Sub

    ''' <summary>
    ''' Each ListItem carries PBKType as its text and TypeID as its value, and Type reads that value
    ''' back.
    ''' </summary>
    Private Sub LoadTypesCombobox()
        Dim ds As New DataSet
        Dim sErrString As String = "", sSQL As String = ""
        Dim dr As DataRow

        Me.cboTypes.Items.Clear()

        sSQL = "EXEC LoadPassBadgeKeyTypes"

        If Globals.DT.SelectFill(sSQL, "typ", ds, sErrString) Then
            For Each dr In ds.Tables("typ").Rows
                Me.cboTypes.Items.Add(New ListItem(sNull(dr.Item("PBKType")), iNull(dr.Item("TypeID"))))
            Next
        Else
            ' On failure the message is shown but "<Add New>" is still appended, so the list
            ' always ends with it.
            MsgBox("Unable to load the list of types." & vbCrLf & sErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

        ' Value 0 marks an entry with no TypeID; types typed in by the user get 0 as well.
        Me.cboTypes.Items.Add(New ListItem("<Add New>", 0))
    End Sub

    Private Sub LoadIssuedToCombobox()
        Dim sErr As String
        Dim uc As CommonClasses.Contact

        Me.cboIssuedTo.Items.Clear()

        ' Contacts are loaded only when the account has none yet; any error text from the load is
        ' ignored.
        If Me.mCurUnitAccount.Contacts.Count = 0 Then
            sErr = ""
            Me.mCurUnitAccount.LoadContacts(sErr)
        End If

        For Each uc In Me.mCurUnitAccount.Contacts
            ' A contact yields up to two names, for example FirstName1 "Ann", LastName1 "Lee",
            ' FirstName2 "Bob", LastName2 "" gives "Ann Lee" and "Bob Lee"; a contact with neither
            ' last name falls back to its Entity.
            If uc.LastName1 <> "" Or uc.LastName2 <> "" Then
                If uc.LastName1 <> "" Then Me.cboIssuedTo.Items.Add((uc.FirstName1 & " " & uc.LastName1).Trim)
                If uc.LastName2 <> "" Then
                    Me.cboIssuedTo.Items.Add((uc.FirstName2 & " " & uc.LastName2).Trim)
                Else
                    If uc.FirstName2 <> "" Then Me.cboIssuedTo.Items.Add((uc.FirstName2 & " " & uc.LastName1).Trim)
                End If
            Else
                If uc.Entity <> "" Then
                    Me.cboIssuedTo.Items.Add(uc.Entity.Trim)
                End If
            End If
            ' Family members follow their contact, marked with a suffix that IssuedTo returns as
            ' part of the name.
            For Each fm As FamilyMember In uc.FamilyMembers
                Me.cboIssuedTo.Items.Add(fm.Name & " (family member)")
            Next
        Next

        Me.cboIssuedTo.Items.Add("<Add New>")

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' "<Add New>" can't still be selected here, because its handler either replaces the
        ' selection or clears it.
        If Me.cboTypes.SelectedItem Is Nothing Then
            MsgBox("You must select a type before saving this item.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If Me.cboIssuedTo.SelectedItem Is Nothing Then
            MsgBox("You must specify an 'issue to' party before saving this item.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedIndexChanged
        Dim x As Integer
        If Not bIsLoading Then
            If Not Me.cboTypes.SelectedItem Is Nothing Then
                ' The new type is kept only in the list with value 0; the caller sees it through
                ' TypeName while Type returns 0.
                If CType(Me.cboTypes.SelectedItem, ListItem).Text = "<Add New>" Then
                    Dim sType As String = InputBox("Please enter a new type:", "Enter New Type")
                    If sType.Trim <> "" Then
                        Dim bDone As Boolean = False

                        Dim objType As New ListItem(sType.Trim, 0)
                        ' The loop stops before the last item so "<Add New>" is never compared;
                        ' for "Badge", "Key", "<Add New>" and input "Fob", "Key" is the first
                        ' greater text, so "Fob" goes in at index 1.
                        For x = 0 To Me.cboTypes.Items.Count - 2
                            If CType(Me.cboTypes.Items.Item(x), ListItem).Text > sType Then
                                Me.cboTypes.Items.Insert(x, objType)
                                bDone = True
                                Exit For
                            End If
                        Next

                        ' Input that sorts after every type goes just before "<Add New>" so that
                        ' entry stays last.
                        If Not bDone Then
                            Me.cboTypes.Items.Insert(Me.cboTypes.Items.Count - 1, objType)
                        End If

                        ' This raises the handler again, but the new item's text isn't "<Add
                        ' New>", so nothing more happens.
                        Me.cboTypes.SelectedItem = objType
                    Else
                        ' A blank or cancelled input box returns an empty string; clearing the
                        ' selection keeps "<Add New>" from staying chosen.
                        Me.cboTypes.SelectedIndex = -1
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cboIssuedTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIssuedTo.SelectedIndexChanged
        If Not bIsLoading Then
            If Not Me.cboIssuedTo.SelectedItem Is Nothing Then
                If Me.cboIssuedTo.SelectedItem.ToString = "<Add New>" Then
                    Dim sIssued As String = InputBox("Please enter the name of the person this is being issued to:", "Enter New Name")
                    ' New names go just before "<Add New>" unsorted; a name already in the list is
                    ' selected instead of being added twice.
                    If sIssued.Trim <> "" And Me.cboIssuedTo.Items.Contains(sIssued.Trim) = False Then
                        Me.cboIssuedTo.Items.Insert(Me.cboIssuedTo.Items.Count - 1, sIssued.Trim)
                        Me.cboIssuedTo.SelectedItem = sIssued.Trim
                    Else
                        If Me.cboIssuedTo.Items.Contains(sIssued.Trim) Then
                            Me.cboIssuedTo.SelectedItem = sIssued.Trim
                        Else
                            Me.cboIssuedTo.SelectedIndex = -1
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property SerialNumber() As String
        Get
            Return sNull(Me.txtSerialNumber.Text)
        End Get
    End Property
    Public ReadOnly Property Notes() As String
        Get
            Return sNull(Me.txtNotes.Text)
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 both when nothing is selected and for types added through the input box.
    ''' </summary>
    Public ReadOnly Property [Type]() As Integer
        Get
            Dim i As Integer = 0
            If Not Me.cboTypes.SelectedItem Is Nothing Then
                i = CType(CType(Me.cboTypes.SelectedItem, ListItem).Value, Integer)
            End If
            Return i
        End Get
    End Property
    Public ReadOnly Property TypeName() As String
        Get
            Dim s As String = ""
            If Not Me.cboTypes.SelectedItem Is Nothing Then s = CType(Me.cboTypes.SelectedItem, ListItem).Text
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Returns the picker value even when unchecked, so callers should check DoesExpire first.
    ''' </summary>
    Public ReadOnly Property Expires() As Date
        Get
            Return Me.dpExpires.Value
        End Get
    End Property
    Public ReadOnly Property DoesExpire() As Boolean
        Get
            Return Me.dpExpires.Checked
        End Get
    End Property
    Public ReadOnly Property IssuedTo() As String
        Get
            Dim s As String = ""
            If Not Me.cboIssuedTo.SelectedItem Is Nothing Then
                s = Me.cboIssuedTo.SelectedItem.ToString
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Issued() As Date
        Get
            Return Me.dpIssued.Value
        End Get
    End Property

    Private Sub frmPassBadgeKeyDetail_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
