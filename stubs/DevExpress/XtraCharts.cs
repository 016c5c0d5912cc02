// Stand-in for the DevExpress WinForms suite: DevExpress.XtraCharts (series, diagrams, views, legends).
// Only the members the project's files call: a series names its argument and value members, which the chart
// reads from its data source; Points works the series' points out of the rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraCharts
{

    public abstract class Diagram : ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class Axis { public string VisibleInPanesSerializable { get; set; } }

    public class XYDiagramPane
    {
        public DefaultBoolean EnableAxisXScrolling { get; set; }
        public DefaultBoolean EnableAxisXZooming { get; set; }
        public DefaultBoolean EnableAxisYScrolling { get; set; }
        public DefaultBoolean EnableAxisYZooming { get; set; }
    }

    public class XYDiagram : Diagram
    {
        public Axis AxisX { get; } = new Axis();
        public Axis AxisY { get; } = new Axis();
        public XYDiagramPane DefaultPane { get; } = new XYDiagramPane();
    }

    public abstract class SeriesViewBase : ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class StackedBarSeriesView : SeriesViewBase { }

    public partial class Series : ISupportInitialize
    {
        public string Name { get; set; }
        public string LegendName { get; set; }
        public string ArgumentDataMember { get; set; }
        /// <summary>The value members, separated by semicolons.</summary>
        public string ValueDataMembersSerializable { get => string.Join(";", ValueDataMembers); set { ValueDataMembers.Clear(); ValueDataMembers.AddRange((value ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries)); } }
        public SeriesViewBase View { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>(argument, value) for each row of the data source, read by member name.</summary>
        public List<KeyValuePair<object, double>> DataPoints(object dataSource)
        {
            var member = ValueDataMembers.Count > 0 ? ValueDataMembers[0] : "";
            return Rows(dataSource)
                .Select(r => new KeyValuePair<object, double>(Read(r, ArgumentDataMember), ToDouble(Read(r, member))))
                .ToList();
        }
        internal static IEnumerable<object> Rows(object dataSource)
        {
            if (dataSource is IListSource ls) dataSource = ls.GetList();
            return ((dataSource as IEnumerable) ?? new object[0]).Cast<object>();
        }
        internal static double ToDouble(object v) => v == null || v is DBNull ? 0 : Convert.ToDouble(v);

        internal static object Read(object row, string member) =>
            string.IsNullOrEmpty(member) ? null : TypeDescriptor.GetProperties(row).Find(member, true)?.GetValue(row);
    }
}
