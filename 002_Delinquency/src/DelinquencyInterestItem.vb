' Holds the interest rows for one unit account, their summed Amount, and an optional
' PaintableCheckBox that marks whether the interest is to be processed. The constructor wraps each
' DataRow in an ObjectDataRow and totals Amount once. ProcessCBValue holds the choice until
' CreateCheckbox builds the checkbox and seeds it from that value; after that, the checkbox holds
' the state. User changes to the checkbox raise CheckBoxChanged with this item as sender.
Imports System.Drawing.Imaging
Imports AlmeVo

<Serializable()> Public Class DelinquencyInterestItem
    Public Event CheckBoxChanged(ByVal sender As Object)
    Private mUnitAccountID As Integer = 0
    Private mDatarows As List(Of ObjectDataRow)
    Private bLoading As Boolean = False
    Private mInterestAmount As Decimal = 0.0
    Private WithEvents mProcessCB As PaintableCheckBox
    Private mProcessCBValue As Boolean = True

    Public Sub New(ByVal iUnitAccountID As Integer, ByVal drs() As DataRow)
        MyBase.New()
        mUnitAccountID = iUnitAccountID

        ' The column is removed from the rows' shared DataTable, which affects every row of that
        ' table. An empty array skips this and gives a zero amount.
        If drs.Count > 0 AndAlso drs(0).Table.Columns.Contains("DelinquencyStatus") Then
            drs(0).Table.Columns.Remove("DelinquencyStatus")
        End If

        ' ------------------------------
        ' Convert Rows to ObjectDatarows
        ' ------------------------------
        mDatarows = New List(Of ObjectDataRow)
        For Each dr As DataRow In drs
            mDatarows.Add(New ObjectDataRow(dr))
        Next


        ' Sums Amount over the wrapped rows, e.g. 12.50 and 7.25 give 19.75. InterestAmount is not
        ' recomputed if InterestDRS is replaced later.
        For n As Integer = 0 To drs.Count - 1
            mInterestAmount += xNullFunctions.decNull(mDatarows(n)("Amount"))
        Next

    End Sub

    Public ReadOnly Property DisplayString As String
        Get
            ' FormatCurrency uses the current culture, so 19.75 shows as "Assess $19.75 Interest"
            ' under a US culture.
            Return "Assess " & FormatCurrency(InterestAmount, 2) & " Interest"
        End Get
    End Property

    Public Property InterestDRS() As List(Of ObjectDataRow)
        Get
            Return mDatarows
        End Get
        Set(ByVal Value As List(Of ObjectDataRow))
            mDatarows = Value
        End Set
    End Property

    Public Property InterestAmount() As Decimal
        Get
            Return mInterestAmount
        End Get
        Set(ByVal Value As Decimal)
            mInterestAmount = Value
        End Set
    End Property


    Public ReadOnly Property CheckboxCreated As Boolean
        Get
            Return mProcessCB IsNot Nothing
        End Get
    End Property

    Public Sub CreateCheckbox(ByVal loc As Point, ByVal bmpChecked As Bitmap, ByVal bmpUnchecked As Bitmap, ByRef arCheckBoxes As ArrayList)
        Try
            ' bLoading stops the initial Checked assignment from raising CheckBoxChanged.
            bLoading = True
            mProcessCB = New PaintableCheckBox(bmpChecked, bmpUnchecked, Me)
            mProcessCB.Location = loc
            mProcessCB.Size = New System.Drawing.Size(16, 16)
            mProcessCB.Checked = mProcessCBValue
            bLoading = False
            arCheckBoxes.Add(mProcessCB)
        Catch ex As Exception
        End Try
    End Sub

    Public Property ProcessCBObj() As PaintableCheckBox
        Get
            Return mProcessCB
        End Get
        Set(ByVal value As PaintableCheckBox)
            mProcessCB = value
        End Set
    End Property

    ''' <summary>
    ''' Before the checkbox exists, the value lives in mProcessCBValue; afterwards, reads and writes
    ''' go to the checkbox.
    ''' </summary>
    Public Property ProcessCBValue() As Boolean
        Get
            If mProcessCB Is Nothing Then
                Return mProcessCBValue
            Else
                Return mProcessCB.Checked
            End If
        End Get
        Set(ByVal value As Boolean)
            If mProcessCB Is Nothing Then
                mProcessCBValue = value
            Else
                mProcessCB.Checked = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Unlike ProcessCBValue, this has no fallback, so CreateCheckbox must have run first.
    ''' </summary>
    Public ReadOnly Property ItemChecked As Boolean
        Get
            Return mProcessCB.Checked
        End Get
    End Property

    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property

    Private Sub mProcessCB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mProcessCB.CheckedChanged
        If Not bLoading Then
            RaiseEvent CheckBoxChanged(Me)
        End If
    End Sub

End Class
