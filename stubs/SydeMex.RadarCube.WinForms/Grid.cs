// Stand-in for the vendor's OLAP grid and cube components (SydeMex.RadarCube.WinForms), which
// can't be had here, and there is no OLAP server. Written from the program's calls only: the cube
// knows a hierarchy or measure by the unique name asked for and answers no data; the grid holds
// and shows the layout that the program builds (areas in order, sorts, filters, measures) with no
// cell values, writes it to XML and reads it back, and exports the shown layout as a spreadsheet.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using SydeMex.RadarCube.Common;

namespace SydeMex.RadarCube.WinForms
{
    public enum TLayoutArea { laRow = 0, laColumn = 1, laFilter = 2 }

    public enum TMembersSortType { stNatural = 0, stAscending = 1, stDescending = 2 }

    public enum TrsPivotView { pvVisible = 1, pvRealized = 2 }

    public enum TConvertType { ctXLS }

    public class TMDCube : Component, ISupportInitialize
    {
        public string ConnectionString { get; set; }
        public string CubeName { get; set; }
        /// <summary>
        /// Setting Active only stores the flag in this stub and opens no connection with
        /// ConnectionString or CubeName, whereas the library's cube connects to the OLAP server
        /// when made active; the grid's lookups here need only the flag to be true.
        /// </summary>
        public bool Active { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>What a level filter and a measure filter share: the condition and its values.</summary>
    public abstract class TCustomFilter
    {
        internal TCustomFilter(TOLAPFilterCondition condition, object firstValue, object secondValue)
        {
            Condition = condition;
            FirstValue = firstValue;
            SecondValue = secondValue;
        }
        public TOLAPFilterCondition Condition { get; }
        public object FirstValue { get; }
        public object SecondValue { get; }
    }

    public class TFilter : TCustomFilter
    {
        public TFilter(TLevel level, IList<string> members, TOLAPFilterType filterType, TMeasure measure,
            TOLAPFilterCondition condition, object firstValue, object secondValue) : base(condition, firstValue, secondValue)
        {
            Level = level;
            FilterType = filterType;
        }
        public TLevel Level { get; }
        public TOLAPFilterType FilterType { get; }
    }

    public class TMeasureFilter : TCustomFilter
    {
        public TMeasureFilter(TMeasure measure, TOLAPFilterCondition condition, object firstValue, object secondValue)
            : base(condition, firstValue, secondValue)
        {
            Measure = measure;
        }
        public TMeasure Measure { get; }
    }

    public class TLevel
    {
        private readonly TCustomOLAPGrid grid;
        private TMembersSortType sortType;
        private TFilter filter;
        internal TLevel(TCustomOLAPGrid grid) { this.grid = grid; }
        public TMembersSortType SortType { get { return sortType; } set { sortType = value; grid.Changed(); } }
        public TFilter Filter { get { return filter; } set { filter = value; grid.Changed(); } }
    }

    public class THierarchy
    {
        internal THierarchy(TCustomOLAPGrid grid, string uniqueName)
        {
            UniqueName = uniqueName;
            Levels = new List<TLevel> { new TLevel(grid) };
        }
        public string UniqueName { get; }
        public IList<TLevel> Levels { get; }
        internal TLevel Level { get { return Levels[0]; } }
    }

    public class TMeasure
    {
        private readonly TCustomOLAPGrid grid;
        private bool visible;
        private string displayName, defaultFormat;
        private TMeasureFilter filter;
        internal TMeasure(TCustomOLAPGrid grid, string uniqueName) { this.grid = grid; UniqueName = uniqueName; }
        public string UniqueName { get; }
        public bool Visible { get { return visible; } set { visible = value; grid.Changed(); } }
        public string DisplayName { get { return displayName; } set { displayName = value; grid.Changed(); } }
        public string DefaultFormat { get { return defaultFormat; } set { defaultFormat = value; grid.Changed(); } }
        public TMeasureFilter Filter { get { return filter; } set { filter = value; grid.Changed(); } }
    }

    public class TDimensions
    {
        private readonly TCustomOLAPGrid grid;
        internal readonly List<THierarchy> Known = new List<THierarchy>();
        internal TDimensions(TCustomOLAPGrid grid) { this.grid = grid; }

        /// <summary>Nothing while no active cube is bound; the cube knows any unique name asked for.</summary>
        public THierarchy FindHierarchy(string uniqueName)
        {
            if (grid.Cube == null || !grid.Cube.Active) return null;
            var h = Known.FirstOrDefault(k => k.UniqueName == uniqueName);
            // An unmatched name always gets a new hierarchy in this stub, while the library's cube
            // looks names up in the cube's own metadata and finds only hierarchies the cube has.
            if (h == null) { h = new THierarchy(grid, uniqueName); Known.Add(h); }
            return h;
        }
    }

    public class TMeasures
    {
        private readonly TCustomOLAPGrid grid;
        internal readonly List<TMeasure> Known = new List<TMeasure>();
        internal TMeasures(TCustomOLAPGrid grid) { this.grid = grid; }

        public TMeasure this[string uniqueName]
        {
            get
            {
                if (grid.Cube == null || !grid.Cube.Active) return null;
                var m = Known.FirstOrDefault(k => k.UniqueName == uniqueName);
                if (m == null) { m = new TMeasure(grid, uniqueName); Known.Add(m); }
                return m;
            }
        }
    }

    public class TOLAPPanelSettings
    {
        private readonly TCustomOLAPGrid grid;
        private TrsPivotView pivotView = TrsPivotView.pvVisible;
        internal TOLAPPanelSettings(TCustomOLAPGrid grid) { this.grid = grid; }
        public TSettings FilterButton { get; } = new TSettings();
        public TSettings PivotAreaPanels { get; } = new TSettings();
        public TSettings PivotButtons { get; } = new TSettings();
        public TSettings PivotToolPanel { get; } = new TSettings();
        public TSettings ToolButton { get; } = new TSettings();
        /// <summary>pvVisible shows the pivot structure (areas, sorts, filters); pvRealized only the grid's headers.</summary>
        public TrsPivotView PivotView { get { return pivotView; } set { pivotView = value; grid.Changed(); } }
    }

    public class TOLAPSerializer
    {
        private readonly TCustomOLAPGrid grid;
        internal TOLAPSerializer(TCustomOLAPGrid grid) { this.grid = grid; }

        public void WriteXML(Stream stream)
        {
            using (var w = XmlWriter.Create(stream, new XmlWriterSettings { Encoding = new UTF8Encoding(false), Indent = true, CloseOutput = false }))
                grid.LayoutXml().Save(w);
        }

        public void WriteXML(string fileName)
        {
            using (var f = File.Create(fileName)) WriteXML(f);
        }

        public void ReadXML(Stream stream) { grid.LoadLayout(XDocument.Load(stream)); }
        public void ReadXML(string fileName) { grid.LoadLayout(XDocument.Load(fileName)); }
    }

    public class TCustomOLAPGrid : Control
    {
        private readonly List<THierarchy>[] areas = { new List<THierarchy>(), new List<THierarchy>(), new List<THierarchy>() };
        private readonly TextBox view = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        private int updating;
        private TMDCube cube;

        public TCustomOLAPGrid()
        {
            Dimensions = new TDimensions(this);
            Measures = new TMeasures(this);
            OLAPPanelSettings = new TOLAPPanelSettings(this);
            Serializer = new TOLAPSerializer(this);
            Controls.Add(view);
        }

        public TDimensions Dimensions { get; }
        public TMeasures Measures { get; }
        public TOLAPPanelSettings OLAPPanelSettings { get; }
        public TOLAPGridSettings OLAPGridSettings { get; } = new TOLAPGridSettings();
        public TOLAPSerializer Serializer { get; }

        /// <summary>Binding another cube starts from an empty layout.</summary>
        public TMDCube Cube
        {
            get { return cube; }
            set
            {
                cube = value;
                ClearLayout();
                Changed();
            }
        }

        /// <summary>Puts the hierarchy last in the area, taking it out of wherever it stood.</summary>
        public void PivotingLast(THierarchy hierarchy, TLayoutArea area)
        {
            foreach (var a in areas) a.Remove(hierarchy);
            areas[(int)area].Add(hierarchy);
            Changed();
        }

        public void BeginUpdate() { updating++; }

        public void EndUpdate()
        {
            if (updating > 0) updating--;
            Changed();
        }

        public void ExportTo(string fileName, TConvertType type)
        {
            // SpreadsheetML 2003: one worksheet holding the shown cells, as text.
            XNamespace ss = "urn:schemas-microsoft-com:office:spreadsheet";
            var table = new XElement(ss + "Table", ShownCells().Select(r => new XElement(ss + "Row",
                r.Select(c => new XElement(ss + "Cell", new XElement(ss + "Data", new XAttribute(ss + "Type", "String"), c))))));
            new XDocument(new XProcessingInstruction("mso-application", "progid=\"Excel.Sheet\""),
                new XElement(ss + "Workbook", new XAttribute(XNamespace.Xmlns + "ss", ss),
                    new XElement(ss + "Worksheet", new XAttribute(ss + "Name", Cube?.CubeName ?? "OLAP"), table))).Save(fileName);
        }

        internal void Changed()
        {
            if (updating == 0) view.Lines = ShownCells().Select(r => string.Join(" | ", r)).ToArray();
        }

        private static string Caption(THierarchy h)
        {
            var i = h.UniqueName.LastIndexOf(".[", StringComparison.Ordinal);
            return i < 0 ? h.UniqueName.Trim('[', ']') : h.UniqueName.Substring(i + 2).TrimEnd(']');
        }

        private static string Invariant(object value)
        {
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        private static string Condition(TCustomFilter f)
        {
            switch (f.Condition)
            {
                case TOLAPFilterCondition.fcEqual: return "= " + Invariant(f.FirstValue);
                case TOLAPFilterCondition.fcAtLeast: return ">= " + Invariant(f.FirstValue);
                case TOLAPFilterCondition.fcBetween: return Invariant(f.FirstValue) + " .. " + Invariant(f.SecondValue);
                default: return f.Condition + " " + Invariant(f.FirstValue) + " " + Invariant(f.SecondValue);
            }
        }

        private IEnumerable<TMeasure> VisibleMeasures { get { return Measures.Known.Where(m => m.Visible); } }

        /// <summary>The cells the grid shows: its structure, or only the headers of the laid-out pivot.</summary>
        internal List<string[]> ShownCells()
        {
            // The rows built here hold only captions, sort types, filter conditions and measure
            // names, never cell values, while the library's grid fills its cells with the
            // aggregated data it reads from the cube.
            var cells = new List<string[]>();
            if (Cube == null) return cells;
            if (OLAPPanelSettings.PivotView == TrsPivotView.pvVisible)
            {
                string[] labels = { "Rows", "Columns", "Filters" };
                for (int i = 0; i < areas.Length; i++)
                    cells.Add(new[] { labels[i] }.Concat(areas[i].Select(h =>
                    {
                        var s = Caption(h) + " (" + h.Level.SortType;
                        var f = h.Level.Filter;
                        return s + (f == null ? "" : "; " + Condition(f)) + ")";
                    })).ToArray());
                cells.Add(new[] { "Measures" }.Concat(VisibleMeasures.Select(m => m.DisplayName + " (" + m.DefaultFormat +
                    (m.Filter == null ? "" : "; " + Condition(m.Filter)) + ")")).ToArray());
                return cells;
            }
            var rows = areas[(int)TLayoutArea.laRow];
            foreach (var h in areas[(int)TLayoutArea.laFilter])
                cells.Add(new[] { Caption(h), h.Level.Filter == null ? "(All)" : Condition(h.Level.Filter) });
            foreach (var h in areas[(int)TLayoutArea.laColumn])
                cells.Add(rows.Select(r => "").Concat(new[] { Caption(h) }).ToArray());
            cells.Add(rows.Select(Caption).Concat(VisibleMeasures.Select(m => m.DisplayName)).ToArray());
            return cells;
        }

        private static XElement FilterXml(TCustomFilter f)
        {
            return f == null ? null : new XElement("Filter", f is TFilter level ? new XAttribute("type", level.FilterType) : null,
                new XAttribute("condition", f.Condition),
                f.FirstValue == null ? null : new XAttribute("first", Invariant(f.FirstValue)),
                f.SecondValue == null ? null : new XAttribute("second", Invariant(f.SecondValue)));
        }

        internal XDocument LayoutXml()
        {
            var placed = areas.SelectMany((a, i) => a.Select(h => new { h, area = (TLayoutArea?)i }));
            var rest = Dimensions.Known.Where(h => !areas.Any(a => a.Contains(h))).Select(h => new { h, area = (TLayoutArea?)null });
            return new XDocument(new XElement("OLAPGrid", new XAttribute("cube", Cube?.CubeName ?? ""),
                placed.Concat(rest).Select(p => new XElement("Hierarchy",
                    new XAttribute("uniqueName", p.h.UniqueName),
                    p.area == null ? null : new XAttribute("area", p.area),
                    new XAttribute("sort", p.h.Level.SortType),
                    FilterXml(p.h.Level.Filter))),
                Measures.Known.Select(m => new XElement("Measure",
                    new XAttribute("uniqueName", m.UniqueName), new XAttribute("visible", m.Visible),
                    m.DisplayName == null ? null : new XAttribute("displayName", m.DisplayName),
                    m.DefaultFormat == null ? null : new XAttribute("format", m.DefaultFormat),
                    FilterXml(m.Filter)))));
        }

        private void ClearLayout()
        {
            foreach (var a in areas) a.Clear();
            Dimensions.Known.Clear();
            Measures.Known.Clear();
        }

        internal void LoadLayout(XDocument doc)
        {
            BeginUpdate();
            ClearLayout();
            foreach (var e in doc.Root.Elements("Hierarchy"))
            {
                var h = Dimensions.FindHierarchy((string)e.Attribute("uniqueName"));
                if ((string)e.Attribute("area") != null) PivotingLast(h, Parse<TLayoutArea>(e.Attribute("area")));
                h.Level.SortType = Parse<TMembersSortType>(e.Attribute("sort"));
                var f = e.Element("Filter");
                if (f != null)
                    h.Level.Filter = new TFilter(h.Level, null, Parse<TOLAPFilterType>(f.Attribute("type")), null,
                        Parse<TOLAPFilterCondition>(f.Attribute("condition")), (string)f.Attribute("first"), (string)f.Attribute("second"));
            }
            foreach (var e in doc.Root.Elements("Measure"))
            {
                var m = Measures[(string)e.Attribute("uniqueName")];
                m.Visible = (bool)e.Attribute("visible");
                m.DisplayName = (string)e.Attribute("displayName");
                m.DefaultFormat = (string)e.Attribute("format");
                var f = e.Element("Filter");
                if (f != null)
                    m.Filter = new TMeasureFilter(m, Parse<TOLAPFilterCondition>(f.Attribute("condition")), (string)f.Attribute("first"), (string)f.Attribute("second"));
            }
            EndUpdate();
        }

        private static T Parse<T>(XAttribute a)
        {
            return (T)Enum.Parse(typeof(T), (string)a);
        }
    }

    public class TOLAPGrid : TCustomOLAPGrid, ISupportInitialize
    {
        public bool AllowDrilling { get; set; }
        public bool AllowEndUserDocking { get; set; }
        public object DeserializeDockContent { get; set; }
        public System.Drawing.Rectangle Selection { get; set; }
        public bool ShowColumn { get; set; }
        public bool ShowGrid { get; set; }
        public bool ShowMeasure { get; set; }
        public bool ShowPage { get; set; }
        public bool ShowRow { get; set; }
        public bool ShowTree { get; set; }
        public TOLAPDockSettings OLAPDockSettings { get; } = new TOLAPDockSettings();
        public TOLAPPivotAppearance OLAPPivotAppearance { get; } = new TOLAPPivotAppearance();
        public void BeginInit() { }
        public void EndInit() { }
    }
}
