Namespace CaliberData
    ''' <summary>
    ''' The level of the tree a report covers (the group contact list's report passes Unit).
    ''' </summary>
    Public Enum ModuleScope
        Unit
    End Enum
End Namespace
