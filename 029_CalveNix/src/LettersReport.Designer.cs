using DevExpress.Drawing;
using DevExpress.Utils;
using DevExpress.XtraCharts;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using System.ComponentModel;
using System.Drawing;

namespace CalveNix {
    public partial class LettersReport {
        private IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            this.components = new Container();
            XYDiagram xyDiagram1 = new XYDiagram();
            Series series1 = new Series();
            StackedBarSeriesView stackedBarSeriesView1 = new StackedBarSeriesView();
            Series series2 = new Series();
            StackedBarSeriesView stackedBarSeriesView2 = new StackedBarSeriesView();
            Series series3 = new Series();
            StackedBarSeriesView stackedBarSeriesView3 = new StackedBarSeriesView();
            Series series4 = new Series();
            StackedBarSeriesView stackedBarSeriesView4 = new StackedBarSeriesView();
            Series series5 = new Series();
            StackedBarSeriesView stackedBarSeriesView5 = new StackedBarSeriesView();
            this.topMarginBand1 = new TopMarginBand();
            this.bottomMarginBand1 = new BottomMarginBand();
            this.reportHeaderBand1 = new ReportHeaderBand();
            this.lblLine2 = new XRLabel();
            this.lblTitle = new XRLabel();
            this.xrChart1 = new XRChart();
            this.detailBand1 = new DetailBand();
            this.Title = new XRControlStyle();
            this.DetailCaption3 = new XRControlStyle();
            this.DetailData3 = new XRControlStyle();
            this.DetailData3_Odd = new XRControlStyle();
            this.DetailCaptionBackground3 = new XRControlStyle();
            this.GrandTotalCaption3 = new XRControlStyle();
            this.GrandTotalData3 = new XRControlStyle();
            this.GrandTotalBackground3 = new XRControlStyle();
            this.PageInfo = new XRControlStyle();
            this.objectDataSource1 = new DevExpress.DataAccess.ObjectBinding.ObjectDataSource(this.components);
            ((ISupportInitialize)(this.xrChart1)).BeginInit();
            ((ISupportInitialize)(xyDiagram1)).BeginInit();
            ((ISupportInitialize)(series1)).BeginInit();
            ((ISupportInitialize)(stackedBarSeriesView1)).BeginInit();
            ((ISupportInitialize)(series2)).BeginInit();
            ((ISupportInitialize)(stackedBarSeriesView2)).BeginInit();
            ((ISupportInitialize)(series3)).BeginInit();
            ((ISupportInitialize)(stackedBarSeriesView3)).BeginInit();
            ((ISupportInitialize)(series4)).BeginInit();
            ((ISupportInitialize)(stackedBarSeriesView4)).BeginInit();
            ((ISupportInitialize)(series5)).BeginInit();
            ((ISupportInitialize)(stackedBarSeriesView5)).BeginInit();
            ((ISupportInitialize)(this.objectDataSource1)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            // 
            // topMarginBand1
            // 
            this.topMarginBand1.HeightF = 0F;
            this.topMarginBand1.Name = "topMarginBand1";
            // 
            // bottomMarginBand1
            // 
            this.bottomMarginBand1.HeightF = 50F;
            this.bottomMarginBand1.Name = "bottomMarginBand1";
            // 
            // reportHeaderBand1
            // 
            this.reportHeaderBand1.Controls.AddRange(new XRControl[] {
            this.lblLine2,
            this.lblTitle});
            this.reportHeaderBand1.HeightF = 66.62F;
            this.reportHeaderBand1.Name = "reportHeaderBand1";
            // 
            // lblLine2
            // 
            this.lblLine2.LocationFloat = new PointFloat(10.0001F, 25.99999F);
            this.lblLine2.Name = "lblLine2";
            this.lblLine2.Padding = new PaddingInfo(2, 2, 0, 0, 100F);
            this.lblLine2.SizeF = new SizeF(637.9999F, 26F);
            this.lblLine2.StyleName = "Title";
            this.lblLine2.StylePriority.UseTextAlignment = false;
            this.lblLine2.Text = "Report Title";
            this.lblLine2.TextAlignment = TextAlignment.TopCenter;
            // 
            // lblTitle
            // 
            this.lblTitle.LocationFloat = new PointFloat(10.0001F, 0F);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Padding = new PaddingInfo(2, 2, 0, 0, 100F);
            this.lblTitle.SizeF = new SizeF(637.9999F, 26F);
            this.lblTitle.StyleName = "Title";
            this.lblTitle.StylePriority.UseTextAlignment = false;
            this.lblTitle.Text = "Report Title";
            this.lblTitle.TextAlignment = TextAlignment.TopCenter;
            // 
            // xrChart1
            // 
            this.xrChart1.AnchorHorizontal = HorizontalAnchorStyles.Both;
            this.xrChart1.AnchorVertical = VerticalAnchorStyles.Both;
            this.xrChart1.BorderColor = Color.Black;
            this.xrChart1.Borders = BorderSide.None;
            xyDiagram1.AxisX.VisibleInPanesSerializable = "-1";
            xyDiagram1.AxisY.VisibleInPanesSerializable = "-1";
            xyDiagram1.DefaultPane.EnableAxisXScrolling = DefaultBoolean.False;
            xyDiagram1.DefaultPane.EnableAxisXZooming = DefaultBoolean.False;
            xyDiagram1.DefaultPane.EnableAxisYScrolling = DefaultBoolean.False;
            xyDiagram1.DefaultPane.EnableAxisYZooming = DefaultBoolean.False;
            this.xrChart1.Diagram = xyDiagram1;
            this.xrChart1.Legend.Name = "Default Legend";
            this.xrChart1.LocationFloat = new PointFloat(0F, 0F);
            this.xrChart1.Name = "xrChart1";
            series1.ArgumentDataMember = "ClientName";
            series1.LegendName = "Default Legend";
            series1.Name = "Architectural";
            series1.ValueDataMembersSerializable = "ArchitecturalLetterCount";
            series1.View = stackedBarSeriesView1;
            series2.ArgumentDataMember = "ClientName";
            series2.Name = "Delinquency";
            series2.ValueDataMembersSerializable = "DelinquencyLetterCount";
            series2.View = stackedBarSeriesView2;
            series3.ArgumentDataMember = "ClientName";
            series3.Name = "Miscellaneous";
            series3.ValueDataMembersSerializable = "MiscellaneousLetterCount";
            series3.View = stackedBarSeriesView3;
            series4.ArgumentDataMember = "ClientName";
            series4.Name = "Maintenance";
            series4.ValueDataMembersSerializable = "ProblemLetterCount";
            series4.View = stackedBarSeriesView4;
            series5.ArgumentDataMember = "ClientName";
            series5.Name = "Compliance";
            series5.ValueDataMembersSerializable = "ViolationLetterCount";
            series5.View = stackedBarSeriesView5;
            this.xrChart1.SeriesSerializable = new Series[] {
            series1,
            series2,
            series3,
            series4,
            series5};
            this.xrChart1.SizeF = new SizeF(648.0001F, 774F);
            // 
            // detailBand1
            // 
            this.detailBand1.Controls.AddRange(new XRControl[] {
            this.xrChart1});
            this.detailBand1.HeightF = 774F;
            this.detailBand1.Name = "detailBand1";
            // 
            // Title
            // 
            this.Title.BackColor = Color.Transparent;
            this.Title.BorderColor = Color.Black;
            this.Title.Borders = BorderSide.None;
            this.Title.BorderWidth = 1F;
            this.Title.Font = new DXFont("Tahoma", 14F);
            this.Title.ForeColor = Color.FromArgb(75, 75, 75);
            this.Title.Name = "Title";
            // 
            // DetailCaption3
            // 
            this.DetailCaption3.BackColor = Color.Transparent;
            this.DetailCaption3.BorderColor = Color.Transparent;
            this.DetailCaption3.Borders = BorderSide.None;
            this.DetailCaption3.Font = new DXFont("Tahoma", 8F, DXFontStyle.Bold);
            this.DetailCaption3.ForeColor = Color.FromArgb(75, 75, 75);
            this.DetailCaption3.Name = "DetailCaption3";
            this.DetailCaption3.Padding = new PaddingInfo(6, 6, 0, 0, 100F);
            this.DetailCaption3.TextAlignment = TextAlignment.MiddleLeft;
            // 
            // DetailData3
            // 
            this.DetailData3.Font = new DXFont("Tahoma", 8F);
            this.DetailData3.ForeColor = Color.Black;
            this.DetailData3.Name = "DetailData3";
            this.DetailData3.Padding = new PaddingInfo(6, 6, 0, 0, 100F);
            this.DetailData3.TextAlignment = TextAlignment.MiddleLeft;
            // 
            // DetailData3_Odd
            // 
            this.DetailData3_Odd.BackColor = Color.FromArgb(231, 231, 231);
            this.DetailData3_Odd.BorderColor = Color.Transparent;
            this.DetailData3_Odd.Borders = BorderSide.None;
            this.DetailData3_Odd.BorderWidth = 1F;
            this.DetailData3_Odd.Font = new DXFont("Tahoma", 8F);
            this.DetailData3_Odd.ForeColor = Color.Black;
            this.DetailData3_Odd.Name = "DetailData3_Odd";
            this.DetailData3_Odd.Padding = new PaddingInfo(6, 6, 0, 0, 100F);
            this.DetailData3_Odd.TextAlignment = TextAlignment.MiddleLeft;
            // 
            // DetailCaptionBackground3
            // 
            this.DetailCaptionBackground3.BackColor = Color.Transparent;
            this.DetailCaptionBackground3.BorderColor = Color.FromArgb(206, 206, 206);
            this.DetailCaptionBackground3.Borders = BorderSide.Top;
            this.DetailCaptionBackground3.BorderWidth = 2F;
            this.DetailCaptionBackground3.Name = "DetailCaptionBackground3";
            // 
            // GrandTotalCaption3
            // 
            this.GrandTotalCaption3.Borders = BorderSide.None;
            this.GrandTotalCaption3.Font = new DXFont("Tahoma", 8F, DXFontStyle.Bold);
            this.GrandTotalCaption3.ForeColor = Color.FromArgb(197, 197, 197);
            this.GrandTotalCaption3.Name = "GrandTotalCaption3";
            this.GrandTotalCaption3.Padding = new PaddingInfo(6, 2, 0, 0, 100F);
            this.GrandTotalCaption3.TextAlignment = TextAlignment.MiddleLeft;
            // 
            // GrandTotalData3
            // 
            this.GrandTotalData3.Borders = BorderSide.None;
            this.GrandTotalData3.Font = new DXFont("Tahoma", 8F, DXFontStyle.Bold);
            this.GrandTotalData3.ForeColor = Color.White;
            this.GrandTotalData3.Name = "GrandTotalData3";
            this.GrandTotalData3.Padding = new PaddingInfo(2, 6, 0, 0, 100F);
            this.GrandTotalData3.TextAlignment = TextAlignment.MiddleLeft;
            // 
            // GrandTotalBackground3
            // 
            this.GrandTotalBackground3.BackColor = Color.FromArgb(111, 111, 111);
            this.GrandTotalBackground3.BorderColor = Color.White;
            this.GrandTotalBackground3.Borders = BorderSide.Bottom;
            this.GrandTotalBackground3.BorderWidth = 2F;
            this.GrandTotalBackground3.Name = "GrandTotalBackground3";
            // 
            // PageInfo
            // 
            this.PageInfo.Font = new DXFont("Tahoma", 8F, DXFontStyle.Bold);
            this.PageInfo.ForeColor = Color.FromArgb(75, 75, 75);
            this.PageInfo.Name = "PageInfo";
            this.PageInfo.Padding = new PaddingInfo(2, 2, 0, 0, 100F);
            // 
            // objectDataSource1
            // 
            this.objectDataSource1.DataSource = typeof(MCBClasses.LetterCounts);
            this.objectDataSource1.Name = "objectDataSource1";
            // 
            // LettersReport
            // 
            this.Bands.AddRange(new Band[] {
            this.topMarginBand1,
            this.bottomMarginBand1,
            this.reportHeaderBand1,
            this.detailBand1});
            this.ComponentStorage.AddRange(new IComponent[] {
            this.objectDataSource1});
            this.DataSource = this.objectDataSource1;
            this.Margins = new DXMargins(100F, 0F, 0F, 50F);
            this.StyleSheet.AddRange(new XRControlStyle[] {
            this.Title,
            this.DetailCaption3,
            this.DetailData3,
            this.DetailData3_Odd,
            this.DetailCaptionBackground3,
            this.GrandTotalCaption3,
            this.GrandTotalData3,
            this.GrandTotalBackground3,
            this.PageInfo});
            this.Version = "18.1";
            ((ISupportInitialize)(xyDiagram1)).EndInit();
            ((ISupportInitialize)(stackedBarSeriesView1)).EndInit();
            ((ISupportInitialize)(series1)).EndInit();
            ((ISupportInitialize)(stackedBarSeriesView2)).EndInit();
            ((ISupportInitialize)(series2)).EndInit();
            ((ISupportInitialize)(stackedBarSeriesView3)).EndInit();
            ((ISupportInitialize)(series3)).EndInit();
            ((ISupportInitialize)(stackedBarSeriesView4)).EndInit();
            ((ISupportInitialize)(series4)).EndInit();
            ((ISupportInitialize)(stackedBarSeriesView5)).EndInit();
            ((ISupportInitialize)(series5)).EndInit();
            ((ISupportInitialize)(this.xrChart1)).EndInit();
            ((ISupportInitialize)(this.objectDataSource1)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
        }

        private DevExpress.DataAccess.ObjectBinding.ObjectDataSource objectDataSource1;
        private TopMarginBand topMarginBand1;
        private BottomMarginBand bottomMarginBand1;
        private ReportHeaderBand reportHeaderBand1;
        private DetailBand detailBand1;
        private XRControlStyle Title;
        private XRControlStyle DetailCaption3;
        private XRControlStyle DetailData3;
        private XRControlStyle DetailData3_Odd;
        private XRControlStyle DetailCaptionBackground3;
        private XRControlStyle GrandTotalCaption3;
        private XRControlStyle GrandTotalData3;
        private XRControlStyle GrandTotalBackground3;
        private XRControlStyle PageInfo;
        private XRChart xrChart1;
        private XRLabel lblLine2;
        private XRLabel lblTitle;
    }
}
