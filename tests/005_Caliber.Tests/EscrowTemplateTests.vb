Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 43, point 5: an escrow letter template made in Templates gets its document in the template editor, so escrow
' documents can be generated from it.
Public Class EscrowTemplateTests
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

    Private Shared Function Field(Of T)(target As Object, name As String) As T
        Dim f As FieldInfo = target.GetType().GetField(name, Any)
        Return CType(If(f IsNot Nothing, f.GetValue(target), target.GetType().GetProperty(name, Any).GetValue(target)), T)
    End Function

    Private Shared Function Nodes(list As IEnumerable) As IEnumerable(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        Return list.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ' The message box the job opens: Yes or OK, as a user answers it.
    Private Shared Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        Next
    End Sub

    ' Templates > Edit Template on a new escrow template with no document: Yes to a blank file, then Save Changes in the
    ' View/Edit window stores the template's RTF document.
    <Fact>
    Public Sub TemplatesEditor_NewEscrowTemplate_SavesItsDocument()
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {.Name = "Escrow status letter", .Usage = 64}
        Dim er As String = ""
        Assert.True(t.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        For Each n In Nodes(tree.Nodes).ToArray() : n.Expand(False) : Next
                        tree.SelectedNode = Nodes(tree.Nodes).First(Function(n) CStr(n.GetValue(0)) = "Escrow status letter")
                        Field(Of DevExpress.XtraBars.BarButtonItem)(f, "tsbEditTemplate").PerformClick()
                        Dim editor = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Name = "frmViewEditDocument")
                        CType(editor.Controls.Find("btnSaveLetter", True).Single(), Button).PerformClick()
                    End Using
                End Sub)
        Dim bin As Byte() = Nothing
        Assert.True(mDB.Data.DownloadObject(bin, "Templates", "TemplateID", "DocBLOB", t.TemplateID, er), er)
        Assert.StartsWith("{\rtf", Text.Encoding.Default.GetString(bin))
    End Sub

End Class
