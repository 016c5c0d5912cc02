Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Central disbursing's settings (the central disbursing forms): the disbursing company's check name,
' address and signers saved through the program's CDSettings and read back by a new CDSettings.
Public Class PayablesCentralDisbursingTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The part's Globals module is Friend; its DT is the connection CDSettings uses.
        GetType(APVBCentralDispersing.CDSettings).Assembly.GetType("APVBCentralDispersing.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub SavedSettings_AreWhatTheNextLoadReads()
        Dim s As New APVBCentralDispersing.CDSettings()
        s.CheckName = "Springfield Property Services"
        s.Address1 = "500 Main St"
        s.City = "Springfield"
        s.State = "OR"
        s.TaxIDNumber = "93-1234567"
        s.FirstSignerID = 1
        s.SecondSignerID = 2
        Dim er As String = ""
        Assert.True(s.Save(er), er)

        Dim back As New APVBCentralDispersing.CDSettings()
        Assert.Equal("Springfield Property Services|500 Main St|Springfield|OR|93-1234567|1|2",
                     String.Join("|", back.CheckName, back.Address1, back.City, back.State, back.TaxIDNumber, back.FirstSignerID, back.SecondSignerID))
    End Sub

    ' The account dialog as Edit opens it (frmCDAccount): an account whose name is only spaces is refused;
    ' Save asks for a name and keeps the dialog open.
    <Fact>
    Public Sub AnAccountNamedOnlyWithSpaces_IsRefused()
        Dim boxes As New List(Of String), result As DialogResult
        RunOnSta(Sub()
                     Using f As New APVBCentralDispersing.frmCDAccount(False), answerer As New Timer With {.Interval = 200, .Enabled = True}
                         AddHandler answerer.Tick, Sub()
                                                       For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                           boxes.Add(m.Text)
                                                           m.Close()
                                                       Next
                                                   End Sub
                         f.Show()
                         Dim field = Function(name As String) CType(GetType(APVBCentralDispersing.frmCDAccount).GetProperty(name, Any).GetValue(f), Control)
                         field("txtAccountName").Text = "   "
                         field("txtAccountNumber").Text = "1010"
                         CType(field("btnSave"), Object).PerformClick()
                         result = f.DialogResult
                     End Using
                 End Sub)
        Assert.Equal({"Validation Error"}, boxes)
        Assert.Equal(DialogResult.None, result)
    End Sub

    ' The account dialog as Edit opens it on an account of the chart: its type is shown by name.
    <Fact>
    Public Sub AnAccountOpenedForEdit_ShowsItsTypeByName()
        Dim shown As String = ""
        RunOnSta(Sub()
                     Using f As New APVBCentralDispersing.frmCDAccount(False)
                         f.CurrentAccount = New Common_Objects.Account("", "", AlmeVo.Enums.ConnectionTypes.Direct) With {.AccountNumber = "1000", .AccountName = "Operating Cash", .AccountTypeID = 3}
                         f.Show()
                         shown = CType(GetType(APVBCentralDispersing.frmCDAccount).GetProperty("lblAccountType", Any).GetValue(f), Control).Text
                     End Using
                 End Sub)
        Assert.Equal("Bank", shown)
    End Sub

    Private Shared Sub RunOnSta(work As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              work()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Class
