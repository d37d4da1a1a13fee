Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' Each test runs one Module1 routine on its fixed price data and compares the console output, line
''' by line, with the expected text.
''' </summary>
Public Class Module1Tests
    ' Runs one part of Module1 and returns what it printed, in lines.
    Private Shared Function Kimenet(rész As Action) As String()
        ' The saved writer is restored in Finally, so a failing routine still leaves the console
        ' usable.
        Dim eredeti = Console.Out
        Dim író As New StringWriter()
        ' With the invariant culture, decimals print with a dot, e.g. 282.4 rather than 282,4.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Console.SetOut(író)
        Try
            rész()
        Finally
            Console.SetOut(eredeti)
        End Try
        ' StringSplitOptions.None keeps empty entries, so output ending in two newlines yields the
        ' two trailing "" elements.
        Return író.ToString().Split({Environment.NewLine}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub AdatokKiírása()
        Assert.Equal({"Az adatok: 275 276 276 278 286 290 290 287 284 282 ", "", ""},
                     Kimenet(AddressOf Module1.AdatokKiírása))
    End Sub

    <Fact>
    Public Sub Aggregálás()
        ' The average is 2824 / 10 = 282.4.
        Assert.Equal({"Összesítő függvények", "Az adatok száma= 10", "Az adatok összege= 2824",
                      "Átlagos árfolyama= 282.4", "Legmagasabb árfolyam= 290", "Legalacsonyabb árfolyam= 275",
                      "Első adat= 275", "Utolsó adat= 282", "", ""},
                     Kimenet(AddressOf Module1.Aggregálás))
    End Sub

    <Fact>
    Public Sub Lekérdezés()
        ' The average is (286+290+290+287+284+282) / 6 = 1719 / 6 = 286.5.
        Assert.Equal({"A 280 Ft feletti értékek = 286 290 290 287 284 282 ",
                      "A 280 Ft feletti értékek száma= 6",
                      "A 280 Ft feletti értékek átlaga= 286.5",
                      "Az első 280 Ft feletti érték= 286", "", ""},
                     Kimenet(AddressOf Module1.Lekérdezés))
    End Sub

    <Fact>
    Public Sub Rendezés()
        Assert.Equal({"A 280 Ft fölötti árfolyamok növekvő sorban= 282 284 286 287 290 290 ", "", ""},
                     Kimenet(AddressOf Module1.Rendezés))
    End Sub

    <Fact>
    Public Sub Csoportosítás()
        ' The 275–278 prices fall in the 270 band, 282–287 in 280, and both 290s in 290.
        Assert.Equal({"Az adatok száma 10-es csoportokban:", "{ sávhatár = 270, Count = 4 }",
                      "{ sávhatár = 280, Count = 4 }", "{ sávhatár = 290, Count = 2 }", "", ""},
                     Kimenet(AddressOf Module1.Csoportosítás))
    End Sub
End Class
