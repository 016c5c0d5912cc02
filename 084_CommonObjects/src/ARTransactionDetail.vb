' Builds an accounts-receivable transaction detail from a database row. It fills the inherited
' transaction fields plus creation date, creator name, balance and ACH flag, converting each
' column through xNullFunctions. The PostingCode object is then looked up by a separate
' stored-procedure call keyed on the PostingCodeID just set. Optional columns are read only when
' the row's table contains them, so result sets with or without them are accepted.
Imports CaliberData
Imports AlmeVo

Public Class ARTransactionDetail
    Inherits ARTransaction

    Private mDateCreated As Date
    Private mCreatedBy As String
    Private mBalance As Decimal

    Public Property DateCreated() As Date
        Get
            Return mDateCreated
        End Get
        Set(ByVal value As Date)
            mDateCreated = value
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return mCreatedBy
        End Get
        Set(ByVal value As String)
            mCreatedBy = value
        End Set
    End Property

    Public Property Balance() As Decimal
        Get
            Return mBalance
        End Get
        Set(ByVal value As Decimal)
            mBalance = value
        End Set
    End Property

    Public Sub New()
        MyBase.New
    End Sub


    ''' <summary>
    ''' Some column names differ from the property names: ARTransactionID fills ID, and
    ''' InterestApplied fills InterestHasBeenApplied.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        MyBase.New

        With dr
            ID = xNullFunctions.iNull(.Item("ARTransactionID"))
            PostingDate = xNullFunctions.dNull(.Item("PostingDate"))
            PostingCodeID = xNullFunctions.iNull(.Item("PostingCodeID"))
            Amount = xNullFunctions.decNull(.Item("Amount"))
            Description = xNullFunctions.sNull(.Item("Description"))
            UnitAccountID = xNullFunctions.iNull(.Item("UnitAccountID"))
            TAcctID = xNullFunctions.iNull(.Item("TAcctID"))
            ClientID = xNullFunctions.iNull(.Item("ClientID"))
            GLTransactionID = xNullFunctions.iNull(.Item("GLTransactionID"))
            PaymentType = xNullFunctions.iNull(.Item("PaymentType"))
            RefNumber = xNullFunctions.sNull(.Item("RefNumber"))
            Source = xNullFunctions.iNull(.Item("Source"))
            BatchID = xNullFunctions.iNull(.Item("BatchID"))
            SplitLinkID = xNullFunctions.iNull(.Item("SplitLinkID"))
            Reversed = xNullFunctions.bNull(.Item("Reversed"))
            ReversalID = xNullFunctions.iNull(.Item("ReversalID"))
            ' This must stay after PostingCodeID is assigned, because GetPostingCodeFromID builds
            ' its query from that property. It costs one database call for each row constructed.
            PostingCode = GetPostingCodeFromID(DT)
            Refund = xNullFunctions.bNull(.Item("Refund"))
            RefundInvoiceID = xNullFunctions.iNull(.Item("RefundInvoiceID"))
            InterestHasBeenApplied = xNullFunctions.bNull(.Item("InterestApplied"))
            IsInterest = xNullFunctions.bNull(.Item("IsInterest"))
            mDateCreated = xNullFunctions.dNull(.Item("DateCreated"))
            ' When CreatedByName, Balance or ACH is missing from the table, the field keeps its
            ' default: Nothing for CreatedBy, 0 for Balance, and whatever the base class holds for
            ' ACH.
            If .Table.Columns.Contains("CreatedByName") Then
                mCreatedBy = xNullFunctions.sNull(.Item("CreatedByName"))
            End If
            If .Table.Columns.Contains("Balance") Then
                mBalance = xNullFunctions.decNull(.Item("Balance"))
            End If
            If .Table.Columns.Contains("ACH") Then
                ACH = xNullFunctions.bNull(.Item("ACH"))
            End If

        End With

    End Sub

    ''' <summary>
    ''' Runs GetPostingCodeFromID into a table named PC and returns a PostingCode built from its
    ''' first row, or Nothing when no row comes back. A non-empty error message from SelectFill is
    ''' thrown as an exception, which leaves the constructor unhandled.
    ''' </summary>
    Private Function GetPostingCodeFromID(ByRef DT As Data) As PostingCode
        Dim eMsg As String = ""
        Dim ds As New DataSet

        Dim SQL As String = "EXEC GetPostingCodeFromID " & xNullFunctions.iNull(PostingCodeID, 1)

        DT.SelectFill(SQL, "PC", ds, eMsg)
        If Not String.IsNullOrEmpty(eMsg) Then
            Throw New Exception(eMsg)
        End If
        Dim row As DataRow
        For Each row In ds.Tables("PC").Rows
            Return New PostingCode(row)
        Next
        Return Nothing
    End Function

End Class
