Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Teilen der Adressdatei mit einem Partner: ein echter FTP-Server (pyftpdlib) auf 127.0.0.1,
''' den jeder Test selbst startet und beendet.
''' </summary>
Public Class FtpTests
    Implements IDisposable

    ''' <summary>
    ''' The pyftpdlib process started for each test instance; Dispose kills it and waits for it to
    ''' exit before the root folder is deleted.
    ''' </summary>
    Private ReadOnly Server As Process
    ''' <summary>
    ''' A GUID gives each test instance its own FTP root, and its partner subfolder is the dbordner
    ''' written at the end of the constructor.
    ''' </summary>
    Private ReadOnly Wurzel As String = Path.Combine(Path.GetTempPath(), "geb-ftp-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Partnerdatei As String
    Private ReadOnly Port As Integer

    Public Sub New()
        DatenNeu()
        Directory.CreateDirectory(Path.Combine(Wurzel, "partner"))
        Partnerdatei = Path.Combine(Wurzel, "partner", "adrlist.mdb")
        ' Binding to port 0 lets the system pick a free loopback port, which is read back and
        ' released so that pyftpdlib can listen on it.
        Dim Frei As New TcpListener(IPAddress.Loopback, 0)
        Frei.Start()
        Port = CType(Frei.LocalEndpoint, IPEndPoint).Port
        Frei.Stop()
        ' -w gives the login write access, which the upload test needs, and the user and password
        ' match dbbenutzer and dbserverkw in the user file.
        Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d ""{1}"" -u geb -P geheim", Port, Wurzel)) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Standard error is redirected and read asynchronously by a handler that drops every line,
        ' so the server's log never fills the pipe and stalls it.
        AddHandler Server.ErrorDataReceived, Sub(s, e) Return
        Server.BeginErrorReadLine()
        ' A connection is attempted every 100 ms until the server accepts one; after 10 seconds
        ' the exception filter no longer matches, so the connect error escapes and the constructor
        ' fails.
        Dim Ende As Date = Date.Now.AddSeconds(10)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch When Date.Now < Ende
                Threading.Thread.Sleep(100)
            End Try
        Loop
        Sql(Nutzdatei, "update benutzer set dbteilen = '1', dbserver = @w0, dbbenutzer = 'geb', dbserverkw = 'geheim', dbordner = 'partner';", "127.0.0.1:" & Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
        Directory.Delete(Wurzel, True)
    End Sub

    ''' <summary>Nutzerladen, wie es außerhalb der Entwicklung läuft.</summary>
    Private Shared Sub Laden()
        ' The test expects DatenDB to become Ordner & "Daten\adrlist.mdb" afterwards, which is the
        ' file DatenNeu has just written.
        Anwendungspfad = Ordner
        Entwicklung = False
        Nutzerladen()
    End Sub

    ''' <summary>
    ''' Copies the fresh local file into the server's partner folder and adds one row only there;
    ''' the local file is dated one hour back and the partner copy one hour back plus Alter, so +30
    ''' minutes makes the partner copy the newer one and −30 minutes makes it 90 minutes old.
    ''' </summary>
    Private Sub PartnerdateiMitEintrag(ByVal Alter As TimeSpan)
        File.Copy(Adressdatei, Partnerdatei)
        Sql(Partnerdatei, "insert into Daten (name, geb, intervall) values ('Partner', '01.02.1970', 'Geb');")
        File.SetLastWriteTime(Adressdatei, Date.Now.AddHours(-1))
        File.SetLastWriteTime(Partnerdatei, Date.Now.AddHours(-1) + Alter)
    End Sub

    <Fact>
    Public Sub Neuere_Partnerdatei_ersetzt_die_lokale()
        PartnerdateiMitEintrag(TimeSpan.FromMinutes(30))
        Laden()
        ' The download replaces the local file, and the program keeps using the local path rather
        ' than the remote one.
        Assert.Equal(Ordner & "Daten\adrlist.mdb", DatenDB)
        Assert.Equal("Partner", Sql(Adressdatei, "select name from Daten;"))
    End Sub

    <Fact>
    Public Sub Aeltere_Partnerdatei_laesst_die_lokale_stehen()
        PartnerdateiMitEintrag(TimeSpan.FromMinutes(-30))
        Laden()
        ' The local Daten table stays empty, and Sql joins zero rows into "".
        Assert.Equal("", Sql(Adressdatei, "select name from Daten;"))
    End Sub

    <Fact>
    Public Sub Fehlende_Partnerdatei_wird_gemeldet_und_die_lokale_genutzt()
        ' No partner file exists on the server; the message box is answered with OK and its text
        ' is returned.
        Dim Meldung As String = Antwort(DialogResult.OK, AddressOf Laden)
        Assert.EndsWith(String.Format("Partnerdatenbank (ftp://127.0.0.1:{0}/partner/adrlist.mdb) auf dem Server fehlt!", Port), Meldung)
        Assert.Equal(Ordner & "Daten\adrlist.mdb", DatenDB)
        ' Ohne Server kommt schon beim ersten Start keine Anfrage zustande.
        Sql(Nutzdatei, "update benutzer set dbserver = '';")
        FtpReq = Nothing
        ' With dbserver empty the host part of the URL is empty, and the program still falls back
        ' to the local file.
        Assert.EndsWith("Partnerdatenbank (ftp:///partner/adrlist.mdb) auf dem Server fehlt!", Antwort(DialogResult.OK, AddressOf Laden))
        Assert.Equal(Ordner & "Daten\adrlist.mdb", DatenDB)
    End Sub

    <Fact>
    Public Sub Ohne_Datenbanknamen_wird_adrlist_geteilt()
        Sql(Nutzdatei, "update benutzer set dbname = '';")
        PartnerdateiMitEintrag(TimeSpan.FromMinutes(30))
        ' Antwort returns Nothing because no message box appeared, so the empty dbname still leads
        ' to adrlist.mdb being fetched.
        Assert.Null(Antwort(DialogResult.OK, AddressOf Laden))
        Assert.Equal("Partner", Sql(Adressdatei, "select name from Daten;"))
    End Sub

    <Fact>
    Public Sub Speichern_laedt_die_Adressdatei_hoch()
        Dim f As FrmTerm = Monatsfenster()
        ' Development mode is switched off only after the window is open, so that the save that
        ' follows is expected to upload the file.
        Entwicklung = False
        KlickeZelle(f, f.Controls.OfType(Of Panel)().First().Name)
        Terminfenster().tbTitel.Text = "Neu"
        Terminfenster().SaveButton.PerformClick()
        WarteAufSchliessen()
        ' The partner file did not exist before this test, so it is the upload that creates it
        ' with the saved row.
        Assert.Equal("Neu", Sql(Partnerdatei, "select name from Daten;"))
    End Sub
End Class
