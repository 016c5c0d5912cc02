' Checks the contract of EventFactory.Factory's Shared events through their Raise methods:
' handlers run in the order they were added, writes to ByRef parameters reach the caller's
' variables, a raise with no subscriber leaves the arguments alone, and an exception from one
' handler escapes the raiser. Each test subscribes inside the test, raises inside Try, and
' unsubscribes in Finally, so a failing assertion still leaves no handler attached for other
' tests.
Imports Xunit
Imports EventFactory

' The events are Shared, so each test removes its handler before it ends.
Public Class FactoryTests

    <Fact>
    Public Sub RaiseGlobalEvent_ReachesSubscriberInOrder()
        ' Records calls in the order they arrive, so the assertion checks order as well as count.
        Dim got As New List(Of String)
        Dim first As Factory.GlobalEventEventHandler = Sub(m) got.Add("1:" & m)
        Dim second As Factory.GlobalEventEventHandler = Sub(m) got.Add("2:" & m)
        AddHandler Factory.GlobalEvent, first
        AddHandler Factory.GlobalEvent, second
        Try
            Factory.RaiseGlobalEvent("hi")
        Finally
            RemoveHandler Factory.GlobalEvent, first
            RemoveHandler Factory.GlobalEvent, second
        End Try
        ' Raised after both removals; if either handler were still attached, the list would grow
        ' past two entries.
        Factory.RaiseGlobalEvent("after")
        Assert.Equal({"1:hi", "2:hi"}, got)
    End Sub

    <Fact>
    Public Sub ByRefArguments_ComeBackFromHandler_OrStayWithoutOne()
        ' Sentinel values; with no subscriber, result must still be -1 afterwards.
        Dim reason As String = "none"
        Dim result As Integer = -1
        Dim voidDate As Date = #1/1/2000#
        Factory.RaiseOpenFrmReason(1, voidDate, reason, result)
        Assert.Equal(-1, result)

        ' The lambda declares its parameters ByRef to match the delegate, which is what lets its
        ' assignments flow back through RaiseOpenFrmReason into voidDate, reason and result.
        Dim h As Factory.OpenFrmReasonEventHandler =
            Sub(basis As Integer, ByRef d As Date, ByRef s As String, ByRef r As Integer)
                d = #3/4/2021#
                ' With basis 7 this yields "typed 7".
                s = "typed " & basis
                r = 1
            End Sub
        AddHandler Factory.OpenFrmReason, h
        Try
            Factory.RaiseOpenFrmReason(7, voidDate, reason, result)
        Finally
            RemoveHandler Factory.OpenFrmReason, h
        End Try
        Assert.Equal(#3/4/2021#, voidDate)
        Assert.Equal("typed 7", reason)
        Assert.Equal(1, result)
    End Sub

    <Fact>
    Public Sub DifferentlyNamedRaisers_RaiseTheirEvents()
        Dim calls As New List(Of String)
        Dim cd As Factory.OpenCDPaymentsEventHandler =
            Sub(ByRef ds As DataSet, ByRef ar As ArrayList, ByRef dt As Date, ByRef r As Integer)
                calls.Add("cd")
                r = 5
            End Sub
        Dim vc As Factory.OpenCDVendorClientAccountNumbersEventHandler = Sub() calls.Add("vendor")
        Dim inv As Factory.OpenNewAPInvoiceEntryFormEventHandler = Sub(id As Integer, g As Guid) calls.Add(id & ":" & (g = Guid.Empty))
        AddHandler Factory.OpenCDPayments, cd
        AddHandler Factory.OpenCDVendorClientAccountNumbers, vc
        AddHandler Factory.OpenNewAPInvoiceEntryForm, inv
        Dim result As Integer = 0
        Try
            ' The raiser names here do not match their event names word for word, so this test
            ' ties each raiser to the event it raises.
            Factory.RaiseOpenCDPayment(Nothing, Nothing, Date.Today, result)
            Factory.RaiseOpenCDVendorCleintAccountsNumbers()
            ' Only an ID is passed, and the handler receives Guid.Empty, giving "12:True".
            Factory.RaiseOpenNewAPInvoiceEntryForm(12)
        Finally
            RemoveHandler Factory.OpenCDPayments, cd
            RemoveHandler Factory.OpenCDVendorClientAccountNumbers, vc
            RemoveHandler Factory.OpenNewAPInvoiceEntryForm, inv
        End Try
        Assert.Equal({"cd", "vendor", "12:True"}, calls)
        ' 5 was written by the handler into its ByRef r and came back through the raiser into
        ' result.
        Assert.Equal(5, result)
    End Sub

    <Fact>
    Public Sub HandlerException_ReachesRaiserAndStopsLaterHandlers()
        Dim later As Boolean = False
        ' Subscribed first, so it runs before good and throws with the raised text.
        Dim bad As Factory.SetMainStatusTextEventHandler = Sub(t) Throw New InvalidOperationException(t)
        Dim good As Factory.SetMainStatusTextEventHandler = Sub(t) later = True
        AddHandler Factory.SetMainStatusText, bad
        AddHandler Factory.SetMainStatusText, good
        Try
            Assert.Throws(Of InvalidOperationException)(Sub() Factory.RaiseSetMainStatusText("x"))
        Finally
            RemoveHandler Factory.SetMainStatusText, bad
            RemoveHandler Factory.SetMainStatusText, good
        End Try
        ' A multicast delegate stops at the first handler that throws, so good never ran.
        Assert.False(later)
    End Sub

End Class
