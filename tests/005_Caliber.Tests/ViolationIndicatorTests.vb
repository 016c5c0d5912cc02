' Checks that the group dashboard's Unit List and plat map colour each home by its open items,
' driving the real forms on an STA thread. The constructor points the globals at the fixture
' database, logs the manager in and builds a fresh data core for each test. The first test reads
' each row's custom colour in violation mode, then in maintenance mode. The second draws home 1's
' lot in the Plat Mapper and saves it, reselects the group, and samples pixels from the plat map
' and from the painted Unit List grid.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The group dashboard's Unit List colours each home by its open violations (the mode it starts in)
' and, switched to maintenance, by its open work orders; the sample's homes 1 and 2 have both, home 3
' only a closed violation.
Public Class ViolationIndicatorTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Lets reflection reach non-public members: the form's dgMain and bbiMode properties,
    ''' FileDialog's open-button handler and Control's protected OnMouseClick.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' A failed login fails the test at once, with the login's error text as the assertion message.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
    End Sub

    <Fact>
    Public Sub GroupUnitList_ColoursTheHomesWithOpenViolationsAndWorkOrders()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    ' Group 1 is the sample group; its homes 1 to 3 are the three rows the
                    ' assertions below expect.
                    Dim group = CType(Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1), Common_Objects.Group)
                    ' As the tree's group node loads the group's homes and selects it.
                    Caliber.Globals.gCore.Units.LoadStubs(group, "")
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(group)
                    Using f As New Caliber.frmUnitList(False, False, AlmeVo.Enums.Dashboards.ucGroup)
                        f.Show()
                        f.LoadForm()
                        ' dgMain is not public, so it is read through reflection with the Any
                        ' flags.
                        Dim grid = CType(GetType(Caliber.frmUnitList).GetProperty("dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        ' A lambda, so it can be run again after the mode switch. Ordering by
                        ' UnitID lines the array up with homes 1, 2 and 3 whatever the grid's
                        ' order. ToArgb compares the colours by value, since Color equality also
                        ' compares names.
                        Dim colours = Function() grid.AllRows.OrderBy(Function(r) CType(r.Tag, Common_Objects.Unit).UnitID).Select(Function(r) grid.GetCustomColor(r).ToArgb()).ToArray()
                        ' Home 1's violation is past due (red), home 2's monitored (orange).
                        Assert.Equal({Color.FromArgb(255, 0, 0).ToArgb(), Color.FromArgb(255, 160, 0).ToArgb(), Color.Transparent.ToArgb()}, colours())
                        ' bbiMode switches the list from violations to work orders, and the rows
                        ' are recoloured.
                        CType(GetType(Caliber.frmUnitList).GetProperty("bbiMode", Any).GetValue(f), DevExpress.XtraBars.BarButtonItem).PerformClick()
                        ' Both homes' work orders are past due.
                        Assert.Equal({Color.FromArgb(255, 0, 0).ToArgb(), Color.FromArgb(255, 0, 0).ToArgb(), Color.Transparent.ToArgb()}, colours())
                    End Using
                End Sub)
    End Sub

    ' Home 1's lot drawn in the Plat Mapper (the group's plat picture imported, home 1 chosen, Points, four corners clicked,
    ' Save): the group's plat map, showing all violations, fills it red, and each Unit List row is painted in the
    ' colour the program gives it (white where it gives none).
    <Fact>
    Public Sub GroupPlatMapAndUnitList_PaintTheHomesColours()
        ' A fixed name in the temp folder, so each run overwrites the previous picture.
        Dim picture = IO.Path.Combine(IO.Path.GetTempPath(), "group plat.png")
        ' 120 by 80 pixels, large enough to hold the 10 to 60 square drawn below.
        Using blank As New Bitmap(120, 80) : blank.Save(picture) : End Using
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' As the tree's group node loads the group's homes and selects it.
                    Dim selectGroup = Sub()
                                          Caliber.Globals.gCore.LoadStubs()
                                          Dim group = CType(Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1), Common_Objects.Group)
                                          Caliber.Globals.gCore.Units.LoadStubs(group, "")
                                          Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(group)
                                      End Sub
                    selectGroup()
                    Using mapper As New Caliber.frmDXPlatMapper(), answerer = Answer(Sub(d)
                                                                                         ' Only the file dialog's inner DialogForm is filled
                                                                                         ' in; any other dialog goes to Answer with no
                                                                                         ' handler.
                                                                                         If d.GetType().Name <> "DialogForm" Then Answer() : Return
                                                                                         Dim dialog = Member(d, "owner")
                                                                                         ' Typing the path and invoking the Open button's
                                                                                         ' handler has the same effect as choosing the file
                                                                                         ' and pressing Open.
                                                                                         Field(Of Control)(dialog, "fileNameComboBox").Text = picture
                                                                                         GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Any).Invoke(dialog, {dialog, EventArgs.Empty})
                                                                                     End Sub)
                        mapper.Show()
                        Click(mapper, "tsbImage")
                        Dim homes = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(mapper, "gvMain"), lot = Field(Of PictureBox)(mapper, "pbMain")
                        ' First throws if home 1 is not among the mapper's rows.
                        homes.FocusedRowHandle = Enumerable.Range(0, homes.RowCount).First(Function(h) CType(homes.GetRow(h), Common_Objects.Unit).UnitID = 1)
                        Click(mapper, "tsbPoints")
                        Click(mapper, "tsbStart")
                        ' A 50-pixel square; its centre, (35, 35), is the pixel the plat map check
                        ' reads.
                        For Each corner In {New Point(10, 10), New Point(60, 10), New Point(60, 60), New Point(10, 60)}
                            GetType(Control).GetMethod("OnMouseClick", Any).Invoke(lot, {New MouseEventArgs(MouseButtons.Left, 1, corner.X, corner.Y, 0)})
                        Next
                        Click(mapper, "tsbEnd")
                        Click(mapper, "tsbSave")
                    End Using
                    ' Runs the selection again, so stubs and homes are reloaded after the mapper's
                    ' save and before the plat map opens.
                    selectGroup()
                    Using plat As New Caliber.frmDXPlatMap()
                        plat.LoadForm()
                        ' Aggregate is the toggle that shows all violations, the mode the test's
                        ' comment names.
                        plat.ChangeToggleState(AlmeVo.Enums.ToggleStates.Aggregate)
                        Dim lot = CType(CType(Member(plat, "pbPlat"), Windows.Forms.PictureBox).Image, Bitmap).GetPixel(35, 35)
                        ' White or grey has R close to G, so a 40-point margin means the lot was
                        ' filled with a red colour.
                        Assert.True(lot.R > lot.G + 40, lot.ToString())
                    End Using
                    Using f As New Caliber.frmUnitList(False, False, AlmeVo.Enums.Dashboards.ucGroup)
                        f.Show()
                        f.LoadForm()
                        Dim grid = CType(GetType(Caliber.frmUnitList).GetProperty("dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim shown = grid.Controls.OfType(Of Windows.Forms.DataGridView)().Single()
                        ' The grid is drawn to a bitmap so the colour actually painted can be
                        ' compared with the colour the program assigns.
                        Using painted As New Bitmap(shown.Width, shown.Height)
                            shown.DrawToBitmap(painted, New Rectangle(Point.Empty, painted.Size))
                            Dim first As Integer = shown.Columns.Cast(Of Windows.Forms.DataGridViewColumn)().First(Function(c) c.Visible).Index
                            For i As Integer = 0 To grid.AllRows.Count - 1
                                Dim cell = shown.GetCellDisplayRectangle(first, i, False)
                                ' The sample is taken 3 pixels inside the cell's bottom-right
                                ' corner, which keeps it off the grid lines.
                                Dim want = grid.GetCustomColor(grid.AllRows(i)), got = painted.GetPixel(cell.Right - 3, cell.Bottom - 3)
                                ' Transparent means no colour was given, so the row is expected to
                                ' show a white background.
                                If want = Color.Transparent Then want = Color.White
                                ' The tolerance is summed over the three channels. For example,
                                ' wanting (255, 0, 0) and getting (230, 20, 10) gives 25 + 20 + 10
                                ' = 55, which passes.
                                Assert.True(Math.Abs(CInt(want.R) - got.R) + Math.Abs(CInt(want.G) - got.G) + Math.Abs(CInt(want.B) - got.B) < 90, i & ": " & got.ToString())
                            Next
                        End Using
                    End Using
                End Sub)
    End Sub
End Class
