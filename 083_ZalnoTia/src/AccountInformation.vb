' Describes an account by number, type and opening and closing dates.
Imports System.Drawing.Imaging
Imports Newtonsoft.Json

Public Class AccountInformation

    Public Property AccountNumber As Int64
    Public Property AccountType As AccountTypes

    Public Property DateOpened As String
    Public Property DateClosed As String

    ''' <summary>
    ''' Anything that shows this object as text shows only its account number.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.AccountNumber.ToString
    End Function

End Class
