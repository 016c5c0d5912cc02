' Sets up coupon printing. On load it reads an OCR font, then fills three lists: coupon sizes,
' installed printers and saved coupon settings. It also wires the document's PrintPage event. The
' saved settings come from a stored procedure, and the default one is preselected with its layout
' items loaded. When printing, the page handler places the prebuilt coupon bitmap at a base
' position chosen by coupon size, then shifts it by the nudge controls.
#Region " Imports "

Imports System.Drawing.Printing

Imports ControlsLib

Imports DevExpress.Utils

Imports EO.Pdf

Imports AlmeVo.Enums
Imports AlmeVo.Functions
#End Region

Partial Public Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Controls "

#End Region

#Region " Variables - Private "

    Private WithEvents movPanel As System.Windows.Forms.Panel
#End Region

#Region " Events - Form "


    Private Sub frmCouponLayout_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Any exception during cleanup is caught and discarded, so disposing the form does not
        ' throw from here.
        Try
            mGraphics.Dispose()
            mPnl.Dispose()
            GCwrap.Collect()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmCouponLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Common_Objects.Globals.pfc = GetFont({"OCRA____.TTF"})
        OCRFont = New Font(Common_Objects.Globals.pfc.Families(0), 11.5, FontStyle.Regular)
        cboCoupDimensions.Items.Clear()
        cboCoupDimensions.Items.Add(New SharedObjects.ComboObj(CouponSizes.UnitedStates, "6.0625 x 2.75"))
        cboCoupDimensions.Items.Add(New SharedObjects.ComboObj(CouponSizes.A4, "8.5 x 3.67"))
        cboCoupDimensions.Items.Add(New SharedObjects.ComboObj(CouponSizes.Stub, "8.5 x 2.75 (with stub)"))

        LoadPrinters()
        LoadCouponSettings()

        AddHandler doc.PrintPage, AddressOf doc_PrintPage
    End Sub

#End Region

#Region " Methods "

    Private Sub LoadCouponSettings()
        Dim ds As New DataSet
        Dim WhereClause As String = ""
        Dim cs As Common_Objects.CouponSetting = Nothing
        Dim Sql As String = ""
        cboCouponSettings.Items.Clear()
        Sql = "EXEC LoadCouponSettings"
        Globals.DT.SelectFill(Sql, "CS", ds, WhereClause)
        ' The "<new>" placeholder always sits at index 0, ahead of every saved setting.
        cboCouponSettings.Items.Add("<new>")
        For Each dr As DataRow In ds.Tables("CS").Rows
            Dim c As New Common_Objects.CouponSetting(dr, False)
            cboCouponSettings.Items.Add(c)
            ' If several rows are marked default, the last one read wins.
            If c.IsDefault = True Then cs = c
        Next
        If cs Is Nothing Then
            cboCouponSettings.SelectedIndex = -1
        Else
            cs.LoadLayoutItems()
            cboCouponSettings.SelectedItem = cs
        End If
    End Sub

    Private Sub LoadPrinters()
        cboPrinters.Items.Clear()
        Dim p As New PrinterSettings
        Dim Idx As Integer = -1
        For i As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
            Dim pn As String = PrinterSettings.InstalledPrinters(i)
            ' The index matches the combo position because printers are added in the same order.
            If pn = p.PrinterName Then Idx = i
            cboPrinters.Items.Add(pn)
        Next
        cboPrinters.Items.Add("PDF System Output")
        ' The PDF entry is always last; if nothing matches the default printer, Idx stays -1 and
        ' no printer is selected.
        If p.PrinterName = "PDF System Output" Then Idx = cboPrinters.Items.Count - 1
        cboPrinters.SelectedIndex = Idx
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim x As Integer = -3
        Dim y As Integer
        Dim s As Integer = 0
        Dim s2 As Integer = 0

        ' A coupon size must be selected, or reading ID fails.
        Select Case DirectCast(cboCoupDimensions.SelectedItem, SharedObjects.ComboObj).ID
            Case CouponSizes.UnitedStates
                x = 241
                y = 822
            Case CouponSizes.A4
                x = 0
                y = 733
            Case CouponSizes.Stub
                x = 0
                y = 822
        End Select

        ' Each nudge step moves 1.25 units. For example, a horizontal nudge of 4 on the
        ' UnitedStates size gives x = 241 + 5 = 246, and a vertical nudge of 8 on A4 gives y = 733
        ' - 10 = 723.
        x = CInt(x + CDbl(nudRightLeft.Value) * 1.25)
        y = CInt(y - CDbl(nudUpDown.Value) * 1.25)
        s = CInt(s - CDbl(nudUpDown.Value) * 1.25)
        s2 = CInt(s2 - CDbl(nudUpDown.Value) * 1.25)

        ' Pixel size is divided by DPI and multiplied by 100 to get hundredths of an inch. For
        ' example, 600 pixels at 300 dpi draws 200 units wide.
        e.Graphics.DrawImage(bmpCoupon, x, y, bmpCoupon.Width * 100.0F / bmpCoupon.HorizontalResolution, bmpCoupon.Height * 100.0F / bmpCoupon.VerticalResolution)

    End Sub


#End Region


End Class
