' A modal dialog that lets the user pick clients and payees, or mark either group as "all", and
' hands the picks back through read-only properties. The constructor stores the caller's DataSet
' and can copy in earlier selections and "all" flags. On Load, the client list is filled from the
' DataSet's Clients table. The payee list is then filled from vendors, employees and other payees,
' in that order, and the earlier selections are re-checked. Select replaces the stored lists with
' the checked items and returns OK. Employee rows are added to the caller's own DataSet, so later
' dialogs built on it reuse them.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Imports SharedObjects
Imports ThemeTools.Functions
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class frmSelectAPParameters : Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The same DataSet object the caller passed in, not a copy. Clients are read from it, and it
    ''' gains an "Emp" table the first time employees are loaded.
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' Holds the earlier client selections until Select rebuilds it from the checked items.
    ''' CheckSelected matches entries by ID only.
    ''' </summary>
    Private mClientIDs As List(Of ComboObj) = Nothing
    ''' <summary>
    ''' The payee list mixes three sources, so CheckSelected matches entries by both ID and Tag.
    ''' </summary>
    Private mPayees As List(Of ComboObj) = Nothing
    Public ReadOnly Property Clients As List(Of ComboObj)
        Get
            ' The getter never returns Nothing, so callers can loop over the list without checking
            ' it first.
            If mClientIDs Is Nothing Then mClientIDs = New List(Of ComboObj) 'to prevent errors
            Return mClientIDs
        End Get
    End Property
    Public ReadOnly Property Payees As List(Of ComboObj)
        Get
            If mPayees Is Nothing Then mPayees = New List(Of ComboObj) 'to prevent errors
            Return mPayees
        End Get
    End Property
    ''' <summary>
    ''' Reads the checkbox directly, so the value does not depend on Select having been pressed.
    ''' </summary>
    Public ReadOnly Property AllClients As Boolean
        Get
            Return chkClientAll.Checked
        End Get
    End Property
    Public ReadOnly Property AllPayees As Boolean
        Get
            Return chkPayeeAll.Checked
        End Get
    End Property
    ''' <summary>
    ''' Leaves both selection lists as Nothing, so CheckSelected re-checks nothing on Load.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds

    End Sub

    Public Sub New(ByVal ds As DataSet,
                   ByVal clients As List(Of ComboObj), ByVal payees As List(Of ComboObj), _
                   ByVal bAllClients As Boolean, ByVal bAllPayees As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds

        ' The items are copied into new lists, so the Clear calls in Select never empty the
        ' caller's lists.
        mClientIDs = New List(Of ComboObj)
        If Not clients Is Nothing Then
            For Each v As ComboObj In clients
                mClientIDs.Add(v)
            Next
        End If

        mPayees = New List(Of ComboObj)
        If Not payees Is Nothing Then
            For Each v As ComboObj In payees
                mPayees.Add(v)
            Next
        End If

        ' Setting a box to True raises CheckedChanged, which disables the matching list before the
        ' form is shown.
        chkClientAll.Checked = bAllClients
        chkPayeeAll.Checked = bAllPayees

    End Sub

    Private Sub frmSelectParamters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Both loaders write into errMsg. On the first failure the message is shown and Load
        ' stops, leaving the form open without re-checked selections.
        Dim errMsg As String = ""

        'load the dialog
        If Not LoadClients(errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If Not LoadPayees(errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Runs last because it walks both filled lists by item position.
        CheckSelected()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmSelectParamters_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnCheckAllClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckAllClient.Click
        CheckUncheck(clbClients, True)
    End Sub
    Private Sub btnUncheckAllClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUncheckAllClient.Click

        CheckUncheck(clbClients, False)
    End Sub
    Private Sub btnCheckAllPayee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckAllPayee.Click

        CheckUncheck(clbPayees, True)

    End Sub
    Private Sub btnUncheckAllPayee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUncheckAllPayee.Click

        CheckUncheck(clbPayees, False)

    End Sub
    Private Sub chkClientAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientAll.CheckedChanged
        ' Disabling the list keeps its checks, and Select still collects them even while "all" is
        ' ticked.
        clbClients.Enabled = Not chkClientAll.Checked

    End Sub
    Private Sub chkPayeeAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPayeeAll.CheckedChanged
        clbPayees.Enabled = Not chkPayeeAll.Checked
    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' Both lists are Nothing when the single-argument constructor was used.
        If mClientIDs Is Nothing Then mClientIDs = New List(Of ComboObj)
        If mPayees Is Nothing Then mPayees = New List(Of ComboObj)

        mClientIDs.Clear()
        mPayees.Clear()

        For Each v As ComboObj In clbClients.CheckedItems
            mClientIDs.Add(v)
        Next

        For Each v As ComboObj In clbPayees.CheckedItems
            mPayees.Add(v)
        Next

        ' Setting DialogResult closes a form shown with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
    ''' <summary>
    ''' Each client row becomes a ComboObj that carries its ID, its name and the DataRow itself. Any
    ''' exception, such as a missing Clients table, comes back as False with the exception's
    ''' message.
    ''' </summary>
    Public Function LoadClients(ByRef erMsg As String) As Boolean

        Try
            For Each r As DataRow In mDS.Tables("Clients").Rows
                Dim v As New ComboObj( _
                iNull(r("ClientID")), _
                 sNull(r("ClientName")), _
                 r)
                clbClients.Items.Add(v)

            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Public Function LoadPayees(ByRef erMsg As String) As Boolean

        Try

            ' Clearing first lets the three loaders below append in a fixed order: vendors, then
            ' employees, then other payees.
            clbPayees.Items.Clear()

            ' The first loader that fails stops the later ones, which leaves a partial payee list.
            If Not LoadVendors(erMsg) Then Return False
            If Not LoadEmployees(erMsg) Then Return False
            If Not LoadOtherPayees(erMsg) Then Return False

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Function LoadVendors(ByRef erMsg As String) As Boolean

        Try

            Dim ds As New DataSet
            Dim sql As String = ""

            ' Vendors are fetched into a throwaway DataSet every time the dialog loads.
            sql = "EXEC [LoadVendorsForAlertParamsShort]"

            If Not DT.SelectFill(sql, "V", ds, erMsg) Then Return False

            For Each r As DataRow In ds.Tables("V").Rows
                Dim v As New ComboObj( _
                  iNull(r("VendorID")), _
                  sNull(r("VendorName")))
                ' The Tag records which source the entry came from, so equal IDs from different
                ' sources stay distinct.
                v.Tag = ObjectTypes.Vendor
                clbPayees.Items.Add(v)
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Function LoadEmployees(ByRef erMsg As String) As Boolean

        Try

            Dim sql As String = ""

            ' The query runs only when this DataSet has no "Emp" table yet.
            If Not mDS.Tables.Contains("Emp") Then
                sql = "EXEC [LoadEmployees]"
                If Not DT.SelectFill(sql, "Emp", mDS, erMsg) Then Return False
            End If

            For Each r As DataRow In mDS.Tables("Emp").Rows
                Dim v As New ComboObj( _
                  iNull(r("EmployeeID")), _
                   sNull(r("FirstName")) & " " & sNull(r("LastName")))
                v.Tag = ObjectTypes.Employee
                clbPayees.Items.Add(v)
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Function LoadOtherPayees(ByRef erMsg As String) As Boolean

        Try

            Dim ds As New DataSet
            Dim sql As String = ""
            sql = "EXEC [LoadOtherPayeesForAlertParams]"

            ' This reuses the table name "V", but in its own DataSet, so it cannot clash with the
            ' vendor table.
            If Not DT.SelectFill(sql, "V", ds, erMsg) Then Return False

            For Each r As DataRow In ds.Tables("V").Rows
                Dim v As New ComboObj( _
                  iNull(r("PayeeID")), _
                  sNull(r("PayeeName")))
                v.Tag = ObjectTypes.Payee
                clbPayees.Items.Add(v)
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Errors are shown in a message box here rather than returned to the caller.
    ''' </summary>
    Private Sub CheckUncheck(ByVal clb As ControlsLib.TGCheckedListBox, ByVal check As Boolean)

        Try

            For i As Integer = 0 To clb.Items.Count - 1
                clb.SetItemChecked(i, check)
            Next


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub

    Private Sub CheckSelected()

        Try

            ' Both lists are either set or Nothing together, because the constructors and Select
            ' always assign them as a pair.
            If Not mClientIDs Is Nothing And Not mPayees Is Nothing Then

                For i As Integer = 0 To clbClients.Items.Count - 1
                    Dim c As ComboObj = clbClients.Items.Item(i)
                    Dim selected As Boolean = False
                    ' For example, a stored client with ID 7 checks every list entry whose ID is
                    ' 7. Each entry is found by a linear scan of the stored list.
                    For Each v As ComboObj In mClientIDs
                        If v.ID = c.ID Then
                            selected = True
                            Exit For
                        End If
                    Next
                    If selected Then clbClients.SetItemChecked(i, True)
                Next

                For i As Integer = 0 To clbPayees.Items.Count - 1
                    Dim x As ComboObj = clbPayees.Items.Item(i)
                    For Each v As ComboObj In mPayees
                        ' For example, a stored vendor with ID 5 checks only the vendor entry with
                        ' ID 5, not an employee that also has ID 5.
                        If v.ID = x.ID And v.Tag = x.Tag Then
                            clbPayees.SetItemChecked(i, True)
                            Exit For
                        End If
                    Next

                Next

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

End Class
