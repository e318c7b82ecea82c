// Stand-in for DevExpress XtraCharts (not served by any registry): a plain stand-in that keeps the chart settings the
// suite makes and draws the series points it is given as simple bars. Written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraCharts
{
    public enum ScaleType { Qualitative, Numerical, DateTime, Auto }
    public enum NumericFormat { General, Scientific, FixedPoint, Currency, Percent, Number }
    public enum ViewType { Bar, StackedBar, FullStackedBar, Point, Line, StepLine, Spline, Area, StackedArea, Pie, Doughnut, Funnel, Bar3D, Area3D, Line3D, Pie3D, RadarPoint, RadarLine, RadarArea }

    public interface ISupportTransparency { byte Transparency { get; set; } }

    public class NumericOptions { public NumericFormat Format { get; set; } public int Precision { get; set; } = 2; }
    public class PointOptions { public NumericOptions ValueNumericOptions { get; } = new NumericOptions(); public string Pattern { get; set; } = ""; }
    public class SeriesLabelBase : ISupportInitialize { public void BeginInit() { } public void EndInit() { } public bool LineVisible { get; set; } = true; public PointOptions PointOptions { get; set; } = new PointOptions(); }
    public class PointSeriesLabel : SeriesLabelBase { }
    public class SideBySideBarSeriesLabel : SeriesLabelBase { }

    public abstract class SeriesViewBase : ISupportInitialize { internal abstract ViewType Type { get; } public void BeginInit() { } public void EndInit() { } }
    public abstract class SimpleDiagramSeriesViewBase : SeriesViewBase { }
    public class PieSeriesView : SimpleDiagramSeriesViewBase { internal override ViewType Type => ViewType.Pie; }
    public class DoughnutSeriesView : PieSeriesView { internal override ViewType Type => ViewType.Doughnut; }
    public class FunnelSeriesView : SimpleDiagramSeriesViewBase { internal override ViewType Type => ViewType.Funnel; }
    public class Pie3DSeriesView : SimpleDiagramSeriesViewBase { internal override ViewType Type => ViewType.Pie3D; }
    public class BarSeriesView : SeriesViewBase { internal override ViewType Type => ViewType.Bar; }
    public class SideBySideBarSeriesView : BarSeriesView { }
    public class PointSeriesView : SeriesViewBase { internal override ViewType Type => ViewType.Point; }
    public class LineSeriesView : PointSeriesView { internal override ViewType Type => ViewType.Line; }
    public class AreaSeriesView : LineSeriesView, ISupportTransparency { public byte Transparency { get; set; } internal override ViewType Type => ViewType.Area; }
    public class Bar3DSeriesView : SeriesViewBase, ISupportTransparency { public byte Transparency { get; set; } internal override ViewType Type => ViewType.Bar3D; }
    public class Area3DSeriesView : SeriesViewBase, ISupportTransparency { public byte Transparency { get; set; } internal override ViewType Type => ViewType.Area3D; }
    public class Line3DSeriesView : SeriesViewBase { internal override ViewType Type => ViewType.Line3D; }
    public class RadarPointSeriesView : SeriesViewBase { internal override ViewType Type => ViewType.RadarPoint; }
    public class RadarLineSeriesView : RadarPointSeriesView { internal override ViewType Type => ViewType.RadarLine; }
    public class RadarAreaSeriesView : RadarLineSeriesView, ISupportTransparency { public byte Transparency { get; set; } internal override ViewType Type => ViewType.RadarArea; }

    public class AxisTitle { public string Text { get; set; } = ""; public DefaultBoolean Visibility { get; set; } }
    public class AxisLabel { public bool Staggered { get; set; } }
    public class ScrollingRange { public bool SideMarginsEnabled { get; set; } }
    public class AxisRange { public bool SideMarginsEnabled { get; set; } public ScrollingRange ScrollingRange { get; } = new ScrollingRange(); }
    public class Axis
    {
        public AxisTitle Title { get; } = new AxisTitle();
        public AxisLabel Label { get; } = new AxisLabel();
        public AxisRange Range { get; } = new AxisRange();
        public NumericOptions NumericOptions { get; } = new NumericOptions();
        public string VisibleInPanesSerializable { get; set; } = "";
    }
    public class AxisX : Axis { }
    public class AxisY : Axis { }

    public abstract class Diagram : ISupportInitialize { public void BeginInit() { } public void EndInit() { } }
    public class XYDiagram : Diagram { public AxisX AxisX { get; } = new AxisX(); public AxisY AxisY { get; } = new AxisY(); public bool Rotated { get; set; } }
    public class SimpleDiagram : Diagram { }
    public class Diagram3D : Diagram { public bool RuntimeRotation { get; set; } public bool RuntimeZooming { get; set; } public bool RuntimeScrolling { get; set; } }
    public class XYDiagram3D : Diagram3D { }
    public class SimpleDiagram3D : Diagram3D { }

    public class Legend { public bool Visible { get; set; } = true; public double MaxHorizontalPercentage { get; set; } = 100; }

    public class SeriesPoint
    {
        public SeriesPoint(object argument, params double[] values) { Argument = argument; Values = values; }
        public object Argument { get; }
        public double[] Values { get; }
    }

    public class SeriesBase
    {
        public SeriesViewBase View { get; set; } = new SideBySideBarSeriesView();
        public SeriesLabelBase Label { get; set; } = new PointSeriesLabel();
        public DefaultBoolean LabelsVisibility { get; set; }
        public ScaleType ArgumentScaleType { get; set; } = ScaleType.Auto;
        public string CrosshairLabelPattern { get; set; } = "";
        public PointOptions LegendPointOptions { get; set; } = new PointOptions();
        public bool SynchronizePointOptions { get; set; } = true;
        public string ValueDataMembersSerializable { get; set; } = "";
        public string ArgumentDataMember { get; set; } = "";
        public void ChangeView(ViewType type) { View = ViewFor(type); }
        /// <summary>
        /// StepLine and Spline give a LineSeriesView here, and StackedArea an AreaSeriesView.
        /// StackedBar, FullStackedBar and any other unlisted type fall to a
        /// SideBySideBarSeriesView. DevExpress gives each of these its own view class, such as
        /// SplineSeriesView or StackedBarSeriesView.
        /// </summary>
        internal static SeriesViewBase ViewFor(ViewType type)
        {
            switch (type)
            {
                case ViewType.Pie: return new PieSeriesView();
                case ViewType.Doughnut: return new DoughnutSeriesView();
                case ViewType.Funnel: return new FunnelSeriesView();
                case ViewType.Pie3D: return new Pie3DSeriesView();
                case ViewType.Point: return new PointSeriesView();
                case ViewType.Line: case ViewType.StepLine: case ViewType.Spline: return new LineSeriesView();
                case ViewType.Area: case ViewType.StackedArea: return new AreaSeriesView();
                case ViewType.Bar3D: return new Bar3DSeriesView();
                case ViewType.Area3D: return new Area3DSeriesView();
                case ViewType.Line3D: return new Line3DSeriesView();
                case ViewType.RadarPoint: return new RadarPointSeriesView();
                case ViewType.RadarLine: return new RadarLineSeriesView();
                case ViewType.RadarArea: return new RadarAreaSeriesView();
                default: return new SideBySideBarSeriesView();
            }
        }
    }

    public class Series : SeriesBase
    {
        public Series() { }
        public Series(string name, ViewType view) { Name = name; ChangeView(view); }
        public string Name { get; set; } = "";
        public List<SeriesPoint> Points { get; } = new List<SeriesPoint>();
    }

    public class SeriesCollection : CollectionBase
    {
        public Series this[int index] => (Series)List[index];
        public int Add(Series s) => List.Add(s);
        public void AddRange(Series[] series) { foreach (var s in series) Add(s); }
    }

    /// <summary>Chart: keeps its settings and draws the points of its series as bars, one colour per series.</summary>
    public class ChartControl : Panel, ISupportInitialize
    {
        public ChartControl() { DoubleBuffered = true; }
        /// <summary>
        /// Kept only; nothing in this stub reads it, and SeriesTemplate is never applied either.
        /// So, unlike DevExpress, no points come from ArgumentDataMember or ValueDataMembers, and
        /// only points added to Series are drawn.
        /// </summary>
        public object DataSource { get; set; }
        public Diagram Diagram { get; set; } = new XYDiagram();
        public Legend Legend { get; } = new Legend();
        public DefaultBoolean CrosshairEnabled { get; set; }
        public SeriesBase SeriesTemplate { get; } = new SeriesBase();
        public SeriesCollection Series { get; } = new SeriesCollection();
        public Series[] SeriesSerializable { get => Series.Cast<Series>().ToArray(); set { Series.Clear(); if (value != null) Series.AddRange(value); } }
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }
        public void RefreshData() => Invalidate();

        /// <summary>
        /// Every series is painted as plain bars whatever its view, diagram, axes, labels or legend
        /// say, where DevExpress draws the chosen view type. Bar height uses the absolute value of
        /// each point's first value, so a negative value is drawn upward like a positive one rather
        /// than below zero.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var points = Series.Cast<Series>().SelectMany((s, i) => s.Points.Select(p => (i, p))).ToList();
            if (points.Count == 0) return;
            double max = Math.Max(1e-9, points.Max(x => Math.Abs(x.p.Values.FirstOrDefault())));
            float w = Math.Max(1f, (Width - 20f) / points.Count), h = Height - 20f;
            Color[] colors = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.SlateGray };
            for (int k = 0; k < points.Count; k++)
            {
                float bh = (float)(Math.Abs(points[k].p.Values.FirstOrDefault()) / max * h);
                using (var b = new SolidBrush(colors[points[k].i % colors.Length])) e.Graphics.FillRectangle(b, 10 + k * w, 10 + h - bh, Math.Max(1, w - 2), bh);
            }
        }
    }
}
