' Opens the templates form on an STA thread, focuses the Fence Violation Notice node under the
' Violation Letters group, and checks its usage list and Save button through private controls
' reached by Member. The constructor sets each module's DT to the fixture database and logs in
' before any form is built.
Imports System.Windows.Forms
Imports Xunit

' Templates: a violation letter template's usage, on the sample book, behind the edition check.
Public Class ViolationTemplateTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' If the login fails, its error text in er becomes the assertion's message.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Templates: Fence Violation Notice (a violation letter) opens with Violation Letter
    ' ticked, and once renamed it can be saved.
    <Fact>
    Public Sub AViolationTemplate_ShowsItsUsage_AndARenameEnablesSave()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), closing As Timer = Closer()
                        f.Show()
                        Dim tree = CType(Member(f, "tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' Only the children of the tree's first root are searched, and First
                        ' throws if none is named Violation Letters.
                        Dim usage = tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
                        usage.Expanded = True
                        tree.FocusedNode = usage.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Fence Violation Notice")
                        Dim usages = CType(Member(f, "clstUsage"), DevExpress.XtraEditors.CheckedListBoxControl)
                        ' The checked items must be exactly Violation Letter, with no other usage
                        ' ticked.
                        Assert.Equal({"Violation Letter"}, usages.CheckedIndices.Select(Function(i) usages.Items(i).Value.ToString()).ToArray())
                        ' Only the name changes, so the Save button's enabling rests on the rename
                        ' alone.
                        CType(Member(f, "txtName"), Control).Text = "Fence Violation Notice 2"
                        Assert.True(CType(Member(f, "btnSave"), Control).Enabled)
                    End Using
                End Sub)
    End Sub
End Class
