' Lets the user choose which clients a contact report covers. Callers pass an earlier selection
' and an all-clients flag, then read AllClients and Clients after the dialog closes with OK. On
' load the checked list is filled from the LoadAllClients procedure, and entries whose IDs appear
' in the passed selection are checked. A passed entry with ID -1 turns on the all-clients box. On
' OK the selection is validated and rebuilt, either as one ComboObj with ID -1 or as the checked
' items, so the -1 marker survives when the result is passed back into the constructor.
Imports ControlsLib
Imports DevExpress.Data.Helpers
Imports AlmeVo
Imports ControlsLib.clsCBO
Imports SharedObjects

Public Class frmCTAClientContactReportOptions

    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' Holds the incoming selection until OK is pressed, then the outgoing one; stays Nothing if no
    ''' list was passed and OK is never accepted.
    ''' </summary>
    Private mClients As List(Of ComboObj) = Nothing

    Private mAllClients As Boolean = False

#Region "Properties"
    Public ReadOnly Property AllClients() As Boolean
        Get
            Return mAllClients
        End Get
    End Property
    Public ReadOnly Property Clients() As List(Of ComboObj)
        Get
            Return mClients
        End Get
    End Property
#End Region

#Region "Standard Form Functionality"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    ''' <summary>
    ''' The caller's list is copied into a new list; if lClients is Nothing, mClients stays Nothing
    ''' and LoadForm checks nothing.
    ''' </summary>
    Public Sub New(ByVal lClients As List(Of ComboObj), ByVal bAllClients As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'Clients (Multi-Select, but include an Option for ALL)
        If Not lClients Is Nothing Then
            mClients = New List(Of ComboObj)
            For Each co As ComboObj In lClients
                mClients.Add(co)
            Next
        End If
        mAllClients = bAllClients
    End Sub
    Private Sub frmCTAClientContactReportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Form load
        Dim erMsg As String = ""
        If Not LoadForm(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
    Private Function LoadClients(ByRef erMsg As String) As Boolean
        Try
            mDS = New DataSet
            Dim sql As String = "EXEC [LoadAllClients]"
            ' Returning False here makes LoadForm stop before any entries are checked.
            If Not Globals.DT.SelectFill(sql, "Clients", mDS, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            'Now Load the Clients'
            clbClients.Items.Clear()
            Dim drw As DataRow
            For Each drw In mDS.Tables("Clients").Rows
                ' Each row becomes a ComboObj pairing ClientID with ClientName, and LoadForm and
                ' OK later match entries by that ID.
                Dim newObj As New ComboObj(xNullFunctions.iNull(drw("ClientID")), xNullFunctions.sNull(drw("ClientName")))
                clbClients.Items.Add(newObj)
            Next drw
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Sub CheckUncheckClients(ByVal bCheck As Boolean)
        Dim i As Integer = 0
        ' Walks indexes 0 to Count-1, so an empty list does nothing.
        While (i <= clbClients.Items.Count - 1)
            clbClients.SetItemChecked(i, bCheck)
            i += 1
        End While
    End Sub
    Private Function LoadForm(ByRef erMsg As String) As Boolean
        Try
            If Not LoadClients(erMsg) Then
                Return False
            End If

            'Now Select Clients'
            Dim al As New ArrayList
            ' Example: passed IDs 5, 5, -1 give al = {5, -1} and set mAllClients; only the loaded
            ' entry with ID 5 gets checked. This loop can turn mAllClients on but never off.
            If mClients IsNot Nothing AndAlso mClients.Count > 0 Then
                For Each co As ComboObj In mClients
                    If co.ID = -1 Then mAllClients = True
                    If Not al.Contains(co.ID) Then al.Add(co.ID)
                Next co

                If al.Count > 0 Then
                    For i As Integer = 0 To clbClients.Items.Count - 1
                        If al.Contains(CType(clbClients.Items(i), ComboObj).ID) Then
                            clbClients.SetItemChecked(i, True)
                        End If
                    Next i
                End If

            End If
            ' A change to True raises CheckedChanged, which disables the list so the checked
            ' entries can't be edited.
            chkClientAll.Checked = mAllClients
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Function FormValidation(ByRef erMsg As String) As Boolean
        Try
            ' Only when the all-clients box is clear must at least one entry be checked.
            If chkClientAll.Checked = False Then
                If clbClients.CheckedItems.Count <= 0 Then
                    erMsg = "Please select at least one Client."
                    Return False
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
#End Region

    Private Sub chkClientAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientAll.CheckedChanged
        clbClients.Enabled = Not chkClientAll.Checked
    End Sub

    Private Sub btnCheckAllClient_Click(sender As Object, e As EventArgs) Handles btnCheckAllClient.Click
        CheckUncheckClients(True)
    End Sub

    Private Sub btnUncheckAllClient_Click(sender As Object, e As EventArgs) Handles btnUncheckAllClient.Click
        CheckUncheckClients(False)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the dialog when it is shown modally, leaving AllClients and
        ' Clients as they were.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim erMsg As String = ""
        If Not FormValidation(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' Leaving without setting DialogResult keeps the dialog open for correction.
            Return
        End If
        mClients = New List(Of ComboObj)
        mAllClients = chkClientAll.Checked
        If mAllClients Then
            Dim newObj As New ComboObj(-1, "All Clients")
            mClients.Add(newObj)
        Else
            Dim co As ComboObj
            ' Reached only when the all-clients box is clear; with it set, any checked entries are
            ' dropped in favour of the -1 marker.
            For Each co In clbClients.CheckedItems
                mClients.Add(co)
            Next co
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
