Imports System.Windows.Forms
Imports Xunit

' The corporate accounting client's settings (Company dashboard > Settings): the vendor the book flags as
' the corporate accounting payee, through the program's own form on the sample book.
Public Class CorporateAccountingPayeeTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Lakeside Corporate's settings with Lakeside Property Management as the one active vendor (the
    ' landscaper and the electrician made inactive): the payee box shows that vendor, the flagged payee.
    <Fact>
    Public Sub CorporateAccountingSettings_OneActiveVendor_ShowsThePayee()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Vendors SET IsActive = false WHERE VendorCode IN ('GREEN', 'SPARK')", er), er)
        Dim id As Integer = CInt(mDB.Read("SELECT ClientID FROM Clients WHERE ClientCode = 'LPM'").Rows(0)(0))
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, id))
        Dim shown As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeCorpClientAccountingInfo(False), t = Answer(Sub(d) d.Close())
                        f.Show()
                        shown = CType(Field(Of ComboBox)(f, "cboCorpAccountingPayee").SelectedItem, APClasses.Vendor)?.CompanyName
                    End Using
                End Sub)
        Assert.Equal("Lakeside Property Management", shown)
    End Sub
End Class
