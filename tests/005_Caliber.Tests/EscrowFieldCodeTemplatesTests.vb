' Makes an escrow document template through the templates form, then opens a new custom field code
' entry. The test records the text of every item in the Templates checklist, ticks the first item,
' fills in a label and a code, and saves. It then checks two things: that the list held only that
' template, and that the link table ties the saved code to that template's ID.
Imports System.Windows.Forms
Imports Xunit

' Escrow Documents > Manage Custom Field Codes, a new code (frmCustomFieldCodeEntry): its Templates list offers the escrow
' document templates, and the code saved with one ticked is the one that template's escrow run asks for.
Public Class EscrowFieldCodeTemplatesTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gUserSettingsPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        ' New templates are saved under this folder, so it must exist before NewTemplate runs.
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "Templates")
    End Sub

    <Fact>
    Public Sub NewFieldCode_ListsTheEscrowTemplates_AndIsLinkedToTheOneTicked()
        Dim listed As New List(Of String)
        Sta.Run(Sub()
                    Using t As New Caliber.frmTemplatesCE()
                        t.Show()
                        ' The template is made before the entry form opens, so the checklist has
                        ' something to list.
                        Assert.True(NewTemplateUsageTests.NewTemplate(t, "Escrow transfer letter", "Escrow Document"))
                    End Using
                    Using f As New Caliber.frmCustomFieldCodeEntry()
                        f.Show()
                        Dim templates = CType(f.Controls.Find("clstTemplates", True)(0), DevExpress.XtraEditors.CheckedListBoxControl)
                        For Each item As Object In templates.Items
                            ' An item may be a ListItem itself or hold one in its Value, and both
                            ' cases are handled. If an item is neither, CType throws.
                            listed.Add(CType(If(TypeOf item Is Common_Objects.ListItem, item, item.Value), Common_Objects.ListItem).Text)
                        Next
                        ' The guard keeps an empty list from throwing here. The save still runs,
                        ' and the assertion below then reports the empty list.
                        If templates.Items.Count > 0 Then templates.SetItemChecked(0, True)
                        f.Controls.Find("txtLabel", True)(0).Text = "Transfer fee"
                        f.Controls.Find("txtCode", True)(0).Text = "TransferFee"
                        CObj(f.Controls.Find("btnSave", True)(0)).PerformClick()
                    End Using
                End Sub)
        ' The whole list is compared in order, so any other template in the checklist fails the
        ' test.
        Assert.Equal({"Escrow transfer letter"}, listed.ToArray())
        ' The escrow run's own query (Owner Accounts > Escrow Documents) for the codes of the chosen template.
        Dim asked = mDB.Read("SELECT DISTINCT c.Code FROM CustomFieldCodes c INNER JOIN LinkCustomFieldCodeToTemplate l ON c.FieldCodeID = l.CFCID WHERE NOT c.IsDeleted AND l.TemplateID = ?",
                             mDB.Read("SELECT TemplateID FROM Templates WHERE Name = ?", "Escrow transfer letter").Rows(0)(0))
        ' Because the query uses DISTINCT, a single expected code means TransferFee is linked and
        ' no other live code is linked to this template.
        Assert.Equal({"TransferFee"}, asked.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
    End Sub
End Class
