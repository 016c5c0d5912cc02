Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs of issues 32 and 33 that stopped when tried again from the program's start: a check layout's save,
' a vendor's mailing matrix tab and an association's check signers, through the program's own forms on the local database (db/setup.sh sample).
Public Class CheckLayoutAndSignersTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    Private Function Fill(sql As String) As DataTable
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "T", ds, er), er)
        Return ds.Tables("T")
    End Function

    ' A timer on the UI thread that answers each modal box with OK, and names a new check layout.
    Private Shared Function Answerer(Optional name As String = "Wide Check") As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                   Dim all = Descendants(f).ToList()
                                   If f.Text = "Check Setting Name" Then all.OfType(Of TextBox)().First().Text = name
                                   Dim ok = all.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "OK")
                                   If ok IsNot Nothing Then ok.PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Descendants(k)))
    End Function

    ' Check layouts (Accounting > Check Layouts, Save): a new layout the user names is saved with its fonts and their sizes,
    ' on the first check size the form lists (8.5 X 3.5), so checks print in it.
    <Fact>
    Public Sub CheckLayout_ANewLayout_IsSaved()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM CheckSettings", er), er)
        Sta.Run(Sub()
                    Using answer = Answerer(), f As New Caliber.frmCheckLayout
                        f.Show()
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Assert.Equal({"Wide Check 0"}, Fill("SELECT Name, Dimensions FROM CheckSettings").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & " " & r(1)).ToArray())
    End Sub

    ' Check layouts: a layout saved as default, then a second one, leave the second the one default, which the form
    ' opens on again.
    <Fact>
    Public Sub CheckLayout_TheLayoutSavedLastAsDefault_IsTheDefault()
        Dim shown As String = ""
        Sta.Run(Sub()
                    For Each name In {"Wide Check", "Bottom Voucher"}
                        Using answer = Answerer(name), f As New Caliber.frmCheckLayout
                            f.Show()
                            Field(Of ControlsLib.BMComboBox)(f, "cboCheckSettings").SelectedIndex = 0
                            Field(Of ControlsLib.TGCheckBox)(f, "chkDefault").Checked = True
                            Click(f, "btnSave")
                        End Using
                    Next
                    Using f As New Caliber.frmCheckLayout
                        f.Show()
                        shown = CType(Field(Of ControlsLib.BMComboBox)(f, "cboCheckSettings").SelectedItem, Common_Objects.CheckSetting).Name
                    End Using
                End Sub)
        Assert.Equal("Bottom Voucher", shown)
    End Sub

    ' Vendors (Manage Vendors, Mailing Matrix tab): the vendor's kind of correspondence is listed with its choice of mail
    ' and e-mail (Bright Spark Electric: Remittance Advice by e-mail).
    <Fact>
    Public Sub VendorMailingMatrix_ListsTheVendorsCorrespondence()
        GetType(AP___Vendor_Management.ucVendorInfo).Assembly.GetType("AP___Vendor_Management.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Sta.Run(Sub()
                    Using host As New Form, u As New AP___Vendor_Management.ucVendorInfo()
                        host.Controls.Add(u)
                        host.Show()
                        u.LoadThisVendor(New APClasses.Vendor(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.VendorID = 2})
                        Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(u, "gvMailMatrix")
                        Assert.Equal({"Correspondence", "Mail", "Email"}, view.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).Select(Function(c) c.FieldName).ToArray())
                        Assert.Equal({"Remittance Advice|False|True"}, Enumerable.Range(0, view.RowCount).Select(Function(i) view.GetRowCellValue(i, "Correspondence") & "|" & view.GetRowCellValue(i, "Mail") & "|" & view.GetRowCellValue(i, "Email")).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Check signers (client dashboard > Client Info > Accounting Setup): Willow Creek's setup opens and offers its signers,
    ' the employee Maria Lopez first and the board's Linda Park second.
    <Fact>
    Public Sub AccountingSetup_OffersTheAssociationsTwoSigners()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeCorpClientAccountingInfo(False)
                        f.Show()
                        Assert.Equal({"Maria Lopez", "Linda Park (Client Contact)"}, {Field(Of Control)(f, "cboFirstSigner").Text, Field(Of Control)(f, "cboSecondSigner").Text})
                    End Using
                End Sub)
    End Sub
End Class
