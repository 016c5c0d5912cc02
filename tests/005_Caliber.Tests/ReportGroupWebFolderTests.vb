Imports Xunit

' The web folder of a report group (Manage Report Groups > Folder), on the sample book.
Public Class ReportGroupWebFolderTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    ' With no folder chosen yet, typing a dynamic folder format leaves Select off: only a folder can be chosen,
    ' and All Documents is none.
    <Fact>
    Public Sub TypingAFormat_WithNoFolderChosen_LeavesSelectOff()
        Dim canSelect As Boolean = True
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmSelectClientWebDocumentFolder(1, 0, True)
                        f.Show()
                        Member(f, "chkDynamic").Checked = True
                        Member(f, "txtFormat").Text = "{Year}"
                        canSelect = Member(f, "btnSelect").Enabled
                    End Using
                End Sub)
        Assert.False(canSelect)
    End Sub
End Class
