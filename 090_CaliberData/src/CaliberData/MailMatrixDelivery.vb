' Turns a vendor's mail and email flags into a stored delivery code. Email disabled always gives
' print-only.
Namespace CaliberData
Public Module MailMatrixDelivery
    Public Const VendorPrintOnly As String = ""
    Public Const VendorEmailOnly As String = "YES"
    Public Const VendorBoth As String = "Both"
    Function EmailEnableValue(ByVal mailEnabled As Boolean, ByVal emailEnabled As Boolean, ByVal caliberSendsEmail As Boolean, ByVal vendorSupportsBoth As Boolean) As String
        If (Not emailEnabled) Then
            Return VendorPrintOnly
        ElseIf (Not mailEnabled) Then
            Return VendorEmailOnly
        Else
            ' With both mail and email on, a vendor without dual support gets email-only.
            ' Otherwise caliberSendsEmail True gives print-only and False gives Both.
            If (Not vendorSupportsBoth) Then
                Return VendorEmailOnly
            End If
            If caliberSendsEmail Then
                Return VendorPrintOnly
            Else
                Return VendorBoth
            End If
        End If
    End Function
End Module
End Namespace
