Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The home account form (frmDXUnitAccountEntry): a new account of a home, with the custom fields that
' every association's accounts have.
Public Class UnitAccountEntryTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Accounts of every association have a "Parking Permit" field; a new owner account of Ana Silva's
    ' home (Willow Creek HOA) opens with that field ready to be filled in.
    <Fact>
    Public Sub NewAccount_OpensWithItsCustomFieldsEditable()
        Dim cf = mDB.Read("INSERT INTO CFTypes (CFDisplayName, CFDataType) VALUES ('Parking Permit', 0) RETURNING ID").Rows(0)(0)
        mDB.Read("INSERT INTO CFLinks (CFTypeID, RefID, TargetRefType) VALUES (?, 0, ?)", cf, CInt(AlmeVo.Enums.ObjectTypes.UnitAccount))
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Dim enabled As New List(Of Boolean)
        Sta.Run(Sub()
                    Using f As New Caliber.frmDXUnitAccountEntry(False, False, False)
                        Dim fields As ArrayList = Field(Of ArrayList)(f, "_ARCFDataObjects")
                        enabled.AddRange(fields.Cast(Of Object)().Select(Function(cfd) CType(cfd.CTL, Control).Enabled))
                    End Using
                End Sub)
        Assert.Equal({True}, enabled)
    End Sub

    ' A tenant moves into Ana Silva's home: a new tenant account (WCH-0102, Mia Lopez, no end date) saved from the
    ' form. The home's owner account, WCH-0002, stays its current account.
    <Fact>
    Public Sub NewTenantAccount_LeavesTheOwnersAccountCurrent()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.SetCurrentGroup(New Common_Objects.Group(1))
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Dim tenantID As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmDXUnitAccountEntry(False, False, True), answerer = Answer(Sub(d) d.Close())
                        f.Show()
                        Dim contact As Object = Field(Of Object)(f, "uCnt")
                        Field(Of RadioButton)(contact, "rPerson").Checked = True
                        Field(Of Control)(contact, "txtFirstName1").Text = "Mia"
                        Field(Of Control)(contact, "txtLastName1").Text = "Lopez"
                        Field(Of Control)(f, "txtAccountNumber").Text = "WCH-0102"
                        Click(f, "btnSave")
                        tenantID = f.UnitAccountID
                    End Using
                End Sub)
        Assert.NotEqual(0, tenantID)
        Assert.True(CBool(mDB.Read("SELECT IsCurrent FROM UnitAccounts WHERE AccountNumber = 'WCH-0002'").Rows(0)(0)))
    End Sub
End Class
