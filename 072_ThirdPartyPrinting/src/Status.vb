' Looks up which active third-party printer each kind of print job is assigned to, and whether
' users may edit that job. Each of the four shared functions runs the same join of
' ThirdPartyPrinterAssignments to ThirdPartyPrinters, filtered to active printers and one
' Assignment.PrintJobTypes value. Each writes the printer name and edit flag into its ByRef
' arguments and returns True only when a non-empty name came back. Each fills its own DataSet
' through DT.SelectFill and keeps no state of its own, so they may be called in any order.
Imports Caliber.Exceptions.Validation
Imports CommonClasses
Imports CommonObjects
Imports AlmeVo
Imports Reports
Imports SharedObjects
Imports StaticObjects

Public Class Status
    Public Shared Function ComplianceLetters(ByRef Name As String, ByRef AllowUserEdit As Boolean) As Boolean
        Dim ErrorMessage As String = ""
        Dim dsTemp As New DataSet
        Dim SQL As String = ""

        ' The outputs are cleared first, so a failed query or an empty result leaves Name empty
        ' and AllowUserEdit False, and the function returns False.
        Name = ""
        AllowUserEdit = False

        SQL = "SELECT p.Name, pa.AllowUserEdit " &
                "FROM ThirdPartyPrinterAssignments pa " &
                    "INNER JOIN ThirdPartyPrinters p ON pa.PrinterID = p.PrinterID " &
                            "WHERE p.Active = 1 " &
                            "AND pa.PrintJobType = " & xNullFunctions.iNull(Assignment.PrintJobTypes.Compliance, 1, True)
        ' When SelectFill reports failure, the loop is skipped and the cleared outputs stand.
        If DT.SelectFill(SQL, "TPP", dsTemp, ErrorMessage) Then
            ' The query has no ORDER BY, so if several active printers share this job type, the
            ' last row read wins.
            For Each drT As DataRow In dsTemp.Tables("TPP").Rows
                Name = xNullFunctions.sNull(drT("Name"), 0, True)
                AllowUserEdit = xNullFunctions.bNull(drT("AllowUserEdit"), 0, True)
            Next
        End If

        ' A row whose name comes back empty still gives False, even though AllowUserEdit may
        ' already have been set from it.
        Return (Name <> "")

    End Function

    ''' <summary>
    ''' Same lookup as ComplianceLetters, for the Maintenance job type.
    ''' </summary>
    Public Shared Function MaintenanceWorkOrders(ByRef Name As String, ByRef AllowUserEdit As Boolean) As Boolean
        Dim ErrorMessage As String = ""
        Dim dsTemp As New DataSet
        Dim SQL As String = ""

        Name = ""
        AllowUserEdit = False

        SQL = "SELECT p.Name, pa.AllowUserEdit " &
                "FROM ThirdPartyPrinterAssignments pa " &
                    "INNER JOIN ThirdPartyPrinters p ON pa.PrinterID = p.PrinterID " &
                            "WHERE p.Active = 1 " &
                            "AND pa.PrintJobType = " & xNullFunctions.iNull(Assignment.PrintJobTypes.Maintenance, 1, True)
        If DT.SelectFill(SQL, "TPP", dsTemp, ErrorMessage) Then
            For Each drT As DataRow In dsTemp.Tables("TPP").Rows
                Name = xNullFunctions.sNull(drT("Name"), 0, True)
                AllowUserEdit = xNullFunctions.bNull(drT("AllowUserEdit"), 0, True)
            Next
        End If

        Return (Name <> "")

    End Function

    ''' <summary>
    ''' Same lookup as ComplianceLetters, for the Miscellaneous job type.
    ''' </summary>
    Public Shared Function MiscellaneousLetters(ByRef Name As String, ByRef AllowUserEdit As Boolean) As Boolean
        Dim ErrorMessage As String = ""
        Dim dsTemp As New DataSet
        Dim SQL As String = ""

        Name = ""
        AllowUserEdit = False

        SQL = "SELECT p.Name, pa.AllowUserEdit " &
                "FROM ThirdPartyPrinterAssignments pa " &
                    "INNER JOIN ThirdPartyPrinters p ON pa.PrinterID = p.PrinterID " &
                            "WHERE p.Active = 1 " &
                            "AND pa.PrintJobType = " & xNullFunctions.iNull(Assignment.PrintJobTypes.Miscellaneous, 1, True)
        If DT.SelectFill(SQL, "TPP", dsTemp, ErrorMessage) Then
            For Each drT As DataRow In dsTemp.Tables("TPP").Rows
                Name = xNullFunctions.sNull(drT("Name"), 0, True)
                AllowUserEdit = xNullFunctions.bNull(drT("AllowUserEdit"), 0, True)
            Next
        End If

        Return (Name <> "")

    End Function

    ''' <summary>
    ''' Same lookup as ComplianceLetters, for the Delinquency job type.
    ''' </summary>
    Public Shared Function DelinquencyLetters(ByRef Name As String, ByRef AllowUserEdit As Boolean) As Boolean
        Dim ErrorMessage As String = ""
        Dim dsTemp As New DataSet
        Dim SQL As String = ""

        Name = ""
        AllowUserEdit = False

        SQL = "SELECT p.Name, pa.AllowUserEdit " &
                "FROM ThirdPartyPrinterAssignments pa " &
                    "INNER JOIN ThirdPartyPrinters p ON pa.PrinterID = p.PrinterID " &
                            "WHERE p.Active = 1 " &
                            "AND pa.PrintJobType = " & xNullFunctions.iNull(Assignment.PrintJobTypes.Delinquency, 1, True)
        If DT.SelectFill(SQL, "TPP", dsTemp, ErrorMessage) Then
            For Each drT As DataRow In dsTemp.Tables("TPP").Rows
                Name = xNullFunctions.sNull(drT("Name"), 0, True)
                AllowUserEdit = xNullFunctions.bNull(drT("AllowUserEdit"), 0, True)
            Next
        End If

        Return (Name <> "")

    End Function

End Class
