/*
 * Takes one Tags member name, splits its value by tgStep into a section base and an offset, and
 * prints whether it is one of the two spacing constants, a section base, an end marker at offset
 * tgLast, or a field; bad input returns 1.
 */
using System;
using SydeMex.RadarCube.Common;

// Prints a tag's value and where it sits: TagInfo tgMember_Filtered
static class Program
{
    static int Main(string[] args)
    {
        if (args.Length != 1 || !Enum.IsDefined(typeof(Tags), args[0]))
        {
            Console.Error.WriteLine(args.Length == 1 ? $"unknown tag: {args[0]}" : "usage: TagInfo <tag name>");
            return 1;
        }
        string name = args[0];
        int value = (int)Enum.Parse(typeof(Tags), name);
        // Example: if tgStep is 0x100, a value of 0x1732 gives field 0x32 and section 0x1700.
        int field = value % (int)Tags.tgStep, section = value - field;
        string head = $"{name} = 0x{value:X}";
        if (name == "tgStep")
            Console.WriteLine($"{head}: distance between section bases, not a tag");
        else if (name == "tgLast")
            Console.WriteLine($"{head}: offset of every section's end marker, not a tag");
        else if (field == 0)
            Console.WriteLine($"{head}: base of section {name}");
        else if (field == (int)Tags.tgLast)
            Console.WriteLine($"{head}: end marker of section {(Tags)section}");
        else
            Console.WriteLine($"{head}: section {(Tags)section} (0x{section:X}), field 0x{field:X2}");
        return 0;
    }
}
