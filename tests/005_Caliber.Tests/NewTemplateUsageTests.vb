Imports System.Windows.Forms
Imports Xunit

' Templates > New, one after the other: a template with only "Report Cover Sheet" ticked, then an escrow document
' template, each the first of its usage: both are saved under their usage and open in the editor.
Public Class NewTemplateUsageTests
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
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "Templates")
    End Sub

    ' The new template's options (its name and one usage ticked, then Save) and the message boxes (Yes, OK).
    Private Shared Sub Answer(name As String, usage As String)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If f.Name = "frmTemplateOptions" Then
                f.Controls.Find("txtTemplateName", True).Single().Text = name
                For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CType(f.Controls.Find("clbUsageTypes", True).Single(), DevExpress.XtraEditors.CheckedListBoxControl).Items
                    If item.Value.ToString() = usage Then item.CheckState = CheckState.Checked
                Next
                CType(f.Controls.Find("btnSave", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
            End If
            f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        Next
    End Sub

    ' Templates > New on the tree's Violation Letters, its options answered (the name, one usage ticked): True when the
    ' new template opens in the editor, whose letter is then saved.
    Friend Shared Function NewTemplate(f As Caliber.frmTemplatesCE, name As String, usage As String) As Boolean
        Using answerer As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler answerer.Tick, Sub() Answer(name, usage)
            Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
            tree.SelectedNode = tree.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
            Click(f, "tsbNewTemplate")
            Dim editor = Application.OpenForms.Cast(Of Form)().SingleOrDefault(Function(x) x.Name = "frmViewEditDocument")
            If editor Is Nothing Then Return False
            CType(editor.Controls.Find("btnSaveLetter", True).Single(), Button).PerformClick()
            Return True
        End Using
    End Function

    <Fact>
    Public Sub NewReportCoverSheet_ThenNewEscrowDocument_AreSavedAndOpenInTheEditor()
        Dim opened As New List(Of String)
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE()
                        f.Show()
                        For Each t In {({"Board cover sheet", "Report Cover Sheet"}), ({"Escrow transfer letter", "Escrow Document"})}
                            If NewTemplate(f, t(0), t(1)) Then opened.Add(t(0))
                        Next
                    End Using
                End Sub)
        Assert.Equal({"Board cover sheet", "Escrow transfer letter"}, opened.ToArray())
        Dim saved = mDB.Read("SELECT Name, Usage FROM Templates WHERE Name IN (?, ?) ORDER BY Name", "Board cover sheet", "Escrow transfer letter")
        Assert.Equal({"Board cover sheet|128", "Escrow transfer letter|64"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
    End Sub
End Class
