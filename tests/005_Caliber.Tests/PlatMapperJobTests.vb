Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The Plat Mapper of the sample group 1 (homes 1 to 3), as the group's plat map opens it: the list
' switched to common areas, and a stored shape that no record holds linked to a home.
Public Class PlatMapperJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' As the tree's group node loads the group's homes and selects it.
    Private Shared Sub SelectGroup()
        Caliber.Globals.gCore.LoadStubs()
        Dim group = CType(Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1), Common_Objects.Group)
        Caliber.Globals.gCore.Units.LoadStubs(group, "")
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(group)
    End Sub

    ' Mapping Type > Common Areas, then View > Text: the map is drawn again from the group's common
    ' areas (it has none), not from its homes.
    <Fact>
    Public Sub PlatMapper_CommonAreasChosen_RedrawsTheCommonAreas()
        Sta.Run(Sub()
                    SelectGroup()
                    Using mapper As New Caliber.frmDXPlatMapper()
                        mapper.Show()
                        Click(mapper, "mnuSelectorMappingTypeCommonArea")
                        Click(mapper, "mnuViewText")
                        Assert.StartsWith("Plat Mapper - Mapping COMMON AREAS", mapper.Text)
                        Assert.Equal(0, Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(mapper, "gvMain").RowCount)
                    End Using
                End Sub)
    End Sub

    ' Two shapes stored for the group that no record holds (Link Unbound on): the first linked to
    ' home 1 and saved, then the second linked to home 2 and saved. Home 2 keeps the second shape.
    <Fact>
    Public Sub PlatMapper_StoredUnboundShapeLinkedAfterASave_IsSavedForTheHome()
        Exec("UPDATE Units SET PolyID = NULL, PolyData = NULL WHERE UnitID IN (1, 2); DELETE FROM PlatMappings;" &
             " INSERT INTO PlatMappings (GroupID, ItemType, RefID, PolyData) VALUES (1, 0, 0, '10,10|60,10|60,60|10,60'), (1, 0, 0, '110,10|160,10|160,60|110,60')")
        Sta.Run(Sub()
                    SelectGroup()
                    Using mapper As New Caliber.frmDXPlatMapper()
                        mapper.Show()
                        Dim homes = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(mapper, "gvMain"), lot = Field(Of PictureBox)(mapper, "pbMain")
                        Dim link = Sub(home As Integer, x As Integer)
                                       homes.FocusedRowHandle = Enumerable.Range(0, homes.RowCount).First(Function(h) CType(homes.GetRow(h), Common_Objects.Unit).UnitID = home)
                                       GetType(Control).GetMethod("OnMouseClick", Any).Invoke(lot, {New MouseEventArgs(MouseButtons.Left, 1, x, 30, 0)})
                                       Click(mapper, "tsbSave")
                                   End Sub
                        Click(mapper, "tsbLinkUnbound")
                        link(1, 30)
                        link(2, 130)
                    End Using
                End Sub)
        Dim saved = mDB.Read("SELECT UnitID, PolyData FROM Units WHERE UnitID IN (1, 2) ORDER BY UnitID")
        Assert.Equal({"1:0|10,10|60,10|60,60|10,60", "2:0|110,10|160,10|160,60|110,60"},
                     saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString() & ":" & r(1).ToString()).ToArray())
    End Sub

    ' View > Save Current View as Image with a stored shape on the map: the saved picture shows the shape.
    <Fact>
    Public Sub PlatMapper_CurrentViewSavedAsImage_HoldsTheShapes()
        Exec("DELETE FROM PlatMappings; INSERT INTO PlatMappings (GroupID, ItemType, RefID, PolyData) VALUES (1, 0, 0, '10,10|60,10|60,60|10,60')")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".jpg")
        Sta.Run(Sub()
                    SelectGroup()
                    Using mapper As New Caliber.frmDXPlatMapper(), user = Answer(Sub(d)
                                                                                      If d.GetType().Name <> "DialogForm" OrElse d.Tag IsNot Nothing Then Return
                                                                                      d.Tag = "answered"
                                                                                      Dim dialog = Member(d, "owner")
                                                                                      Field(Of Control)(dialog, "fileNameComboBox").Text = file
                                                                                      GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Any).Invoke(dialog, {dialog, EventArgs.Empty})
                                                                                  End Sub)
                        mapper.Show()
                        Click(mapper, "mnuViewSaveCurrentViewAsImage")
                    End Using
                End Sub)
        Using saved As New Bitmap(file)
            Assert.True(saved.GetPixel(35, 35).G < 200, saved.GetPixel(35, 35).ToString())
        End Using
        IO.File.Delete(file)
    End Sub
End Class
