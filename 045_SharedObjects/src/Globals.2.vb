' Keeps a module-level list of client records and answers lookups by client ID. LoadClientNames
' builds the list from the rows of the "CC" table and replaces any earlier list, so it has to run
' before lookups can find anything. Until then, the name and code lookups return an empty string
' and GetClientARBasis returns -1 cast to the basis enum. These are the same answers given for an
' ID that is not in the list. Every lookup scans in order and stops at the first matching ID, so
' with duplicate IDs the earliest row wins. SetClientARBasis does nothing when no record matches.
Partial Public Module Globals
    Private mARClients As ArrayList

    Public Function GetClientNameFromID(ByVal ClientID As Integer) As String
        If Not mARClients Is Nothing Then
            For Each C As ClientDetail In mARClients
                If C.ID = ClientID Then
                    Return C.Name
                End If
            Next
        End If
        Return ""
    End Function
    Public Function GetClientCodeFromID(ByVal ClientID As Integer) As String
        If Not mARClients Is Nothing Then
            For Each C As ClientDetail In mARClients
                If C.ID = ClientID Then
                    Return C.Code
                End If
            Next
        End If
        Return ""
    End Function
    Public Function GetClientARBasis(ByVal ClientID As Integer) As AlmeVo.Enums.AccountingBasis
        If Not mARClients Is Nothing Then
            For Each C As ClientDetail In mARClients
                If C.ID = ClientID Then
                    Return C.ARBasis
                End If
            Next
        Else
            Return -1
        End If
        Return -1
    End Function
    Public Sub SetClientARBasis(ByVal ClientID As Integer, ByVal nbas As AlmeVo.Enums.AccountingBasis)
        If Not mARClients Is Nothing Then
            For Each C As ClientDetail In mARClients
                If C.ID = ClientID Then
                    C.ARBasis = nbas
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Public Sub LoadClientNames(ByVal dsC As DataSet)
        mARClients = New ArrayList
        For Each dr As DataRow In dsC.Tables("CC").Rows
            Dim C As New ClientDetail
            C.ID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), , True)
            C.Name = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"), , True)
            C.Code = AlmeVo.xNullFunctions.sNull(dr.Item("ClientCode"), , True)
            C.ARBasis = AlmeVo.xNullFunctions.iNull(dr.Item("ARBasis"), , True)
            mARClients.Add(C)
        Next
    End Sub
End Module
