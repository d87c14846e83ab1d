// Stand-in for the appearance settings of the vendor's grid library (SydeMex.RadarCube.WinForms),
// which can't be had here. These classes only hold what the form designers give them; nothing
// draws with them.
using System.Drawing;
using System.Windows.Forms;

namespace SydeMex.RadarCube.WinForms
{
    /// <summary>
    /// The enum and classes below hold appearance values as plain auto-properties, with no checks
    /// and no behaviour. Only TSettings.Radiuses and the seven TCellSettings of TOLAPGridSettings
    /// are created up front, as read-only properties. TOLAPGridSettings.AllowEditing starts true.
    /// Every other reference-typed property starts null until a form designer assigns it.
    /// </summary>
    public enum TFillType { ftGradient, ftTexture, GradientFill, ImageFill }

    public class TGradientColor
    {
        public float[] Positions { get; set; }
    }

    public class TLines3D
    {
    }

    public class TRadiuses
    {
        public short LeftBottom { get; set; }
        public short LeftTop { get; set; }
        public short RightBottom { get; set; }
        public short RightTop { get; set; }
    }

    public class TSettings
    {
        public StringAlignment AlignLine { get; set; }
        public StringAlignment AlignText { get; set; }
        public bool AllowWrappingText { get; set; }
        public Color BGColor { get; set; }
        public Color BorderColor { get; set; }
        public Padding Decreases { get; set; }
        public TFillType FillType { get; set; }
        public Font Font { get; set; }
        public Color ForeColor { get; set; }
        public TGradientColor Gradient { get; set; }
        public Color GradientColor { get; set; }
        public Color GradientColor2 { get; set; }
        public Image Image { get; set; }
        public TLines3D Lines3D { get; set; }
        public Color Outer { get; set; }
        public TRadiuses Radiuses { get; } = new TRadiuses();
        public StringFormat StringFormat { get; set; }
        public Padding TextGap { get; set; }
    }

    public class TMeasureSettings : TSettings
    {
    }

    public class TDockPanelDocSettings : TSettings
    {
    }

    public class TDockPanelTabSettings : TSettings
    {
    }

    public class TDockPanelHideButtonSettings : TSettings
    {
    }

    public class TDockPanelStripSettings : TSettings
    {
        public Image ImageButtonClose { get; set; }
        public Image ImageButtonWindowList { get; set; }
        public Image ImageButtonWindowListOverflow { get; set; }
    }

    public class TDockPanelCaptionSettings : TSettings
    {
        public Color ActiveTextColor { get; set; }
        public Image ImageButtonAutoHide { get; set; }
        public Image ImageButtonClose { get; set; }
        public Image ImageButtonDock { get; set; }
        public Image ImageButtonOptions { get; set; }
        public Color InactiveBackColor { get; set; }
        public Color InactiveTextColor { get; set; }
        public int TextGapBottom { get; set; }
        public int TextGapLeft { get; set; }
        public int TextGapRight { get; set; }
        public int TextGapTop { get; set; }
    }

    public class TCellSettings : TSettings
    {
        public Image ButtonFiltered { get; set; }
        public Image ButtonNotFiltered { get; set; }
        public Color SelectedColor { get; set; }
        public Image Collapsed { get; set; }
        public Image NextHier { get; set; }
        public Image NextLevel { get; set; }
        public Image ParentChild { get; set; }
        public Color LineColor { get; set; }
        public int ShowDelay { get; set; }
        public string TextSeparator { get; set; }
    }

    public class TOLAPDockSettings
    {
        public TDockPanelDocSettings DocActive { get; set; }
        public TDockPanelDocSettings DocInactive { get; set; }
        public TSettings FloatWindow { get; set; }
        public TSettings MainBack { get; set; }
        public TDockPanelCaptionSettings PaneCaption { get; set; }
        public TDockPanelStripSettings PaneStrip { get; set; }
        public TSettings Splitter { get; set; }
        public TDockPanelTabSettings TabActive { get; set; }
        public TDockPanelTabSettings TabInactive { get; set; }
        public TDockPanelHideButtonSettings ToolButton { get; set; }
    }

    public class TOLAPGridSettings
    {
        public bool AllowEditing { get; set; } = true;
        public bool AlwaysShowDrillButtons { get; set; }
        public Color BGColor { get; set; }
        public Image ButtonFiltered { get; set; }
        public Image ButtonFilteredFocused { get; set; }
        public Image ButtonNotFiltered { get; set; }
        public Image ButtonNotFilteredFocused { get; set; }
        public TCellSettings CellCaption { get; } = new TCellSettings();
        public TCellSettings CellData { get; } = new TCellSettings();
        public TCellSettings CellDataTotal { get; } = new TCellSettings();
        public TCellSettings CellGroupSettings { get; } = new TCellSettings();
        public TCellSettings CellMembers { get; } = new TCellSettings();
        public TCellSettings CellMembersTotal { get; } = new TCellSettings();
        public TCellSettings HintSettings { get; } = new TCellSettings();
        public Image Collapsed { get; set; }
        public Color DragColor { get; set; }
        public string EmptyCellString { get; set; }
        public Color ForeSelect { get; set; }
        public Color LineColor { get; set; }
        public Image NextHier { get; set; }
        public Image NextLevel { get; set; }
        public Image ParentChild { get; set; }
    }

    public class TOLAPPivotAppearance
    {
        public TSettings PivotColumn { get; set; }
        public TSettings PivotHierarchyItem { get; set; }
        public TSettings PivotList { get; set; }
        public TMeasureSettings PivotMeasure { get; set; }
        public TSettings PivotMeasureItem { get; set; }
        public TSettings PivotMeasurePosition { get; set; }
        public TSettings PivotRow { get; set; }
        public TSettings PivotTree { get; set; }
        public bool ShowDragDropTarget { get; set; }
        public TSettings ViewTargetDrag { get; set; }
        public TSettings ViewUnderMouse { get; set; }
    }
}
