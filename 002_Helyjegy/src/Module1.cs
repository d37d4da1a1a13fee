/*
 * Loads five fixed bus tickets into a shared static array and prints figures derived from them:
 * the last buyer's seat and distance, who rode the whole line, the total fare income, the number
 * of intermediate stops, and how many people got off and on at the last stop before the terminus.
 * The report methods only read the array, so Adatokbe must run before them.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Helyjegy;

[StandardModule]
internal sealed class Module1
{
    private const int ár = 71;

    /// <summary>
    /// Stop index of the line's end. A ticket whose le - fel equals this value covered the whole
    /// line, and UtolsóMegálló leaves out drop-offs here.
    /// </summary>
    private const int vonalhossz = 8;

    /// <summary>
    /// Struct elements start zeroed, so every report would see all-zero tickets if Adatokbe had not
    /// run first.
    /// </summary>
    private static BuszJegy[] jegyek = new BuszJegy[5];

    [STAThread]
    public static void Main()
    {
        Adatokbe();
        UtolsóJegyvásárló();
        Végigutazta();
        Bevétel();
        MegállókSzáma();
        UtolsóMegálló();
        Console.ReadLine();
    }

    public static void Adatokbe()
    {
        jegyek[0].sorszám = 1;
        jegyek[0].ülés = 1;
        jegyek[0].fel = 0;
        jegyek[0].le = 8;

        jegyek[1].sorszám = 2;
        jegyek[1].ülés = 2;
        jegyek[1].fel = 0;
        jegyek[1].le = 2;

        jegyek[2].sorszám = 3;
        jegyek[2].ülés = 3;
        jegyek[2].fel = 0;
        jegyek[2].le = 4;

        jegyek[3].sorszám = 4;
        jegyek[3].ülés = 2;
        jegyek[3].fel = 4;
        jegyek[3].le = 8;

        jegyek[4].sorszám = 5;
        jegyek[4].ülés = 3;
        jegyek[4].fel = 6;
        jegyek[4].le = 8;
    }

    public static void UtolsóJegyvásárló()
    {
        Console.WriteLine("Az utolsó jegyvásárló helye= " + Conversions.ToString(jegyek.Last().ülés));
        // For the last array entry, which runs from stop 6 to 8, this prints seat 3 and distance
        // 2.
        Console.WriteLine("   és az általa megtett út= " + Conversions.ToString(jegyek.Last().le - jegyek.Last().fel));
        Console.WriteLine();
    }

    public static void Végigutazta()
    {
        // With the loaded data only ticket 1, which runs from 0 to 8, qualifies.
        IEnumerable<int> végigutazók = from x in jegyek
                                       where x.le - x.fel == vonalhossz
                                       select x.sorszám;
        Console.Write("Az utat végigutazta= ");
        foreach (int sorszám in végigutazók)
        {
            Console.Write(Conversions.ToString(sorszám) + " ");
        }

        Console.WriteLine();
        Console.WriteLine();
    }

    public static void Bevétel()
    {
        // Each ticket costs Int(distance / 10 + 1) units of ár, so distances 0 to 9 cost one unit
        // and 10 to 19 cost two. Here every distance is below 10, so each ticket costs 71 and the
        // sum is 355.
        double bevétel = jegyek.Select(x => Conversion.Int((x.le - x.fel) / 10.0 + 1.0) * ár).Sum();
        Console.WriteLine("A társaság bevétele (Ft)= " + Conversions.ToString(bevétel));
        Console.WriteLine();
    }

    public static void MegállókSzáma()
    {
        IEnumerable<int> felszállások = from x in jegyek
                                        select x.fel;
        IEnumerable<int> leszállások = from x in jegyek
                                       select x.le;
        // Union drops duplicates, leaving stops 0, 2, 4, 6 and 8. Subtracting the two line ends
        // gives 3.
        int megállók = felszállások.Union(leszállások).Count() - 2;
        Console.WriteLine("A megállóhelyek száma= " + Conversions.ToString(megállók));
        Console.WriteLine();
    }

    public static void UtolsóMegálló()
    {
        // Here the drop-offs other than the terminus are 2 and 4, so the maximum is 4, and the
        // latest boarding is 6. The last stop is therefore 6, with 0 off and 1 on. If every ticket
        // ended at vonalhossz, Max would throw on the empty sequence.
        int utolsóLeszállás = jegyek.Where(x => x.le != vonalhossz).Select(x => x.le).Max();
        int utolsóFelszállás = jegyek.Select(x => x.fel).Max();
        int utolsóMegálló = Math.Max(utolsóLeszállás, utolsóFelszállás);
        int leszálltak = jegyek.Where(x => x.le == utolsóMegálló).Count();
        Console.WriteLine("Az utolsó megállóban leszállt (fő)= " + Conversions.ToString(leszálltak));
        int felszálltak = jegyek.Where(x => x.fel == utolsóMegálló).Count();
        Console.WriteLine("Az utolsó megállóban felszállt (fő)= " + Conversions.ToString(felszálltak));
    }

    public struct BuszJegy
    {
        public int sorszám;
        public int ülés;
        public int fel;
        public int le;
    }
}
