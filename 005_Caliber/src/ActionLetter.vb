''' <summary>
''' One letter row of a violation or work order (LoadLettersForViolationsAndWorkOrders): the action
''' or document it belongs to (RefType/RefID), when and by whom it was sent, and the printed
''' documents linked to it. Count is the number of links still attached.
''' </summary>
Public Class ActionLetter
    Public Property RefType As Integer
    Public Property RefID As Integer
    Public Property ProblemActionID As Integer
    Public Property ActionDate As Date
    Public Property TemplateName As String = ""
    Public Property Username As String = ""
    Public Property ActionLinks As New List(Of ActionLink)
    Public Property Count As Integer

    ''' <summary>
    ''' Reads the row's columns where the result set has them. A row carries one printed document
    ''' (PDocID) or several (PDocIDs, comma-separated); each becomes a link.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        RefType = xNullFunctions.iNull(Col(dr, "RefType"), 0, True)
        RefID = xNullFunctions.iNull(Col(dr, "RefID"), 0, True)
        ProblemActionID = xNullFunctions.iNull(Col(dr, "ProblemActionID"), 0, True)
        ActionDate = xNullFunctions.dNull(Col(dr, "ActionDate"), 0, True)
        TemplateName = xNullFunctions.sNull(Col(dr, "TemplateName"), 0, True)
        Username = xNullFunctions.sNull(Col(dr, "Username"), 0, True)
        Dim recipient As String = xNullFunctions.sNull(Col(dr, "Recipient"), 0, True)
        Dim ids As String = xNullFunctions.sNull(Col(dr, "PDocIDs"), 0, True)
        If ids = "" Then ids = xNullFunctions.sNull(Col(dr, "PDocID"), 0, True)
        For Each id As String In ids.Split(","c)
            Dim n As Integer
            If Integer.TryParse(id.Trim(), n) AndAlso n > 0 Then ActionLinks.Add(New ActionLink(n, TemplateName, recipient))
        Next
        Count = ActionLinks.Count
    End Sub

    Private Shared Function Col(ByVal dr As DataRow, ByVal name As String) As Object
        Return If(dr.Table.Columns.Contains(name), dr(name), Nothing)
    End Function

    ''' <summary>
    ''' Deletes the link to this printed document; on success it leaves ActionLinks and Count.
    ''' </summary>
    Public Function DeleteLink(ByVal pdocID As Integer, ByRef erMsg As String) As Boolean
        Dim link As ActionLink = ActionLinks.Find(Function(l) l.PDocID = pdocID)
        If link Is Nothing Then Return True
        If Not link.Delete(erMsg) Then Return False
        ActionLinks.Remove(link)
        Count = ActionLinks.Count
        Return True
    End Function

    ''' <summary>Opens the given printed documents of this letter.</summary>
    Public Function ViewDocument(ByVal pdocIDs As ArrayList, ByRef erMsg As String) As Boolean
        Return Functions.ViewSpecificPrintedDocument(pdocIDs, erMsg)
    End Function
End Class
