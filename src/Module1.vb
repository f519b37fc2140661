''' <summary>
''' Holds the application's shared state as public module fields and the routines that load and save
''' it. Nutzerladen reads user and display settings from the settings database adrnutz.mdb under
''' Anwendungspfad. When sharing is enabled, it refreshes the shared address database from an FTP
''' server if the server copy is newer, and it finally sets DatenDB to the address database to use.
''' DatumSpeichern writes the display settings back, and NutzDBhochladen sends the local address
''' database to the FTP location built from the fields Nutzerladen loaded, so Nutzerladen has to run
''' first. Both database routines share the single connection con and command cmd, so they must not
''' run at the same time.
''' </summary>
Module Module1
    Public Index As Integer
    Public Counter As Integer
    Public Total As Integer
    Public Slot As Integer
    Public Offset As Integer
    ''' <summary>
    ''' Installation folder prefix; every path is built by appending "Daten\" or "Temp" directly, so
    ''' it has to end with a path separator and be set before any routine here runs.
    ''' </summary>
    Public Anwendungspfad As String
    Public autoDatum As String
    Public gebTag, gebMonat, gebJahr As String
    Public Merkname As String
    Public Merkgeb As String
    Public Lesedatum As String
    Public gebJed As Integer
    Public Timer As Integer
    Public autoTermin As Integer
    Public Autogeb As Integer
    ''' <summary>
    ''' Full path of the address database chosen at the end of Nutzerladen: the file named in
    ''' nutzDBName if present, otherwise Daten\adrlist.mdb.
    ''' </summary>
    Public DatenDB As String
    Public merkZusatz As String
    Public merkDatum As String
    Public Geburtsjahr As String
    Public lstArt As String
    Public ganzJahr As String
    ''' <summary>
    ''' When True, Nutzerladen skips the FTP comparison and download entirely and only picks the
    ''' local database.
    ''' </summary>
    Public Entwicklung As Boolean
    Public ltztDay As Integer
    Public ltztdayvorher As Integer
    Public ltztdaynachher As Integer
    Public aktTag As Integer
    Public aktMonat As Integer
    Public endMonat As Integer
    Public endTag As String
    Public aktJahr As String
    Public Aktindex As Integer
    Public aktButton As String
    'Timer
    Public aktListenindex As String
    Public TermListenindex As String
    Public DatNeu As Boolean
    Public Panelname As String
    'Variablen Feiertage
    Public Ostermonat, Ostertag, Palmtag As Integer
    Public Pfingstmonat, Pfingsttag As Integer, zweiStTag, zweiStMonat As String
    Public Himmelfahrtstag As Integer, ersterMai As String
    Public Himmelfahrt As String
    Public OstSonnt As String
    Public Ostersonntag As String
    Public Palmsonntag As String
    Public Pfingsten As String
    Public Fronleichnam As String
    Public Einheitstag As String
    Public Reformationstag As String
    Public Allerheiligen As String
    Public Weihnacht As String
    Public Neujahr As String
    Public Valentinstag As String
    Public heute As String
    ''' <summary>
    ''' Only the string "1" turns on server synchronisation in Nutzerladen; any other value leaves
    ''' the local file untouched.
    ''' </summary>
    Public nutzDBteilen As String
    ''' <summary>
    ''' Loaded with the .mdb extension already appended, so it serves directly as the file name for
    ''' the local copy and the FTP path.
    ''' </summary>
    Public nutzDBName As String
    Public nutzDBServer As String
    Public nutzDBserverKW As String
    Public nutzDBVerschl As String
    Public nutzDBPort As String
    Public nutzDBOrdner As String
    Public nutzDBBenutzer As String
    ''' <summary>
    ''' Connection and command reused by both database routines; each reassigns the connection
    ''' string, opens the connection and closes it within the call.
    ''' </summary>
    Public con As New OleDb.OleDbConnection
    Public cmd As New OleDb.OleDbCommand
    ''' <summary>
    ''' OleDb allows only one open reader per connection, which is why each routine closes reader
    ''' before running the next statement on cmd.
    ''' </summary>
    Public reader As OleDb.OleDbDataReader
    Public Monate(11) As String
    Public Tage(9) As String
    Public FTP_SERVER As String
    Public FTP_USERID As String
    Public FTP_PASSWORT As String
    Public FTP_ORDNER As String
    Public FtpReq As Net.FtpWebRequest
    Public FtpResp As Net.FtpWebResponse
    Public FTPPfad As String
    Public DateValue As DateTime
    Public Fehler As Boolean
    Public CurDatum As String
    Public klMonitor As String
    Public Programmordner As String
    Public Jahr As Integer
    Public sender As Object
    ''' <summary>
    ''' Persists autoDatum, gebJed, Timer, lstArt and ganzJahr to gebwerte: inserts a row when the
    ''' table is empty, otherwise updates. Numbers are written as strings and Nothing strings as
    ''' empty strings. Errors from the insert or update are shown and swallowed, while errors while
    ''' opening or reading propagate to the caller.
    ''' </summary>
    Public Sub DatumSpeichern()
        Dim row As Integer
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Anwendungspfad & "Daten\adrnutz.mdb"
        cmd.CommandText = "select * from gebwerte"
        con.Open()
        cmd.Connection = con
        ' The reader only tests whether gebwerte has any row; it is closed in both branches before
        ' cmd is reused.
        reader = cmd.ExecuteReader()
        If reader.HasRows = False Then
            reader.Close()
            Try
                ' OleDb binds ? placeholders by position, so the order of the AddWithValue calls
                ' must match the column list; the parameter names play no part in matching.
                cmd.CommandText = "insert into gebwerte (autodatum, gebjed, timer,lstart, ganzjahr) values (?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@autodatum", If(autoDatum, ""))
                cmd.Parameters.AddWithValue("@gebjed", CStr(gebJed))
                cmd.Parameters.AddWithValue("@timer", CStr(Timer))
                cmd.Parameters.AddWithValue("@lstart", If(lstArt, ""))
                cmd.Parameters.AddWithValue("@ganzjahr", If(ganzJahr, ""))
                row = cmd.ExecuteNonQuery()
                MessageBox.Show("Neue Werte gespeichert!")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            reader.Close()
            Try
                ' The statement has no WHERE clause, so every row in gebwerte receives the same
                ' values.
                cmd.CommandText = "update gebwerte set autodatum = ?, gebjed = ?, timer = ?, lstart = ?, ganzjahr = ? "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@autodatum", If(autoDatum, ""))
                cmd.Parameters.AddWithValue("@gebjed", CStr(gebJed))
                cmd.Parameters.AddWithValue("@timer", CStr(Timer))
                cmd.Parameters.AddWithValue("@lstart", If(lstArt, ""))
                cmd.Parameters.AddWithValue("@ganzjahr", If(ganzJahr, ""))
                row = cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' Cleared so a later statement on the shared cmd does not inherit these five parameters.
        cmd.Parameters.Clear()
        con.Close()
    End Sub
    ''' <summary>
    ''' Must be called before Monate or Tage are read; both arrays hold Nothing until then.
    ''' </summary>
    Public Sub Monate_bestimmen()
        Monate(0) = "Januar"
        Monate(1) = "Februar"
        Monate(2) = "März"
        Monate(3) = "April"
        Monate(4) = "Mai"
        Monate(5) = "Juni"
        Monate(6) = "Juli"
        Monate(7) = "August"
        Monate(8) = "September"
        Monate(9) = "Oktober"
        Monate(10) = "November"
        Monate(11) = "Dezember"

        ' Tage runs Monday to Sunday and then repeats Monday to Wednesday in indices 7 to 9, so an
        ' index up to three past Sunday still yields a name.
        Tage(0) = "Montag"
        Tage(1) = "Dienstag"
        Tage(2) = "Mittwoch"
        Tage(3) = "Donnerstag"
        Tage(4) = "Freitag"
        Tage(5) = "Samstag"
        Tage(6) = "Sonntag"
        Tage(7) = "Montag"
        Tage(8) = "Dienstag"
        Tage(9) = "Mittwoch"
    End Sub
    ''' <summary>
    ''' The name comes from the current culture's full weekday format, not from Tage, so its
    ''' language follows the system settings.
    ''' </summary>
    Public Function GetWochentag(ByVal datevalue As DateTime) As String
        GetWochentag = datevalue.ToString("dddd")
    End Function
    ''' <summary>
    ''' Returns a Date, the last day of the given month, because day 0 of the next month rolls back
    ''' one day. For a February date in a leap year, DateSerial(year, 3, 0) gives February 29; for
    ''' December, month 13 rolls into January of the next year and day 0 gives December 31.
    ''' </summary>
    Public Function DaysInMonth(ByVal datum As Date) As Date
        Return DateSerial(Year(datum), Month(datum) + 1, 0)
    End Function
    ''' <summary>
    ''' Loads user settings from benutzer and display settings from gebwerte, optionally refreshes
    ''' the shared address database from FTP, and sets DatenDB. If a table has several rows, the
    ''' values of the last row read remain.
    ''' </summary>
    Public Sub Nutzerladen()
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Anwendungspfad & "Daten\adrnutz.mdb"
        con.Open()
        cmd.Connection = con
        cmd.CommandText = "select * from benutzer"
        reader = cmd.ExecuteReader()
        Try
            While reader.Read()
                ' A NULL column comes back as DBNull, whose ToString is an empty string, so a NULL
                ' dbteilen yields an empty string here.
                If Not reader("dbteilen") Is Nothing Then
                    nutzDBteilen = reader("dbteilen").ToString
                Else
                    nutzDBteilen = "0"
                End If
                ' An empty dbname falls back to adrlist.mdb; otherwise the extension is appended,
                ' e.g. "verein" becomes "verein.mdb".
                If reader("dbname").ToString <> "" Then
                    nutzDBName = reader("dbname").ToString & ".mdb"
                Else
                    nutzDBName = "adrlist.mdb"
                End If
                If Not reader("dbserver") Is Nothing Then
                    nutzDBServer = reader("dbserver").ToString
                Else
                    nutzDBServer = ""
                End If
                If Not reader("dbserverkw") Is Nothing Then
                    nutzDBserverKW = reader("dbserverkw").ToString
                Else
                    nutzDBserverKW = ""
                End If
                If Not reader("dbschlüss") Is Nothing Then
                    nutzDBVerschl = reader("dbschlüss").ToString
                Else
                    nutzDBVerschl = ""
                End If
                If Not reader("dbport") Is Nothing Then
                    nutzDBPort = reader("dbport").ToString
                Else
                    nutzDBPort = ""
                End If
                If Not reader("dbbenutzer") Is Nothing Then
                    nutzDBBenutzer = reader("dbbenutzer").ToString
                Else
                    nutzDBBenutzer = ""
                End If
                If Not reader("dbordner") Is Nothing Then
                    nutzDBOrdner = reader("dbordner").ToString
                Else
                    nutzDBOrdner = ""
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        reader.Close()
        cmd.CommandText = "select * from gebwerte"
        reader = cmd.ExecuteReader()
        Try
            While reader.Read()
                ' Numeric columns are checked with IsDBNull before CInt, so NULL becomes 0; a
                ' non-numeric text value makes CInt throw, which ends the loop in the Catch.
                If Not IsDBNull(reader("autotermin")) Then
                    autoTermin = CInt(reader("autotermin").ToString)
                Else
                    autoTermin = 0
                End If
                If Not reader("autodatum") Is Nothing Then
                    autoDatum = reader("autodatum").ToString
                Else
                    autoDatum = "0"
                End If
                If Not IsDBNull(reader("gebjed")) Then
                    gebJed = CInt(reader("gebjed").ToString)
                Else
                    gebJed = 0
                End If
                If Not IsDBNull(reader("timer")) Then
                    Timer = CInt(reader("timer").ToString)
                Else
                    Timer = 0
                End If
                If Not reader("lstart") Is Nothing Then
                    lstArt = reader("lstart").ToString
                Else
                    lstArt = "0"
                End If
                If Not reader("ganzjahr") Is Nothing Then
                    ganzJahr = reader("ganzjahr").ToString
                Else
                    ganzJahr = "0"
                End If
                ' No NULL check here; a NULL klmonitor gives an empty string through
                ' DBNull.ToString.
                klMonitor = reader("klmonitor").ToString
            End While
            reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        con.Close()
        ' Synchronisation runs only outside development mode and with dbteilen equal to "1";
        ' otherwise control falls through to DatenbankPruefen.
        If Entwicklung = False Then

            If nutzDBteilen = "1" Then
                Dim mtime As Date
                'Startdatum holen
                If System.IO.File.Exists(Anwendungspfad & "Daten\" & nutzDBName) Then
                    mtime = System.IO.File.GetLastWriteTime(Anwendungspfad & "Daten\" & nutzDBName)
                Else
                    mtime = CDate("01.01.1900")
                End If
                If nutzDBName.Length = 0 Then
                    MessageBox.Show("Sie haben angegeben, dass Sie Ihre Datenbank mit jemand teilen wollen. Es ist aber kein Datenbankname " & vbCrLf & "                                     gespeichert (Einstellungen/Datenbank teilen).", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                FTP_USERID = nutzDBBenutzer
                FTP_PASSWORT = nutzDBserverKW
                FTPPfad = "ftp://" & nutzDBServer & "/" & nutzDBOrdner & "/" & nutzDBName
                If Not System.IO.Directory.Exists(Anwendungspfad & "Temp") Then
                    System.IO.Directory.CreateDirectory(Anwendungspfad & "Temp")
                End If
                'Modify Date prüfen
                ' Get the FtpWebRequest.
                Dim Datum As DateTime
                Try
                    FtpReq = System.Net.WebRequest.Create(FTPPfad)

                    ' Log on to the server
                    With FtpReq
                        .Credentials = New System.Net.NetworkCredential(FTP_USERID, FTP_PASSWORT)
                        ' Only the later Method assignment takes effect, so the request asks for
                        ' the remote file's timestamp, which the response reports in LastModified.
                        .Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails
                        .KeepAlive = True
                        .Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp
                    End With

                    FtpResp = FtpReq.GetResponse

                    Datum = FtpResp.LastModified
                    FtpResp.Close()
                Catch ex As Exception
                    ' A failed timestamp query keeps the existing local file: the jump skips the
                    ' download and goes straight to choosing DatenDB.
                    MessageBox.Show(ex.Message & Environment.NewLine & "Partnerdatenbank (" & FTPPfad & ") auf dem Server fehlt!")
                    If Not FtpReq Is Nothing Then FtpReq.Abort()
                    GoTo DatenbankPruefen
                End Try

                ' Compare is positive only when the server copy is strictly newer; equal or older
                ' timestamps leave the local file unchanged.
                If DateTime.Compare(Datum, mtime) > 0 Then
                    'Datum neuer
                    If System.IO.File.Exists(Anwendungspfad & "Temp\" & nutzDBName) Then
                        System.IO.File.Delete(Anwendungspfad & "Temp\" & nutzDBName)
                    End If
                    Try
                        Dim benutzer As New Net.WebClient With {.Credentials = New Net.NetworkCredential(nutzDBBenutzer, nutzDBserverKW)}
                        ' The file is first written to Temp and only then copied over the Daten
                        ' copy, so a failed download leaves the current database intact.
                        My.Computer.FileSystem.WriteAllBytes(Anwendungspfad & "Temp" & "\" & nutzDBName, benutzer.DownloadData(FTPPfad), False)
                        benutzer.Dispose()
                        FtpReq.Abort()
                        ' File.Copy without overwrite fails on an existing target, hence the
                        ' delete first.
                        If System.IO.File.Exists(Anwendungspfad & "Temp" & "\" & nutzDBName) And System.IO.File.Exists(Anwendungspfad & "Daten" & "\" & nutzDBName) Then

                            System.IO.File.Delete(Anwendungspfad & "Daten\" & nutzDBName)
                        End If
                        System.IO.File.Copy(Anwendungspfad & "Temp" & "\" & nutzDBName, Anwendungspfad & "Daten" & "\" & nutzDBName)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message & Environment.NewLine & "Download der Adressliste vom Server fehlgeschlagen!")
                        FtpReq.Abort()
                        ' This exit skips DatenbankPruefen, so DatenDB keeps whatever value it had
                        ' before the call.
                        Exit Sub
                    End Try
                End If
            End If
        End If
DatenbankPruefen:
        ' The shared name is preferred; if that file is missing adrlist.mdb is used, and if that
        ' is missing too, DatenDB still points to its path after the message.
        If System.IO.File.Exists(Anwendungspfad & "Daten" & "\" & nutzDBName) = True Then
            DatenDB = Anwendungspfad & "Daten" & "\" & nutzDBName
        Else
            DatenDB = Anwendungspfad & "Daten" & "\adrlist.mdb"
            If System.IO.File.Exists(DatenDB) = False Then
                MessageBox.Show("Datenbank 'adrlist.mdb' existiert nicht!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Integer.Parse throws for Nothing, empty, non-numeric or out-of-range input, which maps to
    ''' False: "42" and " -7 " give True, while "3.5" and "3000000000" give False.
    ''' </summary>
    Public Function IsInteger(ByVal Wert As String) As Boolean
        Try
            Dim i As Integer = Integer.Parse(Wert)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Uploads the local Daten copy of nutzDBName to the FTP path built from the settings loaded by
    ''' Nutzerladen. On failure the error is shown and the sub returns after releasing the client.
    ''' </summary>
    Public Sub NutzDBhochladen()
        Dim SendenDB As Net.WebClient
        FTPPfad = "ftp://" & nutzDBServer & "/" & nutzDBOrdner & "/" & nutzDBName
        'Daten auf Server schreiben
        SendenDB = New Net.WebClient With {.Credentials = New Net.NetworkCredential(nutzDBBenutzer, nutzDBserverKW)}
        Try
            SendenDB.UploadFile(FTPPfad, Anwendungspfad & "Daten\" & nutzDBName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)

            SendenDB.Dispose()
            SendenDB.Credentials = Nothing
            Exit Sub
        End Try
        SendenDB.Dispose()
        SendenDB.Credentials = Nothing
    End Sub
    ''' <summary>
    ''' Computes Easter Sunday for aktJahr and returns it as the day digits followed by a single
    ''' month digit, also stored in OstSonnt. aktJahr is converted implicitly to Integer, so a
    ''' non-numeric year throws.
    ''' </summary>
    Public Function Ostern() As String
        'Ostersonntag berechnen
        Dim C, K, M, D, N As Long
        Dim untag As String
        Jahr = aktJahr
        ' All divisions use \, VB integer division, so every term is truncated, e.g. 7 \ 4 is 1.
        N = Jahr Mod 19 + 1
        C = Jahr \ 100 + 1
        K = (5 * Jahr \ 4 - 3 * C \ 4 + 2) 'Sonntagbuchstabe 2019: c
        M = (11 * N + 15 + (8 * C + 5) \ 25 - (3 * C \ 4 - 12)) Mod 30 'Mondparameter
        ' Mod in VB keeps the sign of the dividend, so a negative M is moved back into 0 to 29.
        If M < 0 Then M = M + 30
        ' And binds tighter than Or, so this reads (M = 25 And N > 11) Or M = 24.
        If M = 25 And N > 11 Or M = 24 Then M = M + 1
        ' D counts days from the start of March, so values above 31 fall in April.
        D = 44 - M 'Kalendarische Frühlingsvollmondes 
        If D < 21 Then D = D + 30
        ' Adds 7 minus (K + D) Mod 7, i.e. between 1 and 7 days when that remainder is
        ' non-negative, moving D to the following Sunday according to K.
        D = D + 7 - (K + D) Mod 7
        ' E.g. D = 35 gives "4" & "4" = "44" (April 4th), and D = 31 gives "313" (March 31st); the
        ' last character is always the month.
        If D > 31 Then
            untag = CStr(D - 31) & "4"
        Else
            untag = CStr(D) & "3"
        End If
        OstSonnt = untag
        Ostern = untag

    End Function
End Module
