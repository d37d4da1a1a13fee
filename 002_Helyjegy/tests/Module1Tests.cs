using System;
using System.IO;
using Xunit;

namespace Helyjegy.Tests;

/// <summary>
/// Each test runs one Module1 method and compares its console output line by line, including the
/// trailing empty lines.
/// </summary>
public class Module1Tests
{
    // Loads the tickets, runs one part of Module1 and returns what it printed, in lines.
    private static string[] Kimenet(Action rész)
    {
        // The original writer is kept so that the finally block restores it even if loading or the
        // part throws, and later tests do not print into this StringWriter.
        TextWriter eredeti = Console.Out;
        var író = new StringWriter();
        Console.SetOut(író);
        try
        {
            // Data is reloaded before every part, so no test depends on another having run first.
            Module1.Adatokbe();
            rész();
        }
        finally
        {
            Console.SetOut(eredeti);
        }
        // With None, empty entries are kept, so text ending in a newline gives a trailing "". For
        // example, "x", then a newline, then a blank line splits to "x", "", "".
        return író.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.None);
    }

    [Fact]
    public void UtolsóJegyvásárló() =>
        Assert.Equal(new[] { "Az utolsó jegyvásárló helye= 3", "   és az általa megtett út= 2", "", "" },
                     Kimenet(Module1.UtolsóJegyvásárló));

    [Fact]
    public void Végigutazta() =>
        Assert.Equal(new[] { "Az utat végigutazta= 1 ", "", "" }, Kimenet(Module1.Végigutazta));

    [Fact]
    public void Bevétel() =>
        Assert.Equal(new[] { "A társaság bevétele (Ft)= 355", "", "" }, Kimenet(Module1.Bevétel));

    [Fact]
    public void MegállókSzáma() =>
        Assert.Equal(new[] { "A megállóhelyek száma= 3", "", "" }, Kimenet(Module1.MegállókSzáma));

    /// <summary>
    /// This expectation ends with a single "", so the output has no blank line after its last line.
    /// </summary>
    [Fact]
    public void UtolsóMegálló() =>
        Assert.Equal(new[] { "Az utolsó megállóban leszállt (fő)= 0", "Az utolsó megállóban felszállt (fő)= 1", "" },
                     Kimenet(Module1.UtolsóMegálló));
}
