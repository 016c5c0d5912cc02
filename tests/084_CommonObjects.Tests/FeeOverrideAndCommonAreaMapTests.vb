Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' A client's fee override of a delinquency stage (frmConfigDelinquencyStageOverride), saved as that form
' saves it, and a common area's outline on the plat map as the plat mapper reads it, on the sample book.
Public Class FeeOverrideAndCommonAreaMapTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mDB = db
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' The form keeps the override it made and saves it again after a later change: the client keeps one
    ' override, of the same fee, with the amount last saved.
    <Fact>
    Public Sub FeeOverride_SavedAgainAfterAChange_StaysOneOverrideOfItsFee()
        Dim er As String = ""
        Dim clientID As Integer = CInt(mDB.Read("INSERT INTO Clients (ClientName) VALUES (?) RETURNING ClientID", "Juniper Glen HOA").Rows(0)(0))
        Dim feeID As Integer = CInt(mDB.Read("SELECT min(FeeID) FROM DelinquencyStageFees WHERE NOT IsDeleted").Rows(0)(0))

        Dim fo As New DelinquencyFeeOverride(clientID) With {.FeeID = feeID, .Amount = 35D, .Include = True}
        Assert.True(fo.Save(er), er)
        fo.Amount = 40D
        Assert.True(fo.Save(er), er)

        Dim rows As DataTable = mDB.Read("SELECT FeeID, Amount FROM DelinquencyStageFeeOverrides WHERE ClientID = ? AND NOT IsDeleted", clientID)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal({feeID, 40D}, {CInt(rows.Rows(0)("FeeID")), CDec(rows.Rows(0)("Amount"))})
        Assert.Equal(feeID, fo.FeeID)
    End Sub

    ' An area outlined on the plat map gives its outline as the text that the mapped areas store (style,
    ' then each point), and that text reads back as the same points.
    <Fact>
    Public Sub CommonArea_OutlinedOnThePlat_GivesTheOutlineTextThatReadsBackToItsPoints()
        Dim outline As New MappedArea With {.ShapeType = ShapeStyles.Polygon, .Poly = {New Drawing.Point(10, 20), New Drawing.Point(50, 20), New Drawing.Point(50, 80)}}
        Dim pool As New CommonArea With {.Name = "Pool", .MappedArea = outline}

        Assert.Equal(outline.ConvertPolyToPolyData(), pool.PolyData)
        Dim back As New CommonArea With {.PolyData = pool.PolyData}
        Assert.Equal(outline.Poly, back.MappedArea.Poly)
    End Sub
End Class
