Imports Xunit

' The violation viewer's log (frmDXViolationViewer): the markup of a violation's actions, notes and
' pictures cells, as the log's worker builds it for each violation it lists.
Public Class ViolationLogTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "violationlog-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A new violation of Ana Silva's home (no action yet) with one note, "Gate < 4 ft & unlatched":
    ' its actions cell shows the blank placeholder, spans the Notes row, the Notes cell takes the
    ' 8 columns that leaves (3 + 8 + 4 = 15), and the note reads as written.
    <Fact>
    Public Sub ViolationWithANoteAndNoAction_FillsTheLogRowsWidth()
        Dim v As New Common_Objects.Violation() With {.ViolationNumber = "V-26-0411", .ClientID = 1, .GroupID = 1, .UnitID = 2, .UnitAccountID = 2,
                                                      .KBCatID = 1, .KBItemID = 1, .InspectorID = 1, .ViolationDate = Today, .Description = "Side gate"}
        Dim er As String = ""
        Assert.True(v.Save(er), er)
        mDB.Read("INSERT INTO Notes (RefType, RefID, Type, Note, NoteDate, BoardMembersOK) VALUES (?, ?, 0, 'Gate < 4 ft & unlatched', ?, true)",
                 CInt(AlmeVo.Enums.ObjectTypes.Violation), v.ViolationID, Today)
        Dim html As String = ""
        Sta.Run(Sub()
                    Using viewer As New Caliber.frmDXViolationViewer()
                        html = CStr(Invoke(viewer, "LoadActionsNotesAndPictures", v.ViolationID, 1, False, 0))
                    End Using
                End Sub)
        Assert.Contains("rowspan=""2"">" & vbNewLine & "         &nbsp;" & vbNewLine & "      </td>", html)
        Assert.Contains("colspan=""8"">" & vbNewLine & "         <table", html)
        Assert.Contains("Gate &lt; 4 ft &amp; unlatched.", html)
    End Sub
End Class
