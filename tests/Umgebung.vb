Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: fresh data files in the runner's Daten folder, SQLite to read
''' and write them, and the program's forms as My.Forms holds them.
''' </summary>
Friend Module Umgebung
    Friend ReadOnly Ordner As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly Nutzdatei As String = Path.Combine(Ordner, "Daten", "adrnutz.mdb")
    Friend ReadOnly Adressdatei As String = Path.Combine(Ordner, "Daten", "adrlist.mdb")

    ''' <summary>Runs SQL with the values @w0, @w1 ... on a data file and returns the rows, one a line, fields joined by "|".</summary>
    Friend Function Sql(ByVal Datei As String, ByVal Befehl As String, ByVal ParamArray Werte() As Object) As String
        Using Verbindung As New SqliteConnection("Data Source=" & Datei), Kommando As SqliteCommand = Verbindung.CreateCommand()
            Verbindung.Open()
            Kommando.CommandText = Befehl
            For i As Integer = 0 To Werte.Length - 1
                Kommando.Parameters.AddWithValue("@w" & i, Werte(i))
            Next
            Dim Zeilen As New List(Of String)
            Using Leser As SqliteDataReader = Kommando.ExecuteReader()
                While Leser.Read()
                    Zeilen.Add(String.Join("|", Enumerable.Range(0, Leser.FieldCount).Select(Function(k) Leser(k).ToString())))
                End While
            End Using
            Return String.Join(vbLf, Zeilen)
        End Using
    End Function

    ''' <summary>Both data files as a first start has them, the program's forms closed.</summary>
    Friend Sub DatenNeu()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        For Each Datei As String In {Nutzdatei, Adressdatei}
            File.Delete(Datei)
            Sql(Datei, File.ReadAllText(Path.ChangeExtension(Datei, ".sql")))
        Next
    End Sub

    Friend Sub Eintrag(ByVal name As String, ByVal geb As String, ByVal intervall As String, Optional ByVal endtag As String = "", Optional ByVal uhrzeit As String = "", Optional ByVal farbcode As String = "", Optional ByVal zusatz As String = "", Optional ByVal listenindex As Integer = 1)
        Sql(Adressdatei, "insert into Daten (name, geb, intervall, endtag, uhrzeit, farbcode, zusatz, listenindex) values (@w0, @w1, @w2, @w3, @w4, @w5, @w6, @w7);", name, geb, intervall, endtag, uhrzeit, farbcode, zusatz, listenindex)
    End Sub

    ''' <summary>The month window as the program starts it, its countdown stopped.</summary>
    Friend Function Monatsfenster() As FrmTerm
        Dim f As FrmTerm = Global.geb.My.MyProject.Forms.FrmTerm
        f.Show()
        f.Timer1.Stop()
        Return f
    End Function

    Friend Sub Zeige(ByVal f As FrmTerm, ByVal Monat As Integer, ByVal Jahr As Integer)
        f.UPDJahr.Value = Jahr
        f.CBMonat.SelectedIndex = Monat - 1
    End Sub

    ''' <summary>Each entry button of the window as "cell: text".</summary>
    Friend Function Knoepfe(ByVal f As FrmTerm) As List(Of String)
        Return (From p In f.Controls.OfType(Of Panel)() From b In p.Controls.OfType(Of Button)() Select p.Name & ": " & b.Text).ToList()
    End Function

    Friend Function Datumslabel(ByVal f As FrmTerm, ByVal Zelle As String) As Label
        Return f.Controls(Zelle).Controls.OfType(Of Label)().First()
    End Function
End Module

''' <summary>What a user does with the mouse and with message boxes.</summary>
Friend Module Bedienung
    ''' <summary>Raises an event of a control as the user's action would, e.g. "OnMouseClick".</summary>
    Friend Sub Ereignis(ByVal Ziel As Control, ByVal Methode As String, ByVal Argumente As EventArgs)
        Ziel.GetType().GetMethod(Methode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {Argumente.GetType()}, Nothing).Invoke(Ziel, {Argumente})
    End Sub

    Friend Sub KlickeZelle(ByVal f As FrmTerm, ByVal Zelle As String)
        Ereignis(f.Controls(Zelle), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 60, 0))
    End Sub

    Friend Function Knopf(ByVal f As FrmTerm, ByVal Zelle As String) As Button
        Return f.Controls(Zelle).Controls.OfType(Of Button)().Single()
    End Function

    ''' <summary>Clicks a row of one of the form's grids.</summary>
    Friend Sub KlickeZeile(ByVal Tabelle As DataGridView, ByVal Zeile As Integer)
        Tabelle.CurrentCell = Tabelle.Rows(Zeile).Cells(0)
        Ereignis(Tabelle, "OnCellClick", New DataGridViewCellEventArgs(0, Zeile))
    End Sub

    Friend Function Terminfenster() As AppointmentForm
        Return Global.geb.My.MyProject.Forms.AppointmentForm
    End Function

    ''' <summary>Lets the program run until the appointment form has closed itself.</summary>
    Friend Sub WarteAufSchliessen()
        Dim Ende As Date = Date.Now.AddSeconds(5)
        While Application.OpenForms.OfType(Of AppointmentForm)().Any() AndAlso Date.Now < Ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Runs Aktion, answers the message box that it shows with Knopf and returns its text.</summary>
    Friend Function Antwort(ByVal Knopf As DialogResult, ByVal Aktion As Action) As String
        Dim Meldung As String = Nothing
        Dim Uhr As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(b) b.GetType().Name = "MessageBoxForm").ToList()
                                     Uhr.Stop()
                                     Meldung = CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
                                     Box.Controls.OfType(Of Button)().First(Function(b) b.Text = Knopf.ToString()).PerformClick()
                                 Next
                             End Sub
        Uhr.Start()
        Aktion()
        Uhr.Dispose()
        Return Meldung
    End Function
End Module
