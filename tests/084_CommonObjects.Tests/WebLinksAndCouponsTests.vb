Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' A client's web portal contact links, saved with its web settings on the local database (db/setup.sh
' sample), and the coupon image a statement template takes.
Public Class WebLinksAndCouponsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' A new link whose save fails while the data host is away is saved by the next save of the settings.
    <Fact>
    Public Sub WebLink_NotSavedOnce_IsSavedByTheNextSave()
        Dim er As String = ""
        Dim settings As New ClientWebSetting With {.ClientID = 1, .UserType = 1}
        settings.Comms.Add(New WebComm With {.ClientID = 1, .ItemType = 1, .LinkText = "Board contact", .Emails = "board@example.com"})
        Using closer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
            AddHandler closer.Tick, Sub() Array.ForEach(Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToArray(), Sub(f) f.Close())
            Assert.True(mDB.Data.ExecuteSQL("ALTER TABLE WebComms RENAME TO WebCommsAway", er), er)
            Try
                settings.Save(er)
            Finally
                Assert.True(mDB.Data.ExecuteSQL("ALTER TABLE WebCommsAway RENAME TO WebComms", er), er)
            End Try
        End Using
        Assert.True(settings.Save(er), er)
        Assert.Equal(1, CInt(mDB.Read("SELECT COUNT(*) FROM WebComms WHERE LinkText = ?", "Board contact").Rows(0)(0)))
    End Sub

    ' A small coupon padded onto the stub-wide canvas of a template is white up to the canvas's right edge.
    <Fact>
    Public Sub SmallCouponForATemplate_IsWhiteToTheRightEdge()
        Dim layout As New CouponSetting With {.CouponDimensions = CouponSizes.Small}
        Dim bytes = layout.GetCouponImageBytesForTemplate("1010001011", "$225.00", "Apr 29, 2026", "$250.00", "May 19, 2026", "PO Box 1", "1 Elm St", "1 Elm St", "1234",
                                                          "Willow Creek HOA", "", "Ann Owner", "01", "1 Elm St", False, 0, 0, "Willow Creek HOA", "", ScanLineTypes.CABBank, CouponSizes.Small)
        Using image As New Drawing.Bitmap(New IO.MemoryStream(bytes))
            Assert.Equal(Drawing.Color.White.ToArgb(), image.GetPixel(image.Width - 1, image.Height \ 2).ToArgb())
        End Using
    End Sub
End Class
