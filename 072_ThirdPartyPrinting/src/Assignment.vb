Imports AlmeVo
Imports System.Data.OleDb

''' <summary>
''' Which provider prints one kind of job, with that provider's options for it (TPP_LoadAssignments rows).
''' </summary>
Public Class Assignment
    Public Enum PrintJobTypes
        AllTypes = 0
        Compliance = 1
        Maintenance = 2
        Miscellaneous = 3
        Statements = 4
        Coupons = 5
        Delinquency = 6
        ClientCoupon = 7
        AutomatedStatementMailing = 8
        CollectionLetter = 9
    End Enum

    Public Property ID As Integer
    Public Property PrinterID As Integer
    Public Property PrintJobType As PrintJobTypes
    Public Property AllowUserEdit As Boolean
    ''' <summary>Whether the job type's documents go out as one batch.</summary>
    Public Property Batch As Boolean
    Public Property ProviderOptions As List(Of ProviderOption) = New List(Of ProviderOption)

    Private mProvider As Provider
    ''' <summary>Setting the provider also sets PrinterID (0 for none).</summary>
    Public Property Provider As Provider
        Get
            Return mProvider
        End Get
        Set(value As Provider)
            mProvider = value
            PrinterID = If(value Is Nothing, 0, value.PrinterID)
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ID = xNullFunctions.iNull(dr("AssignID"), , True)
        PrinterID = xNullFunctions.iNull(dr("PrinterID"), , True)
        PrintJobType = CType(xNullFunctions.iNull(dr("PrintJobType"), , True), PrintJobTypes)
        If dr.Table.Columns.Contains("AllowUserEdit") Then AllowUserEdit = xNullFunctions.bNull(dr("AllowUserEdit"), , True)
        If dr.Table.Columns.Contains("Batch") Then Batch = xNullFunctions.bNull(dr("Batch"), , True)
    End Sub

    ''' <summary>Replaces ProviderOptions with the provider's options and this assignment's stored values.</summary>
    Public Sub LoadProviderOptions()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        ProviderOptions = New List(Of ProviderOption)
        Dim p() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, ID, "@AssignID", ParameterDirection.Input),
                                     BuildParam.BuildParam(OleDbType.Integer, PrinterID, "@PrinterID", ParameterDirection.Input)}
        If DT.ExecuteSPFill("TPP_LoadAssignedOptions", p, "Opt", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("Opt").Rows
                ProviderOptions.Add(New ProviderOption(dr))
            Next
        End If
    End Sub

    ''' <summary>Saves the assignment (a Nothing provider clears the job type's assignment), then its options.</summary>
    Public Function Save() As Boolean
        Dim eMsg As String = ""
        Dim newID As Integer = 0
        Dim p() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, ID, "@AssignID", ParameterDirection.Input),
                                     BuildParam.BuildParam(OleDbType.Integer, CInt(PrintJobType), "@PrintJobType", ParameterDirection.Input),
                                     BuildParam.BuildParam(OleDbType.Integer, PrinterID, "@PrinterID", ParameterDirection.Input),
                                     BuildParam.BuildParam(OleDbType.Boolean, AllowUserEdit, "@AllowUserEdit", ParameterDirection.Input),
                                     BuildParam.BuildParam(OleDbType.Boolean, Batch, "@Batch", ParameterDirection.Input)}
        If Not DT.ExecuteSPScalarInteger("TPP_SaveAssignment", p, newID, eMsg) Then Return False
        If newID > 0 Then ID = newID
        If Provider IsNot Nothing Then
            For Each o In ProviderOptions
                o.Save(ID)
            Next
        End If
        Return True
    End Function
End Class

Public Class Functions
    ''' <summary>The providers' MD5 hash of a password (32 lowercase hex characters), for the program's callers.</summary>
    Public Function GetMD5HashData(ByVal data As String) As String
        Return Globals.GetMD5HashData(data)
    End Function

    ''' <summary>The saved assignment for a job type, with its provider and options loaded; Nothing when none is set.</summary>
    Public Function GetAssignmentFromJobType(ByVal jobType As Assignment.PrintJobTypes) As Assignment
        Dim ds As New DataSet
        Dim eMsg As String = ""
        If Not DT.SelectFill("EXEC TPP_LoadAssignments", "Assignments", ds, eMsg) Then Return Nothing
        For Each row As DataRow In ds.Tables("Assignments").Rows
            Dim a As New Assignment(row)
            If a.PrintJobType <> jobType OrElse a.PrinterID = 0 Then Continue For
            a.Provider = GetProvider(a.PrinterID)
            If a.Provider Is Nothing Then Return Nothing
            a.Provider.LoadAccountInformation()
            a.LoadProviderOptions()
            Return a
        Next
        Return Nothing
    End Function

    ''' <summary>The provider of that PrinterID from TPP_LoadProviders, as its own class.</summary>
    Public Function GetProvider(ByVal printerID As Integer) As Provider
        Dim ds As New DataSet
        Dim eMsg As String = ""
        If Not DT.SelectFill("EXEC TPP_LoadProviders", "Providers", ds, eMsg) Then Return Nothing
        For Each row As DataRow In ds.Tables("Providers").Rows
            If xNullFunctions.iNull(row("PrinterID"), 0, True) <> printerID Then Continue For
            Select Case printerID
                Case Enums.PrintingProviders.LetterStream : Return New LetterStream(row)
                Case Enums.PrintingProviders.OptimalOutsource : Return New OptimalOutsource(row)
                Case Enums.PrintingProviders.PagePerPage : Return New PagePerPage(row)
                Case Enums.PrintingProviders.SouthData : Return New SouthData(row)
                Case Enums.PrintingProviders.HoaMailers : Return New HoaMailers(row)
                Case Enums.PrintingProviders.BankACount : Return New BankACount(row)
            End Select
        Next
        Return Nothing
    End Function
End Class

''' <summary>One document to mail: the client, the PDF, where it goes and to whom.</summary>
Public Class ClientFile
    Public Property ClientID As Integer
    Public Property File As String
    Public Property RecipientAddress As CommonClasses.Address
    Public Property AccountNumber As String
    Public Property Contact As CommonClasses.Contact

    Public Sub New(clientID As Integer, file As String, recipientAddress As CommonClasses.Address, accountNumber As String, contact As CommonClasses.Contact)
        Me.ClientID = clientID
        Me.File = file
        Me.RecipientAddress = recipientAddress
        Me.AccountNumber = accountNumber
        Me.Contact = contact
    End Sub
End Class

''' <summary>The files of one client, sent as one order.</summary>
Public Class ClientFileCollection
    Public Property ClientID As Integer
    Public Property ClientName As String = ""
    Public Property ClientCode As String = ""
    Public Property Manager As String = ""
    Public Property Files As List(Of ClientFile) = New List(Of ClientFile)
    Public Property MergedPDFPath As String = ""

    Public Sub New(clientID As Integer)
        Me.ClientID = clientID
    End Sub

    ''' <summary>One mailing per file.</summary>
    Public ReadOnly Property Mailings As Integer
        Get
            Return Files.Count
        End Get
    End Property

    ''' <summary>Merges the files, in order, into one PDF beside the first; MergedPDFPath names it.</summary>
    Public Sub StampAndMergeFiles()
        If Files.Count = 0 Then Return
        Dim docs = Files.Select(Function(f) New EO.Pdf.PdfDocument(f.File)).ToArray()
        Dim merged = EO.Pdf.PdfDocument.Merge(docs)
        MergedPDFPath = IO.Path.Combine(IO.Path.GetDirectoryName(Files(0).File), $"{ClientID}_{Format(Now, "yyyyMMddHHmmss")}_merged.pdf")
        merged.Save(MergedPDFPath)
    End Sub
End Class

Partial Public Class PagePerPage
    ''' <summary>One PDF of an order: its data is the file's bytes in Base64.</summary>
    Public Class File
        Public Property name As String
        Public Property paperColor As String
        Public Property isColorInk As Boolean
        Public Property isTwoSided As Boolean
        Public Property instructions As String
        Public Property data As String
    End Class

    Public Class Files
        Inherits List(Of File)
    End Class
End Class
