' Supporting pieces for the delinquency entry form: a sort-kind enum, a per-row tag pairing a
' client ID with its AR transactions, and a comparer that orders those transactions. Delegates and
' thread-safe helpers let worker threads read grid rows and cells by marshalling the access onto
' the form's UI thread.
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports System.Threading
Imports System.ComponentModel

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Controls, Variables and Support Classes"

    Enum SortType
        LastName
        Address
        AccountNumber
        DisplayName
    End Enum

    ''' <summary>
    ''' Payload for a grid row's Tag. The ARTransactions getter creates an empty list whenever the
    ''' field is Nothing, so it never returns Nothing, even after Nothing is assigned.
    ''' </summary>
    Private Class DelDataRowTag
        Private mClientID As Integer = 0
        Private mARTRansactions As ArrayList

        Public Property ARTransactions() As ArrayList
            Get
                If mARTRansactions Is Nothing Then
                    mARTRansactions = New ArrayList
                End If
                Return mARTRansactions
            End Get
            Set(value As ArrayList)
                mARTRansactions = value
            End Set
        End Property

        Public Property ClientID() As Integer
            Get
                Return mClientID
            End Get
            Set(value As Integer)
                mClientID = value
            End Set
        End Property

    End Class

    Private Class ClientPCSorter
        Implements IComparer

        ''' <summary>
        ''' Orders by ClientID ascending, then PostingCodeID descending, then PostingDate ascending,
        ''' then CCID ascending. For the same client with PostingCodeID 3 versus 5, t1 &lt; t2
        ''' returns 1, so code 5 sorts first. Both arguments must be ARTransaction, or CType throws.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim retval As Integer

            Dim t1 As Common_Objects.ARTransaction = CType(x, Common_Objects.ARTransaction)
            Dim t2 As Common_Objects.ARTransaction = CType(y, Common_Objects.ARTransaction)

            If t1.ClientID > t2.ClientID Then
                retval = 1
            ElseIf t1.ClientID < t2.ClientID Then
                retval = -1
            ElseIf t1.PostingCodeID < t2.PostingCodeID Then
                retval = 1
            ElseIf t1.PostingCodeID > t2.PostingCodeID Then
                retval = -1
            ElseIf t1.PostingDate > t2.PostingDate Then
                retval = 1
            ElseIf t1.PostingDate < t2.PostingDate Then
                retval = -1
            ElseIf t1.CCID > t2.CCID Then
                retval = 1
            ElseIf t1.CCID < t2.CCID Then
                retval = -1
            Else
                retval = 0
            End If

            Return retval

        End Function

    End Class

    ''' <summary>
    ''' Each delegate's signature matches a helper, so the helper can pass AddressOf itself to
    ''' Invoke.
    ''' </summary>
    Public Delegate Function DEL_GetDG(dg As DataGridView) As DataGridView
    Public Delegate Function DEL_GetDGCellByIndex(dg As DataGridView, dgrow As DataGridViewRow, index As Integer) As DataGridViewCell
    Public Delegate Function DEL_GetDGComboCell(dg As DataGridView, dgrow As DataGridViewRow, colName As String) As DataGridViewComboBoxCell
    Public Delegate Function DEL_GetDGComboCellBYINDEX(dg As DataGridView, dgrow As DataGridViewRow, index As Integer) As DataGridViewComboBoxCell
    Public Delegate Function DEL_GetDGRow(dg As DataGridView, index As Integer) As DataGridViewRow
    Public Delegate Function DEL_GetDGCellValue(dg As DataGridView, dgr As DataGridViewRow, index As Integer) As Object
    Public Delegate Sub DEL_RemoveDGVR(dg As DataGridView, dgvr As DataGridViewRow)
    Public Delegate Function DEL_GetDGRIndex(dg As DataGridView, dgr As DataGridViewRow) As Integer
    Public Delegate Function DEL_GetDGRTag(dg As DataGridView, dgr As DataGridViewRow) As Object
    Public Delegate Function DEL_GetDGRows(dg As DataGridView) As DataGridViewRowCollection

#End Region

#Region "Thread-Safe methods for non-Threadsafe controls as appropriate"

    Private Function GetDGComboCellBYINDEX_THREADSAFE(dg As DataGridView, dgrow As DataGridViewRow, index As Integer) As DataGridViewComboBoxCell
        Dim ct As DataGridViewComboBoxCell
        ' When called off the UI thread, the method calls itself again through Me.Invoke, blocking
        ' until the UI thread finishes; that second call takes the Else branch. Exceptions raised
        ' there reach the caller.
        If dg.InvokeRequired Then
            Dim d As New DEL_GetDGComboCellBYINDEX(AddressOf GetDGComboCellBYINDEX_THREADSAFE)
            ct = Me.Invoke(d, New Object() {dg, dgrow, index})
        Else
            ' The cell at this index must be a combo box cell, or the implicit conversion throws
            ' InvalidCastException.
            ct = dgrow.Cells(index)
        End If
        Return ct
    End Function

    Private Function GetDGRow_THREADSAFE(dg As DataGridView, index As Integer) As DataGridViewRow
        Dim dgr As DataGridViewRow
        ' Uses the same self-invoking marshalling pattern as the combo cell helper.
        If dg.InvokeRequired Then
            Dim d As New DEL_GetDGRow(AddressOf GetDGRow_THREADSAFE)
            dgr = Me.Invoke(d, New Object() {dg, index})
        Else
            ' An index outside the grid's rows throws ArgumentOutOfRangeException, which crosses
            ' back through Invoke.
            dgr = dg.Rows(index)
        End If
        Return dgr
    End Function

#End Region

End Class
