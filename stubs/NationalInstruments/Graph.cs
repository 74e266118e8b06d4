// Stand-in for the graph library (NationalInstruments.UI, Measurement Studio), which cannot be
// had here. It holds only what the program calls: a waveform graph that keeps each plot's points
// (appended with an x increment), its axes with their ranges and label formats, raises
// XAxesChanged and XAxisRangeChanged, and draws its plots as lines in OnPaint.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace NationalInstruments.UI
{
    public enum Border { None, Etched }

    public enum GraphInteractionModes { None }

    public enum LineStyle { Dot }

    /// <summary>
    /// How an axis takes its range. AutoScaleLoose, the default, spans the data of the axis's plots
    /// until the program sets the axis a range of its own after initialisation, which makes it
    /// Fixed; Fixed shows the range set; AutoScaleExact always spans the data.
    /// </summary>
    public enum AxisMode { AutoScaleLoose, Fixed, AutoScaleExact }

    /// <summary>Turns an axis value into its label.</summary>
    public abstract class FormatString
    {
        public abstract string FormatDouble(double value);
    }

    /// <summary>A numeric format given as a .NET format string, such as "G4".</summary>
    public class NumericFormatMode
    {
        private readonly string _format;

        private NumericFormatMode(string format)
        {
            _format = format;
        }

        public static NumericFormatMode CreateGenericMode(string format)
        {
            return new NumericFormatMode(format);
        }

        public string Format(double value)
        {
            return value.ToString(_format);
        }
    }

    public class Range
    {
        public Range(double minimum, double maximum)
        {
            Minimum = minimum;
            Maximum = maximum;
        }

        public double Minimum { get; private set; }
        public double Maximum { get; private set; }

        internal bool SameAs(Range other)
        {
            return other != null && other.Minimum == Minimum && other.Maximum == Maximum;
        }
    }

    public class ScaleDivisions
    {
        public ScaleDivisions()
        {
            GridColor = Color.LightGray;
        }

        public Color GridColor { get; set; }
        public bool GridVisible { get; set; }
        public LineStyle GridLineStyle { get; set; }
        public FormatString LabelFormat { get; set; }
        public double Interval { get; set; }
    }

    public class Scale
    {
        private Range _range = new Range(0, 10);
        private bool _visible = true;

        public Scale()
        {
            MajorDivisions = new ScaleDivisions();
            MinorDivisions = new ScaleDivisions();
            CaptionFont = SystemFonts.DefaultFont;
        }

        internal WindowsForms.WaveformGraph Owner { get; set; }

        public string Caption { get; set; }
        public Font CaptionFont { get; set; }
        public NumericFormatMode EditRangeNumericFormatMode { get; set; }
        public ScaleDivisions MajorDivisions { get; private set; }
        public ScaleDivisions MinorDivisions { get; private set; }
        public AxisMode Mode { get; set; }

        public Range Range
        {
            get { return _range; }
            set
            {
                if (value == null || value.SameAs(_range))
                {
                    return;
                }
                _range = value;
                if (Owner != null)
                {
                    if (!Owner.Initialising && Mode == AxisMode.AutoScaleLoose)
                    {
                        Mode = AxisMode.Fixed;
                    }
                    Owner.OnAxisRangeChanged(this);
                }
            }
        }

        public bool Visible
        {
            get { return _visible; }
            set
            {
                _visible = value;
                if (Owner != null)
                {
                    Owner.Invalidate();
                }
            }
        }

        internal string Label(double value)
        {
            return MajorDivisions.LabelFormat != null ? MajorDivisions.LabelFormat.FormatDouble(value) : value.ToString("G4");
        }
    }

    public class XAxis : Scale
    {
    }

    public class YAxis : Scale
    {
    }

    public class XAxisEventArgs : EventArgs
    {
        public XAxisEventArgs(XAxis axis)
        {
            XAxis = axis;
        }

        public XAxis XAxis { get; private set; }
    }

    public delegate void XAxisEventHandler(object sender, XAxisEventArgs e);

    /// <summary>A line of points; each append places y one increment to the right of the last point.</summary>
    public class Plot
    {
        private readonly List<PointF> _points = new List<PointF>();
        private double _lastX;
        private bool _visible = true;

        public Plot()
        {
            HistoryCapacity = 1000;
            LineColor = Color.Black;
            LineWidth = 1;
        }

        internal WindowsForms.WaveformGraph Owner { get; set; }

        public bool AntiAliased { get; set; }
        public int HistoryCapacity { get; set; }
        public Color LineColor { get; set; }
        public float LineWidth { get; set; }
        public XAxis XAxis { get; set; }
        public YAxis YAxis { get; set; }

        public bool Visible
        {
            get { return _visible; }
            set
            {
                _visible = value;
                Changed();
            }
        }

        public int HistoryCount
        {
            get { return _points.Count; }
        }

        internal IList<PointF> Points
        {
            get { return _points; }
        }

        public void PlotYAppend(double y)
        {
            PlotYAppend(y, 1.0);
        }

        public void PlotYAppend(double y, TimeSpan increment)
        {
            PlotYAppend(y, increment.TotalSeconds);
        }

        public void PlotYAppend(double y, double increment)
        {
            double x = _points.Count == 0 ? 0 : _lastX + increment;
            _lastX = x;
            _points.Add(new PointF((float)x, (float)y));
            while (_points.Count > HistoryCapacity)
            {
                _points.RemoveAt(0);
            }
            Changed();
        }

        public void GetDataPoint(int index, out double x, out double y)
        {
            x = _points[index].X;
            y = _points[index].Y;
        }

        public void ClearData()
        {
            _points.Clear();
            _lastX = 0;
            Changed();
        }

        private void Changed()
        {
            if (Owner != null)
            {
                Owner.Invalidate();
            }
        }
    }

    public class WaveformPlot : Plot
    {
    }

    /// <summary>An ordered list of plots or axes that tells its graph what is added.</summary>
    public class GraphCollection<T> : IEnumerable<T>
    {
        private readonly List<T> _items = new List<T>();
        private readonly Action<T> _added;

        internal GraphCollection(Action<T> added)
        {
            _added = added;
        }

        public T this[int index]
        {
            get { return _items[index]; }
        }

        public int Count
        {
            get { return _items.Count; }
        }

        public void Add(T item)
        {
            _items.Add(item);
            _added(item);
        }

        public void AddRange(T[] items)
        {
            foreach (T item in items)
            {
                Add(item);
            }
        }

        public IEnumerator<T> GetEnumerator()
        {
            return _items.GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }
}
