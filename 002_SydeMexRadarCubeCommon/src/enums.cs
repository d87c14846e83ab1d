using System;

namespace SydeMex.RadarCube.Common
{
    /// <summary>
    /// rsAll is 0, so a field of this type that was never set selects all areas.
    /// </summary>
    public enum TrsShowAreasOLAPGrid
    {
        rsAll = 0,
        rsPivot = 1,
        rsDataOnly = 2,
    }

    /// <summary>
    /// How a filter compares a member or a measure value with the filter's values.
    /// </summary>
    public enum TOLAPFilterCondition
    {
        /// <summary>Equal to the first value.</summary>
        fcEqual = 1,
        /// <summary>At least the first value.</summary>
        fcAtLeast = 13,
        /// <summary>Between the first and the second value, both ends included.</summary>
        fcBetween = 21,
    }

    /// <summary>
    /// What a level filter looks at.
    /// </summary>
    public enum TOLAPFilterType
    {
        /// <summary>The captions of the level's members.</summary>
        ftCaption = 1,
    }
} 
namespace SydeMex.RadarCube.Common.Excel
{
    public enum XlBorderWeight
    {
        xlHairline = 1,
        xlThin = 2,
        xlMedium = 3,
        xlThick = 4,
    }

    /// <summary>
    /// Every member has an explicit value, many of them negative, so reordering members changes
    /// nothing but editing a number does. -4108 (Center), -4119 (Double) and -4142 (None) recur
    /// with the same meaning across these enums.
    /// </summary>
    public enum XlHAlign
    {
        Center = -4108,
        CenterAcrossSelection = 7,
        Distributed = -4117,
        Fill = 5,
        Automatic = 1,
        Justify = -4130,
        Left = -4131,
        Right = -4152,
    }

    public enum XlLineStyle
    {
        Continuous = 1,
        Dash = -4115,
        DashDot	=4,
        DashDotDot = 5,
        Dot = -4118,
		Double = -4119,
        None = -4142,
        SlantDashDot = 13,
    }

    public enum XlPattern
    {
        None = 0,
        Solid = 1,
        Gray75 = 2,
        Gray50 = 3,
        Gray25 = 4,
        Gray125 = 5,
        Gray0625 = 6,
        HorzStripe = 7,
        VertStripe = 8,
        ReverseDiagStripe = 9,
        DiagStripe = 10,
        DiagCross = 11,
        ThickDiagCross = 12,
        ThinHorzStripe = 13,
        ThinVertStripe = 14,
        ThinReverseDiagStripe = 15,
        ThinDiagStripe = 16,
        ThinHorzCross = 17,
        ThinDiagCross = 18,
    }

    public enum XlUnderlineStyle
    {
        Double = -4119,
        DoubleAccounting = 5,
        None = -4142,
        Single = 2,
        SingleAccounting = 4,
    }

    public enum XlVAlign
    {
        Bottom = -4107,
        Center = -4108,
        Distributed = -4117,
        Justify = -4130,
        Top = -4160,
        Automatic = 0,
    }
}
