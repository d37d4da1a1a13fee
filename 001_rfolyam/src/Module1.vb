''' <summary>
''' Prints a fixed series of ten integer rates, then reports LINQ aggregates, a filtered query, a
''' sorted query and a ten-wide grouping over it, in the order Main calls them. Every routine only
''' reads the shared euro array and writes to the console, and Main then waits for Enter.
''' </summary>
Module Module1
    Dim euro() As Integer = {275, 276, 276, 278, 286, 290, 290, 287, 284, 282}

    Sub Main()
        AdatokKiírása()
        Aggregálás()
        Lekérdezés()
        Rendezés()
        Csoportosítás()
        Console.ReadLine()
    End Sub

    Sub AdatokKiírása()
        Console.Write("Az adatok: ")
        For Each elem As Integer In euro
            Console.Write(elem & " ")
        Next
        Console.WriteLine()
        Console.WriteLine()
    End Sub

    Sub Aggregálás()
        Console.WriteLine("Összesítő függvények")
        Console.WriteLine("Az adatok száma= " & euro.Count)
        Console.WriteLine("Az adatok összege= " & euro.Sum)
        ' Average yields a Double: 2824 / 10 gives 282.4.
        Console.WriteLine("Átlagos árfolyama= " & euro.Average)
        Console.WriteLine("Legmagasabb árfolyam= " & euro.Max)
        Console.WriteLine("Legalacsonyabb árfolyam= " & euro.Min)
        Console.WriteLine("Első adat= " & euro.First)
        Console.WriteLine("Utolsó adat= " & euro.Last)
        Console.WriteLine()
    End Sub

    Sub Lekérdezés()
        Dim lista = From x In euro Where x > 280 Select x

        Console.Write("A 280 Ft feletti értékek = ")
        For Each elem In lista
            Console.Write(elem & " ")
        Next
        Console.WriteLine()

        Console.Write("A 280 Ft feletti értékek száma= ")
        ' Re-runs the filter; six values exceed 280, averaging 1719 / 6 = 286.5. Average and First
        ' throw if none match.
        Console.WriteLine((From x In euro Where x > 280 Select x).Count)

        Console.Write("A 280 Ft feletti értékek átlaga= ")
        Console.WriteLine((From x In euro Where x > 280 Select x).Average)

        Console.Write("Az első 280 Ft feletti érték= ")
        Console.WriteLine((From x In euro Where x > 280 Select x).First)
        Console.WriteLine()
    End Sub

    Sub Rendezés()
        Console.Write("A 280 Ft fölötti árfolyamok növekvő sorban= ")
        ' Prints 282 284 286 287 290 290.
        Dim rendez = From x In euro Where x > 280 Order By x Select x
        For Each elem In rendez
            Console.Write(elem & " ")
        Next
        Console.WriteLine()
        Console.WriteLine()
    End Sub

    Sub Csoportosítás()
        Console.WriteLine("Az adatok száma 10-es csoportokban:")
        ' Int floors x / 10, giving bands 270, 280 and 290 with counts 4, 4 and 2, in order of
        ' first occurrence.
        Dim csop = From x In euro Group By kulcs = Int(x / 10) Into Group Select sávhatár = 10 * kulcs,
            Count = Group.Count
        For Each elem In csop
            Console.WriteLine(elem)
        Next
        Console.WriteLine()
    End Sub

End Module
