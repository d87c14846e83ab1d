/*
 * Pins enum numbers: three TOLAPFilterCondition members and TOLAPFilterType.ftCaption, that the
 * zero default of TrsShowAreasOLAPGrid is rsAll, and that the Center, Double and None members of
 * the paired Excel alignment, line-style and underline enums each share one value.
 */
using SydeMex.RadarCube.Common;
using SydeMex.RadarCube.Common.Excel;
using Xunit;

namespace SydeMex.RadarCube.Common.Tests
{
    public class EnumsTests
    {
        // absReport.vb casts the numbers 1, 13 and 21 to these enums; enums.cs's comments fix the rest.
        [Fact]
        public void ValuesCallersAndCommentsRelyOnStay()
        {
            Assert.Equal(new[] { 1, 13, 21, 1 }, new[] { (int)TOLAPFilterCondition.fcEqual,
                (int)TOLAPFilterCondition.fcAtLeast, (int)TOLAPFilterCondition.fcBetween, (int)TOLAPFilterType.ftCaption });
            Assert.Equal(TrsShowAreasOLAPGrid.rsAll, default(TrsShowAreasOLAPGrid));   // "never set selects all"
            Assert.Equal(new[] { -4108, -4108, -4119, -4119, -4142, -4142 }, new[] { (int)XlHAlign.Center,
                (int)XlVAlign.Center, (int)XlLineStyle.Double, (int)XlUnderlineStyle.Double,
                (int)XlLineStyle.None, (int)XlUnderlineStyle.None });
        }
    }
}
