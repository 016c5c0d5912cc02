''' <summary>
''' Keeps closing dates and posting options per client in a dictionary keyed by client ID, and
''' answers lookups against it. LoadClientClosingSettings fills the dictionary from the
''' ClientClosings table of a DataSet, building one ClientClosingSetting per row. The other members
''' then read or change the entry for a single client. Every per-client getter and setter checks
''' ContainsKey first, so an unknown client gets a fixed default rather than an exception, and a
''' setter for an unknown client changes nothing.
''' </summary>
Public Class ClientClosingSettings
    Private mClientClosingSettingsDictionary As Dictionary(Of Integer, ClientClosingSetting)

    Public Property ClientClosingSettings() As Dictionary(Of Integer, ClientClosingSetting)
        Get
            ' The dictionary is created on first read, so lookups work before any load. Assigning
            ' Nothing through the setter just leads to a fresh empty dictionary on the next read.
            If mClientClosingSettingsDictionary Is Nothing Then
                mClientClosingSettingsDictionary = New Dictionary(Of Integer, ClientClosingSetting)
            End If
            Return mClientClosingSettingsDictionary
        End Get
        Set(value As Dictionary(Of Integer, ClientClosingSetting))
            mClientClosingSettingsDictionary = value
        End Set
    End Property

    Public Sub LoadClientClosingSettings(ByVal dsCC As DataSet)
        Dim dr As DataRow
        Dim newCCSetting As ClientClosingSetting
        For Each dr In dsCC.Tables("ClientClosings").Rows
            newCCSetting = New ClientClosingSetting(dr)
            ' Assigning through the indexer replaces any entry with the same key. A later row for
            ' the same ClientID therefore wins, and a second load adds to the existing entries
            ' instead of clearing them. iNull is passed 0 as its fallback argument.
            Me.ClientClosingSettings(CType(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True), Integer)) = newCCSetting
        Next
    End Sub

    ''' <summary>
    ''' Posting is allowed only when PostDate is strictly later than the closing date for the given
    ''' ledger. With a GL closing date of 3/31, a 3/31 posting is refused and a 4/1 posting is
    ''' allowed.
    ''' </summary>
    Public Function AllowPostingToThisPeriod(ByVal ClientID As Integer, ByVal AccountingType As AlmeVo.Enums.ClosingTypes, ByVal PostDate As Date) As Boolean
        Dim lookupResults As AlmeVo.Enums.ClosingTypes
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            With Me.ClientClosingSettings(ClientID)
                lookupResults = AccountingType
                Select Case lookupResults
                    Case AlmeVo.Enums.ClosingTypes.AccountsPayable
                        If PostDate > .APClosingDate Then
                            Return True
                        Else
                            Return False
                        End If
                    Case AlmeVo.Enums.ClosingTypes.AccountsReceivable
                        If PostDate > .ARClosingDate Then
                            Return True
                        Else
                            Return False
                        End If
                    Case AlmeVo.Enums.ClosingTypes.GeneralLedger
                        If PostDate > .GLClosingDate Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            End With
        End If
        ' Reached for a client with no entry, or for an AccountingType outside the three handled
        ' cases; both are treated as open for posting.
        Return True
    End Function

    Public Function GetLastClosingDate(ByVal ClientID As Integer, ByVal AccountingType As AlmeVo.Enums.ClosingTypes) As Date
        Dim lookupResults As AlmeVo.Enums.ClosingTypes
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            With Me.ClientClosingSettings(ClientID)
                lookupResults = AccountingType
                Select Case lookupResults
                    Case AlmeVo.Enums.ClosingTypes.AccountsPayable
                        Return .APClosingDate
                    Case AlmeVo.Enums.ClosingTypes.AccountsReceivable
                        Return .ARClosingDate
                    Case AlmeVo.Enums.ClosingTypes.GeneralLedger
                        Return .GLClosingDate
                End Select
            End With
        End If
        ' Fallback for an unknown client or an unhandled AccountingType.
        Return #1/1/2000#
    End Function

    ''' <summary>
    ''' Returns False for a client without an entry, as UsesCostCenters does.
    ''' </summary>
    Public Function ForceCostCenters(ByVal ClientID As Integer) As Boolean
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Return Me.ClientClosingSettings(ClientID).ForceCostCenters
        Else
            Return False
        End If
    End Function

    Public Function UsesCostCenters(ByVal ClientID As Integer) As Boolean
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Return Me.ClientClosingSettings(ClientID).UsesCostCenters
        Else
            Return False
        End If
    End Function

    Public Function AppliedPaymentSortType(ByVal ClientID As Integer) As AlmeVo.Enums.AppliedPaymentSorting
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Return Me.ClientClosingSettings(ClientID).AppliedPaymentSortType
        Else
            ' Clients without an entry default to oldest-to-newest ordering.
            Return AlmeVo.Enums.AppliedPaymentSorting.yOldestToNewest
        End If
    End Function

    Public Function SetAppliedPaymentSortType(ByVal ClientID As Integer, ByVal newMode As AlmeVo.Enums.AppliedPaymentSorting) As Boolean
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Me.ClientClosingSettings(ClientID).AppliedPaymentSortType = newMode
        End If
        ' Returns True whether or not the client had an entry, so the result does not tell the
        ' caller that anything changed.
        Return True
    End Function

    Public Function GetAppliedPaymentRunThroughToday(ByVal ClientID As Integer) As Boolean
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Return Me.ClientClosingSettings(ClientID).RunAppliedPaymentsThroughToday
        Else
            Return False
        End If
    End Function

    Public Function SetAppliedPaymentRunThroughToday(ByVal ClientID As Integer, ByVal RunThroughToday As Boolean) As Boolean
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Me.ClientClosingSettings(ClientID).RunAppliedPaymentsThroughToday = RunThroughToday
        End If
        Return True
    End Function

    Public Sub SetForceCostCenters(ByVal ClientID As Integer, ByVal bForce As Boolean)
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Me.ClientClosingSettings(ClientID).ForceCostCenters = bForce
        End If
    End Sub

    Public Sub SetUsesCostCenters(ByVal ClientID As Integer, ByVal bValue As Boolean)
        If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
            Me.ClientClosingSettings(ClientID).UsesCostCenters = bValue
        End If
    End Sub

    ''' <summary>
    ''' Indexed by client ID. For a client with no entry, the getter ends without a Return and so
    ''' yields the enum's default value, and the setter does nothing.
    ''' </summary>
    Public Property ForceBudgetedGL(ByVal ClientID As Integer) As AlmeVo.Enums.OptionalSettingSecurity
        Get
            If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
                Return Me.ClientClosingSettings(ClientID).ForceBudgetedGL
            End If
        End Get
        Set(ByVal value As AlmeVo.Enums.OptionalSettingSecurity)
            If Me.ClientClosingSettings.ContainsKey(ClientID) = True Then
                Me.ClientClosingSettings(ClientID).ForceBudgetedGL = value
            End If
        End Set
    End Property

    Public Function CanOverrideBudgetSetting(ByVal lusr As Usr) As Boolean
        ' Decides only from the user's Administrator role; no client settings are consulted.
        If lusr.CheckRoleProperty("Administrator") = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
