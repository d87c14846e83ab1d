using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using SydeMex.RadarCube.Common;
using Xunit;

namespace SydeMex.RadarCube.Common.Tests
{
    /// <summary>
    /// The numbering rules that the comments in tags.cs state. A tag's section comes from its name
    /// (the part before the first '_'), not from its value, so a misnumbered field is caught.
    /// </summary>
    public class TagsTests
    {
        const int Step = 0x100, Last = 0xFF;

        // Every name of Tags with its value, duplicates included.
        static readonly Dictionary<string, int> All = typeof(Tags)
            .GetFields(BindingFlags.Public | BindingFlags.Static)
            .ToDictionary(f => f.Name, f => (int)f.GetValue(null));

        static bool IsConstant(string name) => name == "tgStep" || name == "tgLast";

        // Section bases by name; tgMetaLine's fields are spelled tgMetaline_, hence ignoring case.
        static readonly Dictionary<string, int> Bases = All
            .Where(t => !t.Key.Contains("_") && !IsConstant(t.Key))
            .ToDictionary(t => t.Key, t => t.Value, StringComparer.OrdinalIgnoreCase);

        static string SectionOf(string name) => name.Substring(0, name.IndexOf('_'));

        [Fact]
        public void SectionBasesAreMultiplesOfTheStepAndEndAtBasePlusLast()
        {
            Assert.Equal(Step, (int)Tags.tgStep);
            Assert.Equal(Last, (int)Tags.tgLast);
            foreach (var b in Bases)
            {
                Assert.True(b.Value % Step == 0, $"{b.Key} = 0x{b.Value:X} is not a multiple of tgStep");
                if (b.Key == "tgDummy")
                    continue;   // the comment: no fields or end marker of its own
                Assert.True(All.TryGetValue(b.Key + "_EOT", out int eot), $"{b.Key} has no end marker");
                Assert.True(eot == b.Value + Last, $"{b.Key}_EOT = 0x{eot:X}, not base + tgLast");
            }
            foreach (var name in All.Keys.Where(n => n.EndsWith("_EOT")))
                Assert.True(Bases.ContainsKey(SectionOf(name)), $"{name} has no section");
        }

        [Fact]
        public void EveryFieldLiesInsideItsOwnSection()
        {
            foreach (var t in All.Where(t => t.Key.Contains("_") && !t.Key.EndsWith("_EOT")))
            {
                Assert.True(Bases.TryGetValue(SectionOf(t.Key), out int b), $"{t.Key} has no section");
                Assert.True(t.Value >= b + 1 && t.Value <= b + 0xFE,
                    $"{t.Key} = 0x{t.Value:X} is outside its section 0x{b + 1:X}..0x{b + 0xFE:X}");
            }
        }

        [Fact]
        public void NoTwoNamesShareAValueExceptTgLastAndTgListEot()
        {
            var shared = All.GroupBy(t => t.Value).Where(g => g.Count() > 1)
                .Select(g => string.Join(" = ", g.Select(t => t.Key).OrderBy(n => n))).ToList();
            Assert.Equal(new[] { "tgLast = tgList_EOT" }, shared);
        }

        [Fact]
        public void ValuesTheCommentsNameStay()
        {
            var named = new Dictionary<string, int>
            {
                ["tgList_Item"] = 0x03, ["tgDataColumn_DataType"] = 0xA01, ["tgDataColumn_IsBLOB"] = 0xA09,
                ["tgCubeHierarchy_DefaultMember"] = 0x1530, ["tgMember_Children"] = 0x170B,
                ["tgMember_Filtered"] = 0x1732, ["tgHierarchy_VirtualMember"] = 0x1A07,
                ["tgHierarchy_UniqueName"] = 0x1A1F, ["tgHierarchy_DenyMultiselect"] = 0x1A39,
                ["tgDummy"] = 0xFF00,
            };
            foreach (var n in named)
                Assert.True(All[n.Key] == n.Value, $"{n.Key} = 0x{All[n.Key]:X}, the comment says 0x{n.Value:X}");
            Assert.Equal(0xFF00, All.Values.Max());   // tgDummy: "Highest base in the enum"

            // "The largest section: its last field, tgCubeHierarchy_DefaultMember"
            var fields = All.Where(t => t.Key.Contains("_") && !t.Key.EndsWith("_EOT"))
                .GroupBy(t => SectionOf(t.Key), StringComparer.OrdinalIgnoreCase)
                .OrderByDescending(g => g.Count()).First();
            Assert.Equal("tgCubeHierarchy", fields.Key);
            Assert.Equal("tgCubeHierarchy_DefaultMember", fields.OrderBy(t => t.Value).Last().Key);
        }
    }
}
