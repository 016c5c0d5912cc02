Public Class DJDataGridViewRow
    Inherits DataGridViewRow

    Private mTag2 As Object
    Private mCellContent As Object

    Sub New()
        mTag2 = Nothing
    End Sub

    ''' <summary>
    ''' CellContent is stored before the casts, so it is kept even if they or CreateRow throw. Every
    ''' exception is swallowed. obj is a DJDataGridView (or a plain DataGridView, whose row cells
    ''' are made here) and obj2 an Object array, or one value: a row of one cell.
    ''' </summary>
    Public Sub CreateCells(ByVal obj As Object, ByVal obj2 As Object)
        Try
            mCellContent = obj2
            Dim values As Object() = If(TypeOf obj2 Is Object(), CType(obj2, Object()), New Object() {obj2})
            If TypeOf obj Is DJDataGridView Then
                CType(obj, DJDataGridView).CreateRow(values, Me)
            Else
                MyBase.CreateCells(CType(obj, DataGridView), values)
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>The row's cell values given one by one: the same as CreateCells(obj, {obj2, more...}).</summary>
    Public Sub CreateCells(ByVal obj As Object, ByVal obj2 As Object, ByVal ParamArray more() As Object)
        Dim values As New List(Of Object) From {obj2}
        values.AddRange(more)
        CreateCells(obj, values.ToArray())
    End Sub

    Public Property TagDR() As Object
        Get
            Return mTag2
        End Get
        Set(ByVal value As Object)
            mTag2 = value
        End Set
    End Property

    Public ReadOnly Property CellContent() As Object
        Get
            Return mCellContent
        End Get
    End Property

    Private Delegate Function DEL_GETDG(ByVal obj As DJDataGridView) As DJDataGridView
    ''' <summary>
    ''' Called off the UI thread, it re-enters itself through Invoke on the grid's thread. It
    ''' returns the same grid either way.
    ''' </summary>
    Private Function GetDG_THREADSAFE(ByVal obj As DJDataGridView) As DJDataGridView
        If obj.InvokeRequired Then
            Dim C As New DEL_GETDG(AddressOf GetDG_THREADSAFE)
            Return CType(obj.Invoke(C, New Object() {obj}), DJDataGridView)
        Else
            Return obj
        End If
    End Function

End Class
