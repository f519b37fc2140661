''' <summary>
''' Drives the appointment form from the March 2027 month grid and checks both the rows written to
''' the address file and the buttons drawn in the cells. Each test starts from fresh data files, may
''' add rows with Eintrag, and only then calls Starte, because the window reads the entries when it
''' is shown. Cells, grid rows and buttons are operated through the Bedienung helpers, and message
''' boxes are answered through Antwort. Speichern waits until the appointment form has closed
''' itself, so that the assertions read the files and cells only after the save and the redraw.
''' </summary>
Public Class TerminTests
    ''' <summary>
    ''' Set by Starte and used by every test after it.
    ''' </summary>
    Private f As FrmTerm

    Public Sub New()
        DatenNeu()
    End Sub

    ''' <summary>Der März 2027 im Monatsfenster, mit den Einträgen, die der Test bis dahin geschrieben hat.</summary>
    Private Sub Starte()
        f = Monatsfenster()
        Zeige(f, 3, 2027)
    End Sub

    Private Shared Function Daten(ByVal Spalten As String) As String
        ' "index" is quoted because it is an SQLite keyword; sorting on it returns the rows in the
        ' order they were inserted.
        Return Sql(Adressdatei, "select " & Spalten & " from Daten order by ""index"";")
    End Function

    Private Sub Speichern()
        Terminfenster().SaveButton.PerformClick()
        WarteAufSchliessen()
    End Sub

    <Fact>
    Public Sub Neuer_Termin_und_neuer_Geburtstag_werden_gespeichert_und_gezeigt()
        Starte()
        ' Clicking an empty cell opens a new appointment dated to that cell.
        KlickeZelle(f, "10.03.2027")
        Dim t As AppointmentForm = Terminfenster()
        t.tbTitel.Text = "Zahnarzt"
        t.tbZusatz.Text = "Kontrolle"
        t.TBTelefon.Text = "030123"
        t.tbUhrzeit.Text = "09:15"
        t.RBjährlich.Checked = True
        ' Row 1 of the colour grid is stored as Blue, and row 1 of the list grid as listenindex 2.
        KlickeZeile(t.DGVFarben, 1)
        Speichern()

        KlickeZelle(f, "15.03.2027")
        t = Terminfenster()
        t.tbTitel.Text = "Oma"
        t.optGeburtstag.Checked = True
        t.tbgebjahr.Text = "1950"
        ' For a birthday the date takes the birth year (15.03.1950), and the ab50 box turns the
        ' stored interval into "ab50".
        t.CHKab50.Checked = True
        KlickeZeile(t.DGVListen, 1)
        Speichern()

        ' Oma's colour was never chosen and is expected to be stored as "Control".
        Assert.Equal("Zahnarzt|Kontrolle|030123|10.03.2027|jährlich|1|09:15||Blue" & vbLf & "Oma|||15.03.1950|ab50|2|||Control",
                     Daten("name, zusatz, tel1, geb, intervall, listenindex, uhrzeit, endtag, farbcode"))
        Assert.Equal({"10.03.2027: Zahnarzt (09:15)", "15.03.2027: Oma (1950)"}, Knoepfe(f).OrderBy(Function(s) s))
        Assert.Equal(Color.Blue, Knopf(f, "10.03.2027").BackColor)
    End Sub

    <Fact>
    Public Sub Der_Bis_Tag_macht_einen_mehrtaegigen_Termin()
        Starte()
        KlickeZelle(f, "10.03.2027")
        Terminfenster().tbTitel.Text = "Messe"
        ' Setting the end day turns the interval into the year, "2027", with endtag 12, so the
        ' entry fills 10 to 12 March.
        Terminfenster().UPDBis.Value = 12
        Speichern()
        Assert.Equal("10.03.2027|2027|12", Daten("geb, intervall, endtag"))
        Assert.Equal({"10.03.2027: Messe", "11.03.2027: Messe", "12.03.2027: Messe"}, Knoepfe(f).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub Aendern_laedt_den_Eintrag_und_behaelt_seine_Liste()
        Eintrag("Anna", "15.03.1980", "Geb", farbcode:="Red", listenindex:=2)
        Starte()
        ' Clicking an entry's button opens the form filled from that row.
        Knopf(f, "15.03.2027").PerformClick()
        Dim t As AppointmentForm = Terminfenster()
        Assert.Equal("Anna", t.tbTitel.Text)
        Assert.True(t.optGeburtstag.Checked)
        Assert.Equal("1980", t.tbgebjahr.Text)
        Assert.Equal(Color.Red, t.LBLFarbcode.BackColor)
        t.tbTitel.Text = "Anna B"
        KlickeZeile(t.DGVFarben, 2)
        Speichern()
        ' The list index 2 is kept even though it was never touched on the form.
        Assert.Equal("Anna B|15.03.1980|Geb|2|Green", Daten("name, geb, intervall, listenindex, farbcode"))
        Assert.Equal("Anna B (1980)", Knopf(f, "15.03.2027").Text)
        Assert.Equal(Color.Green, Knopf(f, "15.03.2027").BackColor)
    End Sub

    <Fact>
    Public Sub Ausblenden_und_Loeschen_nehmen_den_Knopf_aus_der_Zelle()
        Eintrag("Kurs", "11.03.2027", "jährlich")
        Eintrag("Sport", "12.03.2027", "jährlich")
        Starte()
        Knopf(f, "11.03.2027").PerformClick()
        ' Hiding the entry names it by day and month only ('11.03. Kurs') and sets its interval to
        ' 0, while the row itself stays.
        Dim Ausblenden As String = Antwort(DialogResult.Yes, Sub() Terminfenster().CMDlöschen.PerformClick())
        WarteAufSchliessen()
        Knopf(f, "12.03.2027").PerformClick()
        ' Deleting the entry names it with its full date ('12.03.2027 Sport') and removes the row.
        Dim Loeschen As String = Antwort(DialogResult.Yes, Sub() Terminfenster().CMDKill.PerformClick())
        WarteAufSchliessen()
        Assert.Contains("'11.03. Kurs'", Ausblenden)
        Assert.Contains("'12.03.2027 Sport'", Loeschen)
        Assert.Equal("Kurs|0", Daten("name, intervall"))
        Assert.Empty(Knoepfe(f))
        ' Ein ausgeblendeter Eintrag bleibt auch beim Neuzeichnen draußen.
        Zeige(f, 4, 2027)
        Zeige(f, 3, 2027)
        Assert.Empty(Knoepfe(f))
    End Sub

    <Fact>
    Public Sub Farbname_wird_gespeichert_und_auf_gleichartige_Eintraege_uebertragen()
        Eintrag("Kurs", "11.03.2027", "jährlich", farbcode:="Red")
        Eintrag("Chor", "20.03.2027", "jährlich", farbcode:="Yellow")
        Eintrag("Anna", "15.03.1980", "Geb", farbcode:="Red")
        Starte()
        Knopf(f, "11.03.2027").PerformClick()
        Dim t As AppointmentForm = Terminfenster()
        KlickeZeile(t.DGVFarben, 2)
        ' The button that saves a colour name stays disabled until a name has been typed.
        Assert.False(t.BTNFarbspeich.Enabled)
        t.TBFarbkennung.Text = "Sport"
        Dim Frage As String = Antwort(DialogResult.Yes, Sub() t.BTNFarbspeich.PerformClick())
        Assert.Contains("'Green'", Frage)
        Assert.Equal("Sport", t.DGVFarben(0, 2).Value)
        ' Grid row 2 corresponds to Farbwerte ID 3.
        Assert.Equal("3|Sport|Green", Sql(Nutzdatei, "select ID, titel, farbe from Farbwerte where ID = 3;"))
        ' Chor shares Kurs's interval "jährlich" and takes Green even though it was Yellow, while
        ' the birthday Anna keeps Red.
        Assert.Equal("Kurs|Green" & vbLf & "Chor|Green" & vbLf & "Anna|Red", Daten("name, farbcode"))
    End Sub

    <Fact>
    Public Sub Schnellinfo_zeigt_Zusatz_Strasse_Ort_und_Telefon()
        Eintrag("Kurs", "11.03.2027", "jährlich", zusatz:="Raum 4")
        ' This update has no where clause and runs while Kurs is the only row, so Leer is added
        ' afterwards with no address.
        Sql(Adressdatei, "update Daten set str = 'Hauptstr. 1', ort = 'Berlin', tel1 = '030123';")
        Eintrag("Leer", "12.03.2027", "jährlich")
        Starte()
        ' A mouse move over an entry with no extra data leaves the quick info hidden.
        Ereignis(Knopf(f, "12.03.2027"), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.False(f.RTBQuickinfo.Visible)
        Ereignis(Knopf(f, "11.03.2027"), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.True(f.RTBQuickinfo.Visible)
        ' The quick info shows the extra text, street, town and phone number, one per line, in
        ' that order.
        Assert.Equal({"Raum 4", "Hauptstr. 1", "Berlin", "030123"}, f.RTBQuickinfo.Lines)
    End Sub

    <Fact>
    Public Sub Titel_mit_Sonderzeichen_und_falsche_Zeit_werden_gemeldet()
        Starte()
        KlickeZelle(f, "10.03.2027")
        Dim t As AppointmentForm = Terminfenster()
        t.tbUhrzeit.Text = "930"
        ' "930" has no separator and is rejected when the field is left.
        Assert.Equal("Zeitformat falsch!", Antwort(DialogResult.OK, Sub() Ereignis(t.tbUhrzeit, "OnLeave", EventArgs.Empty)))
        t.tbUhrzeit.Text = "09.30"
        Ereignis(t.tbUhrzeit, "OnLeave", EventArgs.Empty)
        ' A dot between hours and minutes is rewritten to a colon.
        Assert.Equal("09:30", t.tbUhrzeit.Text)
        t.tbTitel.Text = "Treffen: Verein"
        Assert.Equal("Unerlaubte Zeichen im Titel (',' ':' '*')", Antwort(DialogResult.OK, Sub() t.SaveButton.PerformClick()))
        ' Because of the colon in the title the save is refused, so neither a row nor a button is
        ' added.
        Assert.Equal("", Daten("name"))
        Assert.Empty(Knoepfe(f))
    End Sub
End Class
