Imports System.Reflection
Imports ThirdPartyPrinting
Imports Xunit

' Third-party printing jobs through the part's own classes, on the local database: which provider
' prints a job type, with its options, and the orders sent to the providers.
Public Class ThirdPartyPrintingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The part's own data object (its Globals module), as the program's start sets it.
        GetType(Provider).Assembly.GetType("ThirdPartyPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Printer settings: a job type assigned to a provider, with an option's value, is what the
    ' statement run reads back for that job type; clearing the provider clears the assignment.
    <Fact>
    Public Sub AnAssignedProvider_AndItsOption_AreReadBackForTheJobType()
        Dim f As New Functions()
        Dim a As New Assignment() With {.PrintJobType = Assignment.PrintJobTypes.Statements, .Batch = True}
        a.Provider = New LetterStream() With {.PrinterID = AlmeVo.Enums.PrintingProviders.LetterStream}
        a.LoadProviderOptions()
        a.ProviderOptions.Single(Function(o) o.Name = "paper").Value = "recycled"
        Assert.True(a.Save())

        Dim loaded As Assignment = f.GetAssignmentFromJobType(Assignment.PrintJobTypes.Statements)
        Assert.IsType(Of LetterStream)(loaded.Provider)
        Assert.True(loaded.Batch)
        Assert.Equal("recycled", loaded.ProviderOptions.Single(Function(o) o.Name = "paper").Value)
        Assert.Equal("first class", loaded.ProviderOptions.Single(Function(o) o.Name = "mail type").Value)

        loaded.Provider = Nothing
        Assert.True(loaded.Save())
        Assert.Null(f.GetAssignmentFromJobType(Assignment.PrintJobTypes.Statements))
    End Sub

    ' Print jobs: a saved order is listed by the print jobs form with its provider, client and job type.
    <Fact>
    Public Sub ASavedOrder_IsListedByThePrintJobsForm()
        Dim po As New PrintOrder() With {.ClientID = 1, .PrinterID = AlmeVo.Enums.PrintingProviders.SouthData,
                                         .PrintJobType = Assignment.PrintJobTypes.Delinquency, .PageCount = 4, .Mailings = 2,
                                         .OrderNumber = "SD-1001", .OrderAccepted = True, .OrderDate = #12/1/2026#, .Status = "Received", .Cost = 3.25D}
        Assert.True(po.Save(""))
        Assert.True(po.OrderID > 0)
        Sta.Run(Sub()
                    Using jobs As New frmPrintJobs()
                        GetType(frmPrintJobs).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(jobs, Nothing)
                        Dim table = CType(GetType(frmPrintJobs).GetField("mTable", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(jobs), DataTable)
                        Dim row As DataRow = table.Select("OrderID = " & po.OrderID).Single()
                        Assert.Equal("SouthData", row("Printer Name"))
                        Assert.Equal("Delinquency", row("Job Type"))
                        Assert.Equal("SD-1001", row("Order Number"))
                        Assert.Equal(3.25D, CDec(row("Cost")))
                        Assert.Equal("Willow Creek HOA", row("Client"))
                    End Using
                End Sub)
    End Sub
End Class

' The program's UI thread is single-threaded apartment: forms are built on such a thread.
Public Module Sta
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Module
