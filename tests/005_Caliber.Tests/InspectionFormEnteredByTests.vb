Imports System.Windows.Forms
Imports Xunit

' Group dashboard > Inspections > Edit (frmInspectionForm): a saved inspection that its inspector entered personally
' (no one entered it for them) shows no "Entered by" line.
Public Class InspectionFormEnteredByTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
    End Sub

    ' Daniel Kim's own inspection, opened by the manager.
    <Fact>
    Public Sub InspectionForm_ShowsNoEnteredByForAnInspectionItsInspectorEntered()
        Dim inspection As New Common_Objects.Inspection() With {.InspectionID = 1, .GroupID = 1, .InspectedBy = 3, .Inspector = "Daniel Kim", .Proxy = "", .InspectionDate = Today, .Notes = "Pool fence"}
        Dim enteredBy As String = Nothing, inspector As String = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmInspectionForm(inspection, 1, True)
                        f.Show()
                        Application.DoEvents()
                        enteredBy = CStr(Member(f, "_lblEnteredBy").Text)
                        inspector = CStr(Member(f, "_cboInspectors").Text)
                    End Using
                End Sub)
        Assert.Equal("Daniel Kim", inspector)
        Assert.Equal("", enteredBy)
    End Sub
End Class
