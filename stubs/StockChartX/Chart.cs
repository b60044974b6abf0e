// Stand-in for the StockChartX chart (StockChartX.ocx): keeps the panels, series, values and
// settings it is given and draws them plainly with System.Drawing. It computes the indicators it
// offers from the price series (Symbol.close, .high and .low).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using STOCKCHARTXLib;

namespace StockChartX
{
    public class Chart
    {
        private class Series
        {
            public string Name;
            public SeriesType Type;
            public int Panel;
            public int Color = 0xFFFFFF;
            public bool Visible = true;
            public int Weight = 1;
            public uint? Up, Down;
            public Indicator? Indicator;
            public string Owner;   // the indicator a further line (Bollinger's bands, MACD's signal) belongs to
            public readonly Dictionary<double, double> Values = new Dictionary<double, double>();
        }

        private readonly Control host;
        private readonly List<Series> series = new List<Series>();
        private readonly List<double> dates = new List<double>();
        private readonly Dictionary<int, int> panelTops = new Dictionary<int, int>();
        private readonly List<string> drawings = new List<string>();
        private readonly List<KeyValuePair<int, double>> hLines = new List<KeyValuePair<int, double>>();
        private readonly Dictionary<string, double> lastTicks = new Dictionary<string, double>();
        private int panels, first = 1, visible;

        internal _DStockChartXEvents Sink;

        public Chart(Control host)
        {
            this.host = host;
            ScalePrecision = 2;
            RightDrawingSpacePixels = 60;
            ChartForeColor = 0xFFFFFF;
            Gridcolor = 0x404040;
            UpColor = 0x00FF00;
            DownColor = 0x0000FF;
            LineColor = 0xFFFFFF;
            HorizontalSeparatorColor = 0x808080;
        }

        // Settings kept as given.
        public bool RealTimeXLabels { get; set; }
        public int ScalePrecision { get; set; }
        public string Symbol { get; set; }
        public bool HorizontalSeparators { get; set; }
        public uint HorizontalSeparatorColor { get; set; }
        public bool ThreeDStyle { get; set; }
        public bool DisplayTitles { get; set; }
        public bool DisplayTitleBorder { get; set; }
        public uint ChartBackColor { get; set; }
        public uint ChartForeColor { get; set; }
        public uint Gridcolor { get; set; }
        public uint LineColor { get; set; }
        public uint UpColor { get; set; }
        public uint DownColor { get; set; }
        public uint CandleDownOutlineColor { get; set; }
        public int RightDrawingSpacePixels { get; set; }
        public bool YGrid { get; set; }
        public bool XGrid { get; set; }
        public bool CrossHairs { get; set; }
        public bool DisplayInfoText { get; set; }
        public bool IgnoreSeriesLengthErrors { get; set; }

        public int SeriesCount { get { return series.Count; } }
        public int RecordCount { get { return dates.Count; } }
        public int VisibleRecordCount { get { return Math.Max(0, LastVisibleRecord - first + 1); } }
        public int FirstVisibleRecord { get { return first; } set { first = Math.Max(1, value); } }
        public int LastVisibleRecord
        {
            get { return visible == 0 ? dates.Count : Math.Min(dates.Count, first + visible - 1); }
            set { visible = Math.Max(1, value - first + 1); }
        }

        // Panels: 0 is the price panel, the others share the space below it.
        public int AddChartPanel() { return panels++; }

        public int get_PanelY1(int panel)
        {
            int top;
            if (panel <= 0) return 0;
            if (panelTops.TryGetValue(panel, out top)) return top;
            int n = Math.Max(panels, panel + 1);
            return Math.Max(get_PanelY1(panel - 1), host.Height * (panel + 2) / (n + 2));
        }

        public void set_PanelY1(int panel, int top) { panelTops[panel] = top; }

        public int get_PanelY2(int panel) { return panel + 1 < panels ? get_PanelY1(panel + 1) : host.Height; }

        public void set_PanelY2(int panel, int bottom) { panelTops[panel + 1] = bottom; }

        // Series and their values; records are the dates of all series in order.
        public int AddSeries(string name, SeriesType type, int panel)
        {
            RemoveSeries(name);
            series.Add(new Series { Name = name, Type = type, Panel = panel, Color = (int)LineColor });
            panels = Math.Max(panels, panel + 1);
            return series.Count;
        }

        private Series Find(string name)
        {
            return series.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public void AppendValue(string name, double jDate, double value)
        {
            var s = Find(name);
            if (s == null) return;
            lock (dates)   // the hosts append live ticks from a worker thread
            {
                int i = dates.BinarySearch(jDate);
                if (i < 0) dates.Insert(~i, jDate);
                s.Values[jDate] = value;
            }
        }

        public void EditValue(string name, double jDate, double value) { AppendValue(name, jDate, value); }

        public void RemoveSeries(string name) { series.RemoveAll(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) || string.Equals(s.Owner, name, StringComparison.OrdinalIgnoreCase)); }

        public void RemoveAllSeries() { series.Clear(); dates.Clear(); panels = 0; first = 1; visible = 0; }

        public void ClearAllSeries() { foreach (var s in series) s.Values.Clear(); dates.Clear(); first = 1; visible = 0; }

        public void ClearDrawings() { drawings.Clear(); hLines.Clear(); }

        public int GetPanelBySeriesName(string name) { var s = Find(name); return s == null ? -1 : s.Panel; }

        public string get_SeriesName(int index) { return index >= 0 && index < series.Count ? series[index].Name : ""; }

        public int get_SeriesColor(string name) { var s = Find(name); return s == null ? 0 : s.Color; }
        public void set_SeriesColor(string name, int color) { var s = Find(name); if (s != null) s.Color = color; }
        public bool get_SeriesVisible(string name) { var s = Find(name); return s != null && s.Visible; }
        public void set_SeriesVisible(string name, bool value) { var s = Find(name); if (s != null) s.Visible = value; }
        public int get_SeriesWeight(string name) { var s = Find(name); return s == null ? 0 : s.Weight; }
        public void set_SeriesWeight(string name, int weight) { var s = Find(name); if (s != null) s.Weight = weight; }

        public void SetSeriesUpDownColors(string name, uint up, uint down)
        {
            var s = Find(name);
            if (s != null) { s.Up = up; s.Down = down; }
        }

        public void ShowLastTick(string name, double value) { lastTicks[name] = value; }

        public void AddHorizontalLine(int panel, double value) { hLines.Add(new KeyValuePair<int, double>(panel, value)); }

        // The indicators this stand-in computes, each with fixed parameters: period 14, Bollinger Bands
        // 20 records and 2 standard deviations, MACD 12 and 26 with a 9-record signal.
        private static readonly Indicator[] Computed =
        {
            Indicator.indSimpleMovingAverage, Indicator.indExponentialMovingAverage, Indicator.indWeightedMovingAverage,
            Indicator.indBollingerBands, Indicator.indTypicalPrice, Indicator.indWeightedClose, Indicator.indRelativeStrengthIndex,
            Indicator.indMACD, Indicator.indMomentumOscillator, Indicator.indPriceROC, Indicator.indWilliamsPctR, Indicator.indStandardDeviation
        };

        private static readonly int[] Palette = { 0x00FFFF, 0xFFFF00, 0xFF00FF, 0x0080FF, 0x80FF80 };

        // An indicator is a series computed from the price series. The control asks for its parameters
        // in a dialog and raises HideDialog when that closes; the stand-in keeps its fixed parameters,
        // so the dialog closes as soon as the call has returned.
        public bool AddIndicatorSeries(Indicator type, string key, int panel, bool userParams)
        {
            AddSeries(key, SeriesType.stLineChart, panel);
            var s = Find(key);
            s.Indicator = type;
            s.Color = Palette[series.Count(x => x.Indicator != null) % Palette.Length];
            Recalculate();
            if (userParams)
            {
                Action hide = () => { if (Sink != null) Sink.HideDialog(); };
                if (host.IsHandleCreated) host.BeginInvoke(hide); else hide();
            }
            return true;
        }

        public int GetIndicatorCountByType(Indicator type) { return series.Count(s => s.Indicator == type); }

        public void RecalculateIndicators() { Recalculate(); }

        // Offers the computed indicators by their names in words, "indSimpleMovingAverage" as "Simple Moving Average".
        public void EnumIndicators()
        {
            foreach (Indicator i in Computed)
                if (Sink != null) Sink.EnumIndicator((int)i, System.Text.RegularExpressions.Regex.Replace(i.ToString().Substring(3), "(?<=[a-z])(?=[A-Z])", " "));
        }

        private void Recalculate()
        {
            lock (dates)
            {
                var close = Find(Symbol + ".close") ?? series.FirstOrDefault(s => s.Indicator == null && s.Name.EndsWith(".close", StringComparison.OrdinalIgnoreCase));
                if (close == null) return;
                var days = dates.Where(close.Values.ContainsKey).ToList();
                double[] c = days.Select(d => close.Values[d]).ToArray();
                string prefix = close.Name.Substring(0, close.Name.Length - 5);
                double[] h = Column(prefix + "high", days, c), l = Column(prefix + "low", days, c);
                foreach (var s in series.Where(x => x.Indicator != null).ToList())
                    foreach (var line in Compute(s.Indicator.Value, c, h, l))
                    {
                        var target = line.Key == "" ? s : Find(s.Name + line.Key);
                        if (target == null)
                            series.Add(target = new Series { Name = s.Name + line.Key, Type = SeriesType.stLineChart, Panel = s.Panel, Color = s.Color, Owner = s.Name });
                        target.Values.Clear();
                        for (int i = 0; i < days.Count; i++)
                            if (!double.IsNaN(line.Value[i])) target.Values[days[i]] = line.Value[i];
                    }
            }
        }

        private double[] Column(string name, List<double> days, double[] fallback)
        {
            var s = Find(name);
            return days.Select((d, i) => s != null && s.Values.ContainsKey(d) ? s.Values[d] : fallback[i]).ToArray();
        }

        // The lines of an indicator: "" is the indicator's own series, any other key a further line.
        private static Dictionary<string, double[]> Compute(Indicator type, double[] c, double[] h, double[] l)
        {
            const int n = 14;
            var lines = new Dictionary<string, double[]>();
            switch (type)
            {
                case Indicator.indSimpleMovingAverage: lines[""] = Sma(c, n); break;
                case Indicator.indExponentialMovingAverage: lines[""] = Ema(c, n); break;
                case Indicator.indWeightedMovingAverage:
                    lines[""] = Window(c, n, w => w.Select((v, i) => v * (i + 1)).Sum() / (n * (n + 1) / 2.0));
                    break;
                case Indicator.indBollingerBands:
                    var mid = Sma(c, 20);
                    var sd = Window(c, 20, StdDev);
                    lines[""] = mid;
                    lines[" Top"] = mid.Select((m, i) => m + 2 * sd[i]).ToArray();
                    lines[" Bottom"] = mid.Select((m, i) => m - 2 * sd[i]).ToArray();
                    break;
                case Indicator.indTypicalPrice: lines[""] = c.Select((v, i) => (h[i] + l[i] + v) / 3).ToArray(); break;
                case Indicator.indWeightedClose: lines[""] = c.Select((v, i) => (h[i] + l[i] + 2 * v) / 4).ToArray(); break;
                case Indicator.indRelativeStrengthIndex: lines[""] = Rsi(c, n); break;
                case Indicator.indMACD:
                    var ema12 = Ema(c, 12);
                    var macd = Ema(c, 26).Select((e, i) => ema12[i] - e).ToArray();
                    lines[""] = macd;
                    lines[" Signal"] = Ema(macd, 9);
                    break;
                case Indicator.indMomentumOscillator: lines[""] = c.Select((v, i) => i < n ? double.NaN : v / c[i - n] * 100).ToArray(); break;
                case Indicator.indPriceROC: lines[""] = c.Select((v, i) => i < n ? double.NaN : (v - c[i - n]) / c[i - n] * 100).ToArray(); break;
                case Indicator.indWilliamsPctR:
                    var hh = Window(h, n, w => w.Max());
                    var ll = Window(l, n, w => w.Min());
                    lines[""] = c.Select((v, i) => hh[i] == ll[i] ? double.NaN : (hh[i] - v) / (hh[i] - ll[i]) * -100).ToArray();
                    break;
                case Indicator.indStandardDeviation: lines[""] = Window(c, n, StdDev); break;
            }
            return lines;
        }

        // f over each window of the last n values (NaN before the first full one).
        private static double[] Window(double[] x, int n, Func<double[], double> f)
        {
            return x.Select((v, i) => i < n - 1 ? double.NaN : f(x.Skip(i - n + 1).Take(n).ToArray())).ToArray();
        }

        private static double[] Sma(double[] x, int n) { return Window(x, n, w => w.Average()); }

        private static double StdDev(double[] w)
        {
            double m = w.Average();
            return Math.Sqrt(w.Sum(v => (v - m) * (v - m)) / w.Length);
        }

        // Started with the average of the first n values that are not NaN, then smoothed by 2 / (n + 1).
        private static double[] Ema(double[] x, int n)
        {
            var r = x.Select(v => double.NaN).ToArray();
            int f = Array.FindIndex(x, v => !double.IsNaN(v));
            if (f < 0 || f + n > x.Length) return r;
            r[f + n - 1] = x.Skip(f).Take(n).Average();
            for (int i = f + n; i < x.Length; i++) r[i] = r[i - 1] + (x[i] - r[i - 1]) * 2 / (n + 1);
            return r;
        }

        // Wilder's: average gain and loss of the first n changes, then smoothed by 1 / n.
        private static double[] Rsi(double[] x, int n)
        {
            var r = x.Select(v => double.NaN).ToArray();
            double up = 0, down = 0;
            for (int i = 1; i < x.Length; i++)
            {
                double d = x[i] - x[i - 1];
                if (i <= n) { up += Math.Max(d, 0) / n; down += Math.Max(-d, 0) / n; }
                else { up = (up * (n - 1) + Math.Max(d, 0)) / n; down = (down * (n - 1) + Math.Max(-d, 0)) / n; }
                if (i >= n) r[i] = down == 0 ? 100 : 100 - 100 / (1 + up / down);
            }
            return r;
        }

        public void EnumPriceStyles() { }

        // Drawings are kept by key; there is no interactive drawing.
        public void AddUserTrendLine(string key) { drawings.Add(key); }

        public void DrawLineStudy(StudyType type, string key) { drawings.Add(key); }

        public void RemoveObject(ObjectType type, string key) { drawings.Remove(key); }

        public void ZoomUserDefined() { }

        public void ShowHelp(string file, int topic) { }

        public void AboutBox() { }

        // The visible window of records.
        public void ZoomIn(int records)
        {
            int count = VisibleRecordCount;
            if (count - records < 2) return;
            first += records;
            visible = count - records;
            Changed(true);
        }

        public void ZoomOut(int records)
        {
            int count = VisibleRecordCount + records;
            first = Math.Max(1, first - records);
            visible = count >= dates.Count ? 0 : count;
            Changed(true);
        }

        public void ResetZoom() { first = 1; visible = 0; Changed(true); }

        public void ScrollLeft(int records)
        {
            int count = VisibleRecordCount;
            first = Math.Max(1, Math.Min(dates.Count - count + 1, first - records));
            if (visible == 0) visible = count;
            Changed(false);
        }

        public void ScrollRight(int records) { ScrollLeft(-records); }

        private void Changed(bool zoom)
        {
            Update();
            if (Sink == null) return;
            if (zoom) Sink.Zoom(); else Sink.Scroll();
        }

        public void Update() { Recalculate(); host.Invalidate(); }

        // Julian days: days since noon, 1 January 4713 BC.
        public double ToJulianDateEx(int year, int month, int day, int hour, int minute, int second, int millisecond)
        {
            return new DateTime(year, month, day, hour, minute, second, millisecond).ToOADate() + 2415018.5;
        }

        public string FromJulianDate(double julianDate)
        {
            var d = DateTime.FromOADate(julianDate - 2415018.5);
            return new DateTime((d.Ticks + TimeSpan.TicksPerSecond / 2) / TimeSpan.TicksPerSecond * TimeSpan.TicksPerSecond).ToString(CultureInfo.CurrentCulture);
        }

        // The settings and indicator series, one "name=value" or "indicator=type,panel,key" a line.
        public int SaveGeneralTemplate(string fileName)
        {
            var lines = new List<string> { "YGrid=" + YGrid, "XGrid=" + XGrid, "CrossHairs=" + CrossHairs, "UpColor=" + UpColor, "DownColor=" + DownColor, "ChartBackColor=" + ChartBackColor };
            lines.AddRange(series.Where(s => s.Indicator != null).Select(s => "indicator=" + (int)s.Indicator + "," + s.Panel + "," + s.Name));
            File.WriteAllLines(fileName, lines);
            return 1;
        }

        public int LoadGeneralTemplate(string fileName)
        {
            if (!File.Exists(fileName)) return 0;
            foreach (var line in File.ReadAllLines(fileName))
            {
                int eq = line.IndexOf('=');
                if (eq < 0) continue;
                string value = line.Substring(eq + 1);
                switch (line.Substring(0, eq))
                {
                    case "YGrid": YGrid = bool.Parse(value); break;
                    case "XGrid": XGrid = bool.Parse(value); break;
                    case "CrossHairs": CrossHairs = bool.Parse(value); break;
                    case "UpColor": UpColor = uint.Parse(value); break;
                    case "DownColor": DownColor = uint.Parse(value); break;
                    case "ChartBackColor": ChartBackColor = uint.Parse(value); break;
                    case "indicator":
                        var p = value.Split(new[] { ',' }, 3);
                        if (Find(p[2]) == null) AddIndicatorSeries((Indicator)int.Parse(p[0]), p[2], int.Parse(p[1]), false);
                        break;
                }
            }
            Update();
            return 1;
        }

        // Drawing: each panel scaled to its visible values; line, volume and OHLC series.
        private static Color Ole(long c) { return ColorTranslator.FromOle((int)c); }

        internal void Paint(Graphics g, Size size)
        {
            lock (dates) PaintLocked(g, size);
        }

        private void PaintLocked(Graphics g, Size size)
        {
            g.Clear(Ole(ChartBackColor));
            int right = Math.Max(10, size.Width - RightDrawingSpacePixels);
            int lo = first, hi = LastVisibleRecord;
            var shown = dates.Skip(lo - 1).Take(Math.Max(0, hi - lo + 1)).ToList();
            float step = shown.Count > 0 ? (float)right / shown.Count : 0;
            using (var font = new Font(FontFamily.GenericSansSerif, 8f))
            using (var fore = new SolidBrush(Ole(ChartForeColor)))
            using (var grid = new Pen(Ole(Gridcolor)))
            {
                for (int p = 0; p < Math.Max(panels, 1); p++)
                {
                    int top = get_PanelY1(p), bottom = get_PanelY2(p) - 14;
                    if (bottom - top < 10) continue;
                    if (p > 0 && HorizontalSeparators)
                        using (var sep = new Pen(Ole(HorizontalSeparatorColor))) g.DrawLine(sep, 0, top, size.Width, top);
                    var inPanel = series.Where(s => s.Panel == p && s.Visible).ToList();
                    var values = inPanel.SelectMany(s => shown.Where(s.Values.ContainsKey).Select(d => s.Values[d])).ToList();
                    values.AddRange(hLines.Where(h => h.Key == p).Select(h => h.Value));
                    if (values.Count == 0) continue;
                    double min = values.Min(), max = values.Max();
                    if (max == min) { max += 1; min -= 1; }
                    if (inPanel.Any(s => s.Type == SeriesType.stVolumeChart)) min = Math.Min(0, min);
                    Func<double, float> y = v => (float)(bottom - (v - min) / (max - min) * (bottom - top - 4));
                    string fmt = "F" + ScalePrecision;
                    for (int k = 0; k <= 4; k++)
                    {
                        double v = min + (max - min) * k / 4;
                        if (YGrid) g.DrawLine(grid, 0, y(v), right, y(v));
                        string label = v.ToString(fmt);
                        g.DrawString(label, font, fore, Math.Min(right + 2, size.Width - g.MeasureString(label, font).Width), y(v) - 6);
                    }
                    if (XGrid)
                        for (int k = 1; k < 8; k++) g.DrawLine(grid, right * k / 8, top, right * k / 8, bottom);
                    if (p == 0 && DisplayTitles && Symbol != null) g.DrawString(Symbol, font, fore, 2, top + 2);
                    foreach (var h in hLines.Where(h => h.Key == p)) g.DrawLine(grid, 0, y(h.Value), right, y(h.Value));
                    foreach (var s in inPanel)
                        DrawSeries(g, s, shown, step, y, bottom);
                    foreach (var t in lastTicks.Where(t => GetPanelBySeriesName(t.Key) == p))
                        g.DrawString(t.Value.ToString(fmt), font, Brushes.Yellow, Math.Min(right + 2, size.Width - g.MeasureString(t.Value.ToString(fmt), font).Width), y(t.Value) - 6);
                }
                if (shown.Count > 0)
                {
                    g.DrawString(FromJulianDate(shown[0]), font, fore, 2, size.Height - 13);
                    string last = FromJulianDate(shown[shown.Count - 1]);
                    g.DrawString(last, font, fore, right - g.MeasureString(last, font).Width, size.Height - 13);
                }
            }
        }

        private void DrawSeries(Graphics g, Series s, List<double> shown, float step, Func<double, float> y, int bottom)
        {
            string name = s.Name.ToLowerInvariant();
            bool ohlc = s.Type == SeriesType.stCandleChart || s.Type == SeriesType.stStockBarChart || s.Type == SeriesType.stStockBarChartHLC;
            if (ohlc && !name.EndsWith(".close")) return;   // a bar or candle is drawn once, with its close
            string prefix = s.Name.Substring(0, s.Name.LastIndexOf('.') + 1);
            Series open = Find(prefix + "open"), high = Find(prefix + "high"), low = Find(prefix + "low");
            PointF? last = null;
            double before = double.NaN;
            for (int i = 0; i < shown.Count; i++)
            {
                double v;
                if (!s.Values.TryGetValue(shown[i], out v)) continue;
                float x = step * i + step / 2;
                bool up = double.IsNaN(before) || v >= before;
                var color = s.Up.HasValue ? Ole(up ? s.Up.Value : s.Down.Value) : Ole(s.Color);
                if (s.Type == SeriesType.stVolumeChart)
                {
                    using (var b = new SolidBrush(color)) g.FillRectangle(b, x - Math.Max(1, step / 3), y(v), Math.Max(1, step * 2 / 3), bottom - y(v));
                }
                else if (ohlc && high != null && low != null)
                {
                    double o = open != null && open.Values.ContainsKey(shown[i]) ? open.Values[shown[i]] : v;
                    double h = high.Values.ContainsKey(shown[i]) ? high.Values[shown[i]] : v;
                    double l = low.Values.ContainsKey(shown[i]) ? low.Values[shown[i]] : v;
                    using (var pen = new Pen(Ole(v >= o ? UpColor : DownColor)))
                    {
                        g.DrawLine(pen, x, y(h), x, y(l));
                        float w = Math.Max(1, step / 3);
                        if (s.Type == SeriesType.stCandleChart)
                            using (var b = new SolidBrush(pen.Color)) g.FillRectangle(b, x - w, Math.Min(y(o), y(v)), 2 * w, Math.Max(1, Math.Abs(y(o) - y(v))));
                        else
                        {
                            if (s.Type == SeriesType.stStockBarChart) g.DrawLine(pen, x - w, y(o), x, y(o));
                            g.DrawLine(pen, x, y(v), x + w, y(v));
                        }
                    }
                }
                else
                {
                    var point = new PointF(x, y(v));
                    if (last.HasValue) using (var pen = new Pen(color, s.Weight)) g.DrawLine(pen, last.Value, point);
                    last = point;
                }
                before = v;
            }
        }
    }
}
