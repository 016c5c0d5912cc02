' Runs the letter code's plat-image step on a real Word document and checks what it inserts. The
' test stores a blank plat map and one mapped shape for a new group. It then calls the non-public
' shared method by reflection on an STA thread, while a timer callback records and closes any
' message box. It expects a true result, no messages and one inline picture sized to the shape.
Imports System.Drawing
Imports System.Reflection
Imports Xunit

' A letter's plat image (Functions.GetBookmarkedPlatImage) for a common area: the group's plat map, 200 by 100,
' with the common area's shape (60 by 30) marked on it. The picture placed in the letter is the shape's crop,
' at the crop's own size.
Public Class PlatImageLetterTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub CommonAreaPlat_IsPlacedAtTheSizeOfItsCrop()
        Dim plat As Byte()
        ' The group's plat map is a plain white 200 by 100 PNG, so the crop's size depends only on
        ' the shape's bounds.
        Using bmp As New Bitmap(200, 100), ms As New IO.MemoryStream()
            Using g = Graphics.FromImage(bmp) : g.Clear(Color.White) : End Using
            bmp.Save(ms, Imaging.ImageFormat.Png)
            plat = ms.ToArray()
        End Using
        Dim group = CInt(mDB.Read("INSERT INTO Groups (ClientID, GroupName, GroupCode, PlatImage) VALUES (1, 'Pool Area', 'POOL', ?) RETURNING GroupID", plat).Rows(0)(0))
        ' The points run from x 20 to 80 and from y 10 to 40, a 60 by 30 rectangle inside the map;
        ' RefID 77 is the same value passed among the call's arguments.
        mDB.Read("INSERT INTO PlatMappings (GroupID, ItemType, RefID, PolyData) VALUES (?, 1, 77, '0|20,10|80,10|80,40|20,40') RETURNING PolyID", group)
        Caliber.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "plat-" & Guid.NewGuid().ToString("N"))).FullName & "/"
        Dim doc = New Microsoft.Office.Interop.Word.Application().Documents.Add()
        Dim args As Object() = {doc, doc.Content, "[PlatImage]", 0, 0, "POOL", group, 77, 0, 5, False, ""}
        Dim placed As Object = Nothing, shown As String = ""
        Sta.Run(Sub()
                    Using answering As Windows.Forms.Timer = Answer(Sub(d)
                                                                        shown &= CStr(Member(d, "msgbox_text")) & vbLf
                                                                        d.Close()
                                                                    End Sub)
                        placed = GetType(Caliber.frmMain).Assembly.GetType("Caliber.Functions").GetMethod("GetBookmarkedPlatImage", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
                    End Using
                End Sub)
        Assert.Equal("", shown)
        Assert.True(CBool(placed))
        Assert.Equal(1, doc.InlineShapes.Count)
        ' 60 by 30 is the shape's rectangle, so the picture kept the crop's own size and not the
        ' map's 200 by 100.
        Assert.Equal({60.0F, 30.0F}, {doc.InlineShapes(1).Width, doc.InlineShapes(1).Height})
    End Sub
End Class
