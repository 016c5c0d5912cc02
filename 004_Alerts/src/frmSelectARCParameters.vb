' Shows the client rows of a supplied DataSet as a checked list, pre-checks those whose IDs appear
' in a supplied client list, and returns the user's choice through Clients and AllClients. On
' load, LoadForm fills the list through LoadClients and then applies the incoming selection. The
' Save button runs Save, which validates the choice and rebuilds mClients either from the checked
' items or as a single -1 "All Clients" entry. DialogResult becomes OK only when that succeeds,
' and callers read the properties after the dialog closes.
Imports System.ComponentModel
Imports System.Linq
Imports CaliberData
Imports CommonObjects
Imports EmailLibrary
Imports ErrorReporting
Imports EventFactory
Imports AlmeVo
Imports StaticObjects

Imports ReportGenUtility.ReportGenerator
Imports SharedObjects

Public Class frmSelectARCParameters

#Region "Properties"

    ''' <summary>
    ''' Must hold a "Clients" table with ClientID and ClientName columns; the parameterless
    ''' constructor leaves it Nothing, so loading fails and shows the exception text.
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' Holds the incoming selection until Save replaces it; an entry with ID -1 stands for all
    ''' clients.
    ''' </summary>
    Private mClients As List(Of SharedObjects.ComboObj) = Nothing
    Private mAllClients As Boolean = False

    Public ReadOnly Property AllClients As Boolean
        Get
            Return mAllClients
        End Get
    End Property

    Public ReadOnly Property Clients As List(Of SharedObjects.ComboObj)
        Get
            Return mClients
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(ds As DataSet, lClients As List(Of SharedObjects.ComboObj), bAllClients As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mDS = ds
        If lClients IsNot Nothing Then
            ' Copies the entries into a fresh list, so later changes to the caller's list do not
            ' alter the preselection.
            mClients = New List(Of SharedObjects.ComboObj)
            For Each c As SharedObjects.ComboObj In lClients
                mClients.Add(c)
            Next
        End If
        mAllClients = bAllClients
    End Sub

#End Region

#Region "Functions"

    Private Function LoadClients(ByRef erMsg As String) As Boolean
        Try
            clbClients.Items.Clear()
            For Each r As DataRow In mDS.Tables("Clients").Rows
                Dim co As New SharedObjects.ComboObj(CInt(iNull(r("ClientID"), 0, True)), sNull(r("ClientName"), 0, True))
                clbClients.Items.Add(co)
            Next

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Sub CheckUncheckClients(ByVal bCheck As Boolean)
        For c As Integer = 0 To clbClients.Items.Count - 1
            clbClients.SetItemChecked(c, bCheck)
        Next
    End Sub

    Private Function LoadForm(ByRef erMsg As String) As Boolean
        Try
            'Clients
            If Not LoadClients(erMsg) Then Return False

            ' Collects distinct IDs from the incoming list; duplicates are skipped.
            Dim clientsList As New ArrayList()

            If mClients IsNot Nothing AndAlso
                   mClients.Count > 0 Then

                For Each c As SharedObjects.ComboObj In mClients
                    If Not clientsList.Contains(c.ID) Then clientsList.Add(c.ID)
                Next

                If clientsList.Count > 0 Then
                    ' A -1 anywhere in the incoming list turns AllClients on even if the
                    ' constructor got False; for example, IDs {5, -1} check client 5 and tick the
                    ' All box. IDs absent from the table match no item.
                    If clientsList.Contains(-1) Then mAllClients = True
                    For n As Integer = 0 To clbClients.Items.Count - 1
                        Dim c As SharedObjects.ComboObj = CType(clbClients.Items(n), SharedObjects.ComboObj)
                        If clientsList.Contains(c.ID) Then clbClients.SetItemChecked(n, True)
                    Next
                End If

                ' Runs only when an incoming list has entries; otherwise the box keeps its
                ' designer state. Setting it raises CheckedChanged, which disables the list.
                chkClientAll.Checked = mAllClients
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Function FormValidation(ByRef erMsg As String) As Boolean
        Try
            ' Checked items are ignored while All is ticked, so only the unticked case needs at
            ' least one.
            If Not chkClientAll.Checked AndAlso
                   clbClients.CheckedItems.Count <= 0 Then
                erMsg = "Please select at least one Client."
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.toString
            Return False
        End Try
        Return True
    End Function

    Private Function [Save](ByRef erMsg As String) As Boolean
        Try
            If Not FormValidation(erMsg) Then Return False

            mClients = New List(Of SharedObjects.ComboObj)

            mAllClients = chkClientAll.Checked

            ' Individual checks are discarded here; the single (-1, "All Clients") entry is the
            ' marker LoadForm recognises on the next opening.
            If mAllClients Then
                Dim co As New SharedObjects.ComboObj(-1, "All Clients")
                mClients.Add(co)
            Else
                For Each c As SharedObjects.ComboObj In clbClients.CheckedItems
                    mClients.Add(c)
                Next
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Form Events"

    Private Sub frmSelectARCParameters_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim erMsg As String = ""
        If Not LoadForm(erMsg) Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub

    Private Sub chkClientAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientAll.CheckedChanged
        ' Keeps the list read-only while all clients are selected.
        clbClients.Enabled = Not chkClientAll.Checked
    End Sub

    Private Sub btnCheckAllClient_Click(sender As Object, e As EventArgs) Handles btnCheckAllClient.Click
        CheckUncheckClients(True)
    End Sub

    Private Sub btnUncheckAllClient_Click(sender As Object, e As EventArgs) Handles btnUncheckAllClient.Click
        CheckUncheckClients(False)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim erMsg As String = ""

        If Not [Save](erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            ' Setting DialogResult closes the modal dialog; after a failed Save it stays open with
            ' the message shown.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

#End Region

End Class
