Imports System.Diagnostics
Imports System.IO

Public Class StartTests
    ''' <summary>
    ''' Taken once per test instance in the same "dd.MM.yyyy" form that the program writes to
    ''' autodatum.
    ''' </summary>
    Private ReadOnly Heute As String = Date.Now.ToString("dd.MM.yyyy")

    Public Sub New()
        DatenNeu()
    End Sub

    Private Shared Sub Werte(ByVal Belegung As String, ByVal ParamArray Werte() As Object)
        Sql(Nutzdatei, "update gebwerte set " & Belegung & ";", Werte)
    End Sub

    ''' <summary>
    ''' The result reads "autotermin|autodatum|gebjed|timer|klmonitor", and a NULL field shows up as
    ''' an empty part.
    ''' </summary>
    Private Shared Function Gebwerte() As String
        Return Sql(Nutzdatei, "select autotermin, autodatum, gebjed, timer, klmonitor from gebwerte;")
    End Function

    ''' <summary>Startet geb.exe wie ein Benutzer, in der Umgebung des Testlaufs.</summary>
    Private Shared Function Programm() As Process
        ' Runs the built program under mono from the runner folder, so it reads the same Daten
        ' files that the test has just written.
        Return Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Ordner, "geb.exe") & """") With {.UseShellExecute = False})
    End Function

    ''' <summary>True, wenn geb nach Sekunden noch läuft, also den Monat zeigt.</summary>
    Private Shared Function LaeuftNoch(ByVal Sekunden As Integer) As Boolean
        Using geb As Process = Programm()
            ' An exit within the wait means the program ended without showing the month.
            If geb.WaitForExit(Sekunden * 1000) Then Return False
            ' The process is killed and waited for, so that it has released the data files before
            ' the next test rewrites them.
            geb.Kill()
            geb.WaitForExit()
            Return True
        End Using
    End Function

    <Fact>
    Public Sub Ohne_Terminanzeige_endet_das_Programm_sofort()
        Werte("autotermin = '0'")
        Assert.False(LaeuftNoch(10))
        ' Nothing is written, so the fresh defaults stay in place: no autodatum, gebjed 1, a timer
        ' of 30 seconds and klmonitor 0.
        Assert.Equal("0||1|30|0", Gebwerte())
    End Sub

    <Fact>
    Public Sub Einmal_taeglich_zeigt_nur_den_ersten_Start_des_Tages()
        ' A 100-second display keeps the first start running past the 10-second check.
        Werte("gebjed = '0', timer = '100'")
        Assert.True(LaeuftNoch(10))
        ' The first start stores today's date in autodatum, and that is what makes the second
        ' start on the same day end at once.
        Assert.Equal("1|" & Heute & "|0|100|0", Gebwerte())
        Assert.False(LaeuftNoch(10))
    End Sub

    <Fact>
    Public Sub Bei_jedem_Start_zeigt_auch_am_selben_Tag()
        ' autodatum is already today, yet gebjed 1 still shows the month.
        Werte("gebjed = '1', timer = '100', autodatum = @w0", Heute)
        Assert.True(LaeuftNoch(10))
    End Sub

    <Fact>
    Public Sub Die_Anzeigedauer_laeuft_ab_und_beendet_das_Programm()
        Werte("timer = '2'")
        Using geb As Process = Programm()
            ' With a 2-second timer the program has to end by itself well within 30 seconds.
            Assert.True(geb.WaitForExit(30000))
        End Using
        ' Gezeigt wurde der Monat: der Tag der Anzeige ist gespeichert.
        Assert.Equal("1|" & Heute & "|1|2|0", Gebwerte())
    End Sub

    <Fact>
    Public Sub Der_Countdown_beginnt_voll_und_haelt_bei_Klick_Menue_und_Wechsel()
        Dim Aktionen As New List(Of Action(Of FrmTerm)) From {
            Sub(f) KlickeZelle(f, f.Controls.OfType(Of Panel)().First().Name),
            Sub(f) f.EinstellungenToolStripMenuItem.PerformClick(),
            Sub(f) f.CBMonat.SelectedIndex = (f.CBMonat.SelectedIndex + 1) Mod 12,
            Sub(f) f.UPDJahr.Value += 1}
        For Each Aktion In Aktionen
            DatenNeu()
            ' The default instance is shown directly, because Monatsfenster would stop Timer1
            ' before these checks.
            Dim f As FrmTerm = Global.geb.My.MyProject.Forms.FrmTerm
            f.Show()
            Assert.True(f.Timer1.Enabled)
            ' The bar counts 100 units per second of timer, so the default of 30 seconds gives
            ' 3000 here and 42 seconds gives 4200 below.
            Assert.Equal(3000, f.ProgressBar1.Maximum)
            Assert.Equal(3000, f.ProgressBar1.Value)
            Aktion(f)
            Assert.False(f.Timer1.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub Ein_leerer_Zahlenwert_gilt_als_0_und_die_uebrigen_Werte_gelten()
        Werte("gebjed = NULL, timer = '42'")
        Dim f As FrmTerm = Nothing
        ' No message box is expected, and the NULL gebjed is stored back as 0 while the timer of
        ' 42 is kept.
        Assert.Null(Antwort(DialogResult.OK, Sub() f = Monatsfenster()))
        Assert.Equal(4200, f.ProgressBar1.Maximum)
        Assert.Equal("1|" & Heute & "|0|42|0", Gebwerte())
    End Sub

    <Fact>
    Public Sub Kleiner_Monitor_gibt_das_kleine_Fenster()
        For Each Name As String In {"A", "B", "C", "D"}
            ' Four entries on one day are more than a small cell can show at once.
            Eintrag(Name, "11.03.2027", "jährlich")
        Next
        Werte("klmonitor = '1'")
        Dim f As FrmTerm = Monatsfenster()
        ' klmonitor 1 gives a 1200×700 window with 150×100 cells; the default 0 gives 1605×1050
        ' with 200×150 cells.
        Assert.Equal(New Size(1200, 700), f.Size)
        Assert.Equal(New Size(150, 100), f.Controls.OfType(Of Panel)().First().Size)
        ' Der vierte Eintrag eines Tages liegt unter dem Rand der kleinen Zelle: sie rollt.
        Zeige(f, 3, 2027)
        Assert.True(DirectCast(f.Controls("11.03.2027"), Panel).AutoScroll)
        ' DatenNeu resets klmonitor to 0 and closes the window, so the next Monatsfenster call
        ' builds it anew.
        DatenNeu()
        f = Monatsfenster()
        Assert.Equal(New Size(1605, 1050), f.Size)
        Assert.Equal(New Size(200, 150), f.Controls.OfType(Of Panel)().First().Size)
    End Sub

    <Fact>
    Public Sub Einstellungen_zeigen_und_speichern_die_Werte()
        Werte("gebjed = '0', timer = '42', klmonitor = '1'")
        Monatsfenster().EinstellungenToolStripMenuItem.PerformClick()
        Dim e As FRMEinstellungen = Global.geb.My.MyProject.Forms.FRMEinstellungen
        ' The boxes map to the stored values: CHKeinaus to autotermin, RBjederStart to gebjed,
        ' DisplaySeconds to timer and CHKklein to klmonitor.
        Assert.True(e.CHKeinaus.Checked)
        Assert.False(e.RBjederStart.Checked)
        Assert.Equal(42D, e.DisplaySeconds.Value)
        Assert.True(e.CHKklein.Checked)
        e.RBjederStart.Checked = True
        e.DisplaySeconds.Value = 15
        e.CHKklein.Checked = False
        e.BTNSpeichern.PerformClick()
        ' Saving writes all four settings back at once and hides the form.
        Assert.Equal("1|" & Heute & "|1|15|0", Gebwerte())
        Assert.False(e.Visible)
    End Sub

    <Fact>
    Public Sub Einstellungen_legen_die_Zeile_in_leerer_Tabelle_an_und_melden_fehlende_Datei()
        Monatsfenster().EinstellungenToolStripMenuItem.PerformClick()
        Dim e As FRMEinstellungen = Global.geb.My.MyProject.Forms.FRMEinstellungen
        ' The row is deleted after the form has loaded it, so saving has to insert a new row
        ' instead of updating one.
        Sql(Nutzdatei, "delete from gebwerte;")
        e.CHKeinaus.Checked = False
        Assert.Equal("Neue Werte gespeichert!", Antwort(DialogResult.OK, Sub() e.BTNSpeichern.PerformClick()))
        ' The test expects autotermin 0 from the cleared box, an empty autodatum, gebjed 1 and a
        ' timer of 0 in the new row.
        Assert.Equal("0||1|0|0", Gebwerte())

        Monatsfenster().EinstellungenToolStripMenuItem.PerformClick()
        e = Global.geb.My.MyProject.Forms.FRMEinstellungen
        File.Delete(Nutzdatei)
        Assert.EndsWith("adrnutz.mdb' nicht gefunden!", Antwort(DialogResult.OK, Sub() e.BTNSpeichern.PerformClick()))
        ' The stub connection opens with FailIfMissing, so saving reports the missing file instead
        ' of creating an empty one.
        Assert.False(File.Exists(Nutzdatei))
    End Sub
End Class
