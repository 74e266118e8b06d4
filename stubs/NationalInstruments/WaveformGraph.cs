// Stand-in for the graph library (NationalInstruments.UI.WindowsForms.WaveformGraph): see
// Graph.cs. It draws the visible plots as lines over a grid, with the labels of each axis.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;

namespace NationalInstruments.UI.WindowsForms
{
    public class WaveformGraph : Control, ISupportInitialize
    {
        private const int LeftMargin = 60, RightMargin = 15, TopMargin = 10, BottomMargin = 40;

        public WaveformGraph()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            PlotAreaColor = Color.White;
            Plots = new GraphCollection<WaveformPlot>(p => { p.Owner = this; Invalidate(); });
            XAxes = new GraphCollection<XAxis>(a =>
            {
                a.Owner = this;
                if (XAxesChanged != null)
                {
                    XAxesChanged(this, new CollectionChangeEventArgs(CollectionChangeAction.Add, a));
                }
            });
            YAxes = new GraphCollection<YAxis>(a => a.Owner = this);
        }

        public event CollectionChangeEventHandler XAxesChanged;
        public event XAxisEventHandler XAxisRangeChanged;

        /// <summary>
        /// Border, InteractionMode and ZoomAnimation are only stored in this stub; the library's
        /// graph draws the border and lets the user zoom and pan by them.
        /// </summary>
        public Border Border { get; set; }
        public GraphInteractionModes InteractionMode { get; set; }
        public Border PlotAreaBorder { get; set; }
        public Color PlotAreaColor { get; set; }
        public bool ZoomAnimation { get; set; }
        public GraphCollection<WaveformPlot> Plots { get; private set; }
        public GraphCollection<XAxis> XAxes { get; private set; }
        public GraphCollection<YAxis> YAxes { get; private set; }

        /// <summary>True between BeginInit and EndInit, while the designer sets the graph up.</summary>
        internal bool Initialising { get; private set; }

        public void BeginInit()
        {
            Initialising = true;
        }

        public void EndInit()
        {
            Initialising = false;
            Invalidate();
        }

        /// <summary>The graph has no zoom or pan of its own, so there is nothing to undo.</summary>
        public void ResetZoomPan()
        {
            Invalidate();
        }

        /// <summary>The point as fractions of the plot area, (0, 0) at its bottom left.</summary>
        public PointF PointToVirtual(Point point)
        {
            Rectangle area = PlotArea;
            return new PointF((point.X - area.Left) / (float)Math.Max(1, area.Width),
                              (area.Bottom - point.Y) / (float)Math.Max(1, area.Height));
        }

        internal void OnAxisRangeChanged(Scale axis)
        {
            var x = axis as XAxis;
            if (x != null && XAxisRangeChanged != null)
            {
                XAxisRangeChanged(this, new XAxisEventArgs(x));
            }
            Invalidate();
        }

        private Rectangle PlotArea
        {
            get
            {
                return new Rectangle(LeftMargin, TopMargin, Math.Max(1, Width - LeftMargin - RightMargin), Math.Max(1, Height - TopMargin - BottomMargin));
            }
        }

        private static Range Shown(Scale axis, Plot[] plots)
        {
            if (axis.Mode == AxisMode.Fixed)
            {
                return axis.Range;
            }
            // AutoScaleLoose and AutoScaleExact both span the data exactly in this stub, while the
            // library's loose mode widens the range out to whole divisions.
            var xs = plots.SelectMany(p => p.Points).Select(p => (double)p.X).ToList();
            return xs.Count > 1 && xs.Max() > xs.Min() ? new Range(xs.Min(), xs.Max()) : axis.Range;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            Rectangle area = PlotArea;
            using (var background = new SolidBrush(PlotAreaColor))
            {
                g.FillRectangle(background, area);
            }
            g.DrawRectangle(PlotAreaBorder == Border.Etched ? SystemPens.ControlDark : Pens.Transparent, area);

            // Only the first Y axis and one X axis get a scale drawn here, while the library's
            // graph draws every visible axis.
            YAxis y = YAxes.FirstOrDefault();
            XAxis x = XAxes.FirstOrDefault(a => a.Visible) ?? XAxes.FirstOrDefault();
            if (x == null || y == null)
            {
                return;
            }
            Range xRange = Shown(x, Plots.Where(p => p.XAxis == x).ToArray());
            // The Y range is always the one set, whatever the axis mode, while the library's graph
            // rescales an autoscaling Y axis to the data.
            Range yRange = y.Range;
            DrawScale(g, area, x, xRange, true);
            DrawScale(g, area, y, yRange, false);

            g.SetClip(area);
            foreach (WaveformPlot plot in Plots)
            {
                if (!plot.Visible || plot.Points.Count < 2 || plot.XAxis == null || !plot.XAxis.Visible)
                {
                    continue;
                }
                Range px = Shown(plot.XAxis, Plots.Where(p => p.XAxis == plot.XAxis).ToArray());
                Range py = (plot.YAxis ?? y).Range;
                PointF[] points = plot.Points.Select(p => Map(area, px, py, p.X, p.Y)).ToArray();
                g.SmoothingMode = plot.AntiAliased ? SmoothingMode.AntiAlias : SmoothingMode.None;
                using (var pen = new Pen(plot.LineColor, plot.LineWidth))
                {
                    g.DrawLines(pen, points);
                }
            }
            g.ResetClip();
        }

        private static PointF Map(Rectangle area, Range x, Range y, double vx, double vy)
        {
            double fx = (vx - x.Minimum) / Math.Max(1e-9, x.Maximum - x.Minimum);
            double fy = (vy - y.Minimum) / Math.Max(1e-9, y.Maximum - y.Minimum);
            return new PointF((float)(area.Left + fx * area.Width), (float)(area.Bottom - fy * area.Height));
        }

        private void DrawScale(Graphics g, Rectangle area, Scale axis, Range range, bool horizontal)
        {
            const int divisions = 5;
            using (var grid = new Pen(axis.MajorDivisions.GridColor) { DashStyle = DashStyle.Dot })
            {
                for (int i = 0; i <= divisions; i++)
                {
                    double value = range.Minimum + (range.Maximum - range.Minimum) * i / divisions;
                    string label = axis.Label(value);
                    SizeF size = g.MeasureString(label, Font);
                    if (horizontal)
                    {
                        float px = area.Left + area.Width * i / (float)divisions;
                        if (axis.MajorDivisions.GridVisible)
                        {
                            g.DrawLine(grid, px, area.Top, px, area.Bottom);
                        }
                        g.DrawString(label, Font, Brushes.Black, px - size.Width / 2, area.Bottom + 2);
                    }
                    else
                    {
                        float py = area.Bottom - area.Height * i / (float)divisions;
                        if (axis.MajorDivisions.GridVisible)
                        {
                            g.DrawLine(grid, area.Left, py, area.Right, py);
                        }
                        g.DrawString(label, Font, Brushes.Black, area.Left - size.Width - 2, py - size.Height / 2);
                    }
                }
            }
            if (!string.IsNullOrEmpty(axis.Caption))
            {
                SizeF size = g.MeasureString(axis.Caption, axis.CaptionFont);
                if (horizontal)
                {
                    g.DrawString(axis.Caption, axis.CaptionFont, Brushes.Black, area.Left + (area.Width - size.Width) / 2, area.Bottom + 20);
                }
                else
                {
                    var state = g.Save();
                    g.TranslateTransform(2, area.Top + (area.Height + size.Width) / 2);
                    g.RotateTransform(-90);
                    g.DrawString(axis.Caption, axis.CaptionFont, Brushes.Black, 0, 0);
                    g.Restore(state);
                }
            }
        }
    }
}
