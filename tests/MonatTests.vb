Imports System.Globalization

''' <summary>
''' Checks the month grid against the data files; the constructor gives each test fresh files and no
''' open forms.
''' </summary>
Public Class MonatTests
    Public Sub New()
        DatenNeu()
    End Sub

    ''' <summary>
    ''' Cell panels are named "dd.MM.yyyy", and the tests rely on their control order following the
    ''' calendar from the top-left cell.
    ''' </summary>
    Private Shared Function Zellen(ByVal f As FrmTerm) As List(Of String)
        Return f.Controls.OfType(Of Panel)().Select(Function(p) p.Name).ToList()
    End Function

    <Fact>
    Public Sub Start_zeigt_den_laufenden_Monat_in_42_Zellen()
        Dim f As FrmTerm = Monatsfenster()
        Dim Namen As List(Of String) = Zellen(f)
        ' 42 cells are six weeks of seven days, starting on a Monday.
        Assert.Equal(42, Namen.Count)
        Dim Erster As Date = Date.ParseExact(Namen(0), "dd.MM.yyyy", CultureInfo.InvariantCulture)
        Assert.Equal(DayOfWeek.Monday, Erster.DayOfWeek)
        For i As Integer = 0 To 41
            Assert.Equal(Erster.AddDays(i).ToString("dd.MM.yyyy", CultureInfo.InvariantCulture), Namen(i))
            ' Samstag und Sonntag, sonst nur ein Feiertag, dessen Name hinter dem Datum steht
            Dim Markiert As Boolean = i Mod 7 >= 5 OrElse Datumslabel(f, Namen(i)).Text.Length > 10
            ' A bare date label is exactly 10 characters long, so a longer text carries a day's
            ' name; columns 5 and 6 of each week are Saturday and Sunday.
            Assert.Equal(Markiert, f.Controls(Namen(i)).BackColor = Color.Wheat)
        Next
        Assert.Contains(Date.Today.ToString("dd.MM.yyyy", CultureInfo.InvariantCulture), Namen)
        ' The label of the first day of the shown month is expected to be Orange.
        Assert.Equal(Color.Orange, Datumslabel(f, "01" & Date.Today.ToString(".MM.yyyy", CultureInfo.InvariantCulture)).BackColor)
    End Sub

    <Fact>
    Public Sub Eintraege_landen_in_den_Zellen_ihrer_Regel()
        ' March 2027 begins on a Monday, so its grid runs from 01.03.2027 to 11.04.2027, and the
        ' expected list below follows from that range.
        Eintrag("Treffen", "10.03.2027", "2027", endtag:="12", uhrzeit:="14:30")
        ' A one-off entry for 2026 must not appear in 2027.
        Eintrag("Vorjahr", "10.03.2026", "2026")
        Eintrag("Anna", "15.03.1980", "Geb")
        Eintrag("Urlaub", "20.03.2020", "jährlich", endtag:="21")
        ' The test expects Opa (1970, turning 57) in the grid and not Kind (2000, turning 27).
        Eintrag("Opa", "05.03.1970", "ab50")
        Eintrag("Kind", "06.03.2000", "ab50")
        ' The monthly entry shows on 03.03 and on 03.04, which lies in the grid's April tail; the
        ' quarterly one dated 08.01 shows on 08.04 but not on 08.03.
        Eintrag("Miete", "03.01.2027", "monatlich")
        Eintrag("Steuer", "08.01.2027", "vierteljährlich")
        ' An unreadable date must be skipped without breaking the rest of the drawing.
        Eintrag("Kaputt", "xx.03.2027", "jährlich")
        Dim f As FrmTerm = Monatsfenster()
        Zeige(f, 3, 2027)
        Dim Erwartet As String() = {
            "10.03.2027: Treffen (14:30)", "11.03.2027: Treffen (14:30)", "12.03.2027: Treffen (14:30)",
            "15.03.2027: Anna (1980)", "20.03.2027: Urlaub", "21.03.2027: Urlaub", "05.03.2027: Opa (1970)",
            "03.03.2027: Miete", "03.04.2027: Miete", "08.04.2027: Steuer"}
        ' Both lists are sorted because the order of the buttons within the controls is not part
        ' of the test.
        Assert.Equal(Erwartet.OrderBy(Function(s) s), Knoepfe(f).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub Monats_und_Jahreswechsel_zeichnen_die_Zellen_neu()
        Eintrag("Bernd", "02.01.1990", "Geb")
        Dim f As FrmTerm = Monatsfenster()
        Zeige(f, 1, 2027)
        Dim Namen As List(Of String) = Zellen(f)
        ' 01.01.2027 is a Friday, so the grid starts four days earlier in December 2026 and its
        ' 42nd cell is 07.02.2027.
        Assert.Equal("28.12.2026", Namen(0))
        Assert.Equal("01.01.2027", Namen(4))
        Assert.Equal("07.02.2027", Namen(41))
        ' Days from a neighbouring month get PaleGoldenrod labels.
        Assert.Equal(Color.PaleGoldenrod, Datumslabel(f, "31.12.2026").BackColor)
        Assert.Equal({"02.01.2027: Bernd (1990)"}, Knoepfe(f))

        Zeige(f, 12, 2027)
        Namen = Zellen(f)
        ' 01.12.2027 is a Wednesday (index 2), so the grid starts on 29.11.2027 and ends 41 days
        ' later on 09.01.2028.
        Assert.Equal("29.11.2027", Namen(0))
        Assert.Equal("01.12.2027", Namen(2))
        Assert.Equal("09.01.2028", Namen(41))
        ' The birthday appears in the January tail of the December grid with the year of that
        ' cell, 2028.
        Assert.Equal({"02.01.2028: Bernd (1990)"}, Knoepfe(f))
    End Sub

    <Fact>
    Public Sub Sondertage_zweier_Jahre_stehen_in_ihren_Zellen()
        Dim f As FrmTerm = Monatsfenster()
        Zeige(f, 5, 2026)
        Dim Erwartet As New Dictionary(Of String, String) From {
            {"01.05.2026", "1. Mai"}, {"14.05.2026", "Himmelfahrt"}, {"24.05.2026", "Pfingsten"}, {"04.06.2026", "Fronleichnam"}}
        For Each Tag In Erwartet
            Dim Beschriftung As Label = Datumslabel(f, Tag.Key)
            Assert.Equal(Tag.Key & " " & Tag.Value, Beschriftung.Text)
            ' A named holiday gets a SaddleBrown label and a Wheat panel, as on weekends.
            Assert.Equal(Color.SaddleBrown, Beschriftung.BackColor)
            Assert.Equal(Color.Wheat, f.Controls(Tag.Key).BackColor)
        Next
        ' A day without a name keeps the bare 10-character date.
        Assert.Equal("13.05.2026", Datumslabel(f, "13.05.2026").Text)

        ' Movable days are checked in a second year, where Easter Sunday falls on 16.04.2028.
        Zeige(f, 4, 2028)
        Assert.Equal("09.04.2028 Palmsonntag", Datumslabel(f, "09.04.2028").Text)
        Assert.Equal("16.04.2028 Ostersonntag", Datumslabel(f, "16.04.2028").Text)
        Zeige(f, 2, 2028)
        Dim Valentin As Label = Datumslabel(f, "14.02.2028")
        Assert.Equal("14.02.2028 Valentinstag", Valentin.Text)
        Assert.Equal(Color.Orange, Valentin.BackColor)
        ' Valentinstag is named in its label but is expected to stay Orange and not to mark its
        ' panel Wheat.
        Assert.NotEqual(Color.Wheat, f.Controls("14.02.2028").BackColor)
        Zeige(f, 10, 2028)
        Assert.Equal("03.10.2028 Einheitstag", Datumslabel(f, "03.10.2028").Text)
        Assert.Equal("31.10.2028 Reformationstag", Datumslabel(f, "31.10.2028").Text)
        Assert.Equal(Color.Wheat, f.Controls("31.10.2028").BackColor)
    End Sub
End Class
