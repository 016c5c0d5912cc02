Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Templates > New makes the first escrow letter template and opens it in the editor; the text typed into a template's
' document in Templates > Edit Template is stored with its field codes.
Public Class TemplateEditorTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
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
        ' The user's settings folder with its Templates folder, as the program's start leaves it.
        Caliber.Globals.gUserSettingsPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "Templates")
    End Sub

    Private Shared Function Nodes(list As IEnumerable) As IEnumerable(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        Return list.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ' The message box the job opens: Yes or OK, as a user answers it; the new template's options: its name and the
    ' escrow document usage, then Save.
    Private Shared Sub Answer(name As String)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If f.Name = "frmTemplateOptions" Then
                f.Controls.Find("txtTemplateName", True).Single().Text = name
                For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CType(f.Controls.Find("clbUsageTypes", True).Single(), DevExpress.XtraEditors.CheckedListBoxControl).Items
                    If item.Value.ToString() = "Escrow Document" Then item.CheckState = CheckState.Checked
                Next
                CType(f.Controls.Find("btnSave", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
            End If
            f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        Next
    End Sub

    ' Templates > New on a usage category, for the first escrow document template of that usage: it is saved, and its
    ' blank document opens in the editor.
    <Fact>
    Public Sub TemplatesNew_FirstEscrowTemplate_IsSavedAndOpensInTheEditor()
        Dim opened As Boolean = False
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer("Escrow letter one")
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        tree.SelectedNode = Nodes(tree.Nodes).First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
                        Field(Of DevExpress.XtraBars.BarButtonItem)(f, "tsbNewTemplate").PerformClick()
                        Dim editor = Application.OpenForms.Cast(Of Form)().SingleOrDefault(Function(x) x.Name = "frmViewEditDocument")
                        opened = editor IsNot Nothing
                        If opened Then CType(editor.Controls.Find("btnSaveLetter", True).Single(), Button).PerformClick()
                    End Using
                End Sub)
        Assert.True(opened)
        Dim usage As Object = Nothing, er As String = ""
        Assert.True(mDB.Data.SelectScalarObject("SELECT Usage FROM Templates WHERE Name = 'Escrow letter one'", usage, "i", er), er)
        Assert.Equal(64, CInt(usage))
    End Sub

    ' Templates > Edit Template on an escrow template with no document: Yes to a blank file, the letter typed into the
    ' document's window, then Save Changes stores the typed text, its field code marked as the template's.
    <Fact>
    Public Sub TemplatesEditor_TypedText_IsStoredWithItsFieldCode()
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {.Name = "Escrow letter two", .Usage = 64}
        Dim er As String = ""
        Assert.True(t.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer("")
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        For Each n In Nodes(tree.Nodes).ToArray() : n.Expand(False) : Next
                        tree.SelectedNode = Nodes(tree.Nodes).First(Function(n) CStr(n.GetValue(0)) = "Escrow letter two")
                        Field(Of DevExpress.XtraBars.BarButtonItem)(f, "tsbEditTemplate").PerformClick()
                        Dim document = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.GetType().Name = "DocumentWindow")
                        document.Controls.Find("Text", True).Single().Text = "Escrow status for [OwnerName]."
                        Dim editor = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Name = "frmViewEditDocument")
                        CType(editor.Controls.Find("btnSaveLetter", True).Single(), Button).PerformClick()
                    End Using
                End Sub)
        Dim bin As Byte() = Nothing
        Assert.True(mDB.Data.DownloadObject(bin, "Templates", "TemplateID", "DocBLOB", t.TemplateID, er), er)
        Assert.Contains("Escrow status for [OwnerName\v fc:", Text.Encoding.Default.GetString(bin))
    End Sub

    ' Templates (grouped by usage), a violation letter template renamed and a second usage ticked, then Save: the copy
    ' listed under the new usage shows the new name.
    <Fact>
    Public Sub TemplatesSave_RenamedWithANewUsage_ListsTheNewNameUnderIt()
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {.Name = "Gate notice", .Usage = 1}
        Dim er As String = ""
        Assert.True(t.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer("")
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        For Each n In Nodes(tree.Nodes).ToArray() : n.Expand(False) : Next
                        tree.SelectedNode = Nodes(tree.Nodes).First(Function(n) CStr(n.GetValue(0)) = "Gate notice")
                        Field(Of Control)(f, "txtName").Text = "Gate and fence notice"
                        Dim usage = Field(Of ControlsLib.TGCheckedListBox)(f, "clstUsage")
                        Dim misc = usage.Items.Cast(Of Common_Objects.ListItem)().ToList().FindIndex(Function(i) i.Text = "Miscellaneous Letter")
                        DirectCast(usage.Controls(0), CheckedListBox).SetItemChecked(misc, True)
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnSave").PerformClick()
                        Dim letters = Nodes(tree.Nodes).First(Function(n) CStr(n.GetValue(0)) = "Miscellaneous Letters")
                        Assert.Contains("Gate and fence notice", Nodes(letters.Nodes).Select(Function(n) CStr(n.GetValue(0))))
                    End Using
                End Sub)
    End Sub
End Class
