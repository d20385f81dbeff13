using System;
using System.Linq;
using System.Reflection;

/// <summary>
/// Example program: a short section per C# library (the static methods named ...Section, one file
/// each), calling the library's jobs on the stand-in terminal and printing what came back. With
/// arguments, only the sections whose names start with them run.
/// </summary>
static partial class Program
{
    static void Main(string[] args)
    {
        var sections = typeof(Program).GetMethods(BindingFlags.Static | BindingFlags.NonPublic)
            .Where(m => m.Name.EndsWith("Section"))
            .Where(m => args.Length == 0 || args.Any(a => m.Name.StartsWith(a, StringComparison.OrdinalIgnoreCase)))
            .OrderBy(m => m.Name);
        foreach (var section in sections)
        {
            Console.WriteLine("== " + section.Name);
            section.Invoke(null, null);
        }
    }
}
