Namespace Global.AP
    ''' <summary>
    ''' The functional areas the timing calls name as AP.New_Invoice_Entry: the same area the other
    ''' calls give as the text "AP.New Invoice Entry".
    ''' </summary>
    Friend Module FunctionalAreas
        Friend Const New_Invoice_Entry As String = "AP.New Invoice Entry"
    End Module
End Namespace

Namespace Global.Reports
    ''' <summary>Where a logged event happens: its name is the functional area the timing calls record.</summary>
    Friend Class EventClass
        Friend Enum EventLocation
            AP
        End Enum
    End Class
End Namespace
