' Represents a payment provider and its configurable fields. The DataRow constructor copies the
' provider columns, then loads every field row with a matching ProviderID into Fields. Save writes
' the editable provider columns back and then saves each field in turn. An error from the provider
' update stops the save before any field is written.
Imports AlmeVo

Public Class CaliberWebPaymentProvider
    Property ProviderID As Int32
    Property ProviderName As String
    Property QueryStringFormat As String
    Property URL As String
    Property TenDigitAccountNumbers As Boolean
    Property OptionLabel As String
    ''' <summary>
    ''' Initialised here so Fields is never Nothing, even after the parameterless constructor, which
    ''' loads nothing.
    ''' </summary>
    Property Fields As New List(Of CaliberWebProviderFields)
    Property IsDefault As Boolean

    Sub New()
    End Sub

    Sub New(ByVal dr As DataRow)
        ProviderID = iNull(dr("ProviderID"), , True)
        ProviderName = sNull(dr("ProviderName"), , True)
        QueryStringFormat = sNull(dr("QueryStringFormat"), , True)
        URL = sNull(dr("URL"), , True)
        TenDigitAccountNumbers = bNull(dr("TenDigitAccountNumbers"), , True)
        OptionLabel = sNull(dr("OptionLabel"), , True)
        IsDefault = bNull(dr("IsDefault"), , True)

        ' This must run after ProviderID is assigned, because the field query filters on it.
        LoadFields()
    End Sub

    Private Sub LoadFields()
        ' Clearing first makes a repeated load replace the list rather than append duplicates.
        Fields.Clear()

        Dim ds As New DataSet
        Dim ErrorMessage As String = ""
        Dim SQL As String = ""

        SQL = "SELECT * FROM CaliberWebProviderFields WHERE ProviderID = " & iNull(ProviderID, 1, True)
        DT.SelectFill(SQL, "Fields", ds, ErrorMessage)


        For Each dr As DataRow In ds.Tables("Fields").Rows
            Dim wpf As New CaliberWebProviderFields(dr)
            Fields.Add(wpf)
        Next
    End Sub

    Sub Save()
        Dim ErrorMessage As String = ""
        Dim SQL As String = ""

        ' ProviderName is not written back, so only these five columns change, in the row matched
        ' by ProviderID.
        SQL = "UPDATE CaliberWebPaymentProviders SET " &
              "QueryStringFormat = " & sNull(QueryStringFormat, 1, True) & ", " &
              "URL = " & sNull(URL, 1, True) & ", " &
              "TenDigitAccountNumbers = " & bNull(TenDigitAccountNumbers, 1, True) & ", " &
              "OptionLabel = " & sNull(OptionLabel, 1, True) & ", " &
              "IsDefault = " & bNull(IsDefault, 1, True) & " " &
              "WHERE ProviderID = " & iNull(ProviderID, 1, True)
        DT.Update(SQL, ErrorMessage)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)

        ' save every field
        For Each wpf In Me.Fields
            ' Each field save throws on its own error, so fields after a failing one stay unsaved.
            wpf.Save()
        Next
    End Sub

End Class
