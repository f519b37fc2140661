' Shows one month as a grid of six rows of seven day cells, Monday first, fills the cells with
' appointment buttons read from a Jet OLEDB database, and ends the program when a countdown on
' ProgressBar1 runs out. Load first decides whether to run at all, then builds the 42 panels once;
' PanelEinlesen renames and relabels them for the chosen month and year, then calls Freizeit to
' mark holidays and TermineEinlesen, which calls ButtonEinfügen for each date an entry falls on.
' The panel names, dd.MM.yyyy, are the shared key: holidays and buttons find their cell by
' matching them, and clicks pass them on as Panelname. Clicks, the settings menu and month or year
' changes stop Timer1; each tick lowers the bar until it reaches zero.
Imports System.IO

Public Class FrmTerm
    Dim JahresWechsel As Boolean
    Dim CurTag As Integer
    ''' <summary>
    ''' Column of the first day of the shown month, 0 for Monday to 6 for Sunday; set by
    ''' PanelEinlesen and used while naming the cells.
    ''' </summary>
    Dim ersteSpdMonats As Integer
    ''' <summary>
    ''' Column of the last day of the shown month, found the same way from its weekday.
    ''' </summary>
    Dim ltztSpdmonats As Integer
    Dim Vormonat As Integer
    Dim Nächstmonat As Integer
    Dim Vorjahr As Integer
    Dim Nächstjahr As Integer
    Dim Monatstag As String

    ''' <summary>
    ''' The 42 day cells, six rows of seven, created once in Load and renamed and refilled by
    ''' PanelEinlesen for every month; index 0 is the Monday of the first row.
    ''' </summary>
    Dim PAN(41) As Panel
    ''' <summary>
    ''' Date label of each cell, at the same index as PAN; rebuilt on every redraw because
    ''' Controls.Clear removes the old ones.
    ''' </summary>
    Dim LBL(41) As Label
    Dim Butt(100) As Button
    Dim nextbutton As Integer
    ''' <summary>
    ''' Stays True until Load has set the year, so the year and month handlers only store their
    ''' values instead of redrawing before both are known.
    ''' </summary>
    Dim ProgrStart As Boolean = True

    Dim Datum As String
    Dim Uhrzeit As String
    Dim PanelWidth As Integer
    Dim PanelHeight As Integer
    ''' <summary>
    ''' Shared with ButtonEinfügen: the current record's time in brackets, or empty.
    ''' </summary>
    Dim UhrZAnz As String
    ''' <summary>
    ''' Date fragment that ButtonEinfügen looks for in the panel names, either dd.MM or dd.MM. with
    ''' the trailing dot.
    ''' </summary>
    Dim Suchkriterium As String
    ''' <summary>
    ''' Background of the next button, taken from the record's farbcode.
    ''' </summary>
    Dim aktFarbe As Color

    Private Sub FrmTerm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Anwendungspfad = "C:\zendedor - Adressbuch\"
        Entwicklung = False
        Dim path As String = Application.ExecutablePath
        Dim Landschaft As Point
        ' In a Debug build, Anwendungspfad becomes the executable's directory, but only if that
        ' directory is named Debug. Otherwise the fixed path above is kept.
        If path.Contains("Debug") Then
            ' Entwicklung
            Dim Pos As Integer = (path.Length) - 1
            'wir fangen am Ende des Path an.
            Index = Pos
            'wir Loopen das Array solange bis Pos = 1
            Do Until Index < 1
                'wenn Pos(1) = \ dann ... 
                If path.Substring(Index, 1) = IO.Path.DirectorySeparatorChar Then
                    ' Programmordner keeps the trailing separator, so the check below compares
                    ' "Debug" with the separators on both sides.
                    Programmordner = path.Substring(0, (Index + 1))
                    Exit Do
                Else
                    'ansonsten geht es weiter nach links.
                    Index = Index - 1
                End If
            Loop
            ' For example C:\x\bin\Debug\app.exe yields C:\x\bin\Debug\, whose last seven
            ' characters are \Debug\.
            If Programmordner.Substring(Programmordner.Length - 7, 7) = IO.Path.DirectorySeparatorChar & "Debug" & IO.Path.DirectorySeparatorChar Then
                Anwendungspfad = Programmordner
                Entwicklung = True
            End If
        End If
        Nutzerladen()
        ' End stops the whole process at once, so with autoTermin at 0 no window is ever shown.
        If autoTermin = 0 Then End
        ' With gebJed at 0 the calendar is shown at most once per day: a stored autoDatum equal to
        ' today's dd.MM.yyyy ends the program before anything is drawn.
        If gebJed = 0 And autoDatum = Date.Now.ToString("dd.MM.yyyy") Then
            End
        End If
        ' Der Tag der Anzeige wird gespeichert, damit "einmal täglich" ihn beim nächsten Start kennt.
        autoDatum = Date.Now.ToString("dd.MM.yyyy")
        DatumSpeichern()

        Monate_bestimmen()

        ' The bar counts down in hundredths of Timer: Timer 3 gives a maximum and start value of
        ' 300, which Timer1_Tick lowers by one per tick.
        If Timer > 0 Then
            ProgressBar1.Maximum = Timer * 100
            ProgressBar1.Value = Timer * 100
        End If

        ' The row named Termine in Listverz supplies TermListenindex, and reading stops at the
        ' first such row; without the database file this step is skipped.
        If File.Exists(DatenDB) Then
            con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
            cmd.Connection = con
            con.Open()
            cmd.CommandText = "select * from Listverz"
            reader = cmd.ExecuteReader()
            Try
                While reader.Read
                    If reader("name").ToString() = "Termine" Then
                        TermListenindex = reader("listenindex").ToString
                        Exit While
                    End If
                End While
            Catch ex As Exception
                ' On a read error the connection is closed and Load returns here, so the panels
                ' are not built and Timer1 is not started.
                MessageBox.Show(ex.Message & Environment.NewLine & "Terminlistenindex konnte nicht eingelesen werden!")
                con.Close()
                Exit Sub
            End Try
            reader.Close()
            con.Close()
        End If

        ' klMonitor "1" selects the smaller layout with 150 by 100 pixel cells, 1050 pixels for
        ' seven columns; any other value gives 200 by 150 cells, 1400 pixels wide.
        If klMonitor = "1" Then
            Me.Width = 1200
            Me.Height = 700
            Me.Top = 10
            Me.Left = 20

            PBLogo.Left = 1073

            CBMonat.Font = New Drawing.Font(CBMonat.Font.FontFamily, 10.0F, FontStyle.Regular)

            PanelWidth = 150
            ' PanelHeight is still 0 from its declaration when Load runs, so this yields 100.
            PanelHeight += 100

            Landschaft.X = 10
            Landschaft.Y = 25

            ProgressBar1.Left = 10
            ' Landschaft.X is 10 here, so the bar is 10 + 1050 - 10 = 1050 pixels, as wide as one
            ' row of cells; the other layout works out to 1400.
            ProgressBar1.Width = Landschaft.X + (PanelWidth * 7) - 10

        Else
            Me.Width = 1605
            Me.Height = 1050
            Me.Top = 50
            Me.Left = 100

            PBLogo.Left = 1455

            PanelWidth = 200
            PanelHeight = 150

            Landschaft.X = 25
            Landschaft.Y = 25

            ProgressBar1.Left = 25
            ProgressBar1.Width = Landschaft.X + (PanelWidth * 7) - 25
        End If

        ' The month box and the year field sit under the logo, aligned with its left edge.
        CBMonat.Left = PBLogo.Left
        UPDJahr.Left = PBLogo.Left
        CBMonat.Top = PBLogo.Top + PBLogo.Height + 30
        UPDJahr.Top = CBMonat.Top + CBMonat.Height + 10

        PBLogo.Visible = True
        CBMonat.Visible = True

        ' Cells are placed left to right, seven per row; a cell's column is its index Mod 7, so 5
        ' is Saturday and 6 is Sunday once PanelEinlesen maps Monday to column 0.
        For y As Integer = 0 To 41

            PAN(y) = New Panel
            With PAN(y)

                .Height = PanelHeight
                .Width = PanelWidth
                .Left = Landschaft.X
                .Top = Landschaft.Y
                .BorderStyle = BorderStyle.FixedSingle
                .AutoScroll = False
                .SetAutoScrollMargin(20, 150)
                .Anchor = AnchorStyles.Left
                .Visible = True
                ' PAN(y - 1) already exists from the previous pass, so the Saturday cell is
                ' colored together with the Sunday one.
                If y Mod 7 = 6 Then
                    .BackColor = Color.Wheat
                    PAN(y - 1).BackColor = Color.Wheat
                End If

                ' A click on the empty cell area opens AppointmentForm for a new entry; moving
                ' over it hides the quick info.
                AddHandler .MouseClick, AddressOf PanMaus
                AddHandler .MouseMove, AddressOf PanelMouseMove

            End With

            Me.Controls.Add(PAN(y))

            Landschaft.X = Landschaft.X + PanelWidth

            ' After each full row except the last, X returns to the left margin and Y moves down
            ' one row; the last row leaves Y at its own top, which the progress bar position
            ' relies on.
            If y = 6 Or y = 13 Or y = 20 Or y = 27 Or y = 34 Then
                Landschaft.Y = Landschaft.Y + PanelHeight
                If klMonitor = "1" Then
                    Landschaft.X = 10
                Else
                    Landschaft.X = 25
                End If
            End If

        Next

        ' Small layout: Y is 25 + 5 * 100 = 525, so the bar sits at 525 + 100 + 10 = 635.
        ProgressBar1.Top = Landschaft.Y + PanelHeight + 10

        UPDJahr.Maximum = Date.Now.Year + 10
        ' The year is assigned while ProgrStart is still True, so UPDJahr_ValueChanged only
        ' records aktJahr without redrawing.
        UPDJahr.Value = Date.Now.Year
        ProgrStart = False
        ' The handler fires only if the index actually changes; it then stores aktMonat and, with
        ' ProgrStart now False, already draws the grid.
        CBMonat.SelectedIndex = Now.Month - 1

        ' Called directly as well, so the grid is drawn even when the index did not change.
        PanelEinlesen()

        JahresWechsel = False
        aktTag = Date.Now.ToString("dd")

        Me.Text = "zendedor - Monatstermine " & CBMonat.Text & " " & UPDJahr.Value.ToString
        ' Timer1 starts only after the grid is filled, so the countdown begins once the calendar
        ' is visible.
        Timer1.Start()
    End Sub
    Private Sub ButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Stops the countdown so the program does not end while the entry is open.
        Timer1.Stop()
        ' DatNeu False marks an existing entry; PanMaus sets it True for a new one.
        DatNeu = False
        Dim btn As Button = sender
        ' The parent panel's name is its date, dd.MM.yyyy.
        Panelname = btn.Parent.Name          ' name des übergeordneten Panels
        aktButton = btn.Name
        ' Tag holds index*geb*name*zusatz*str*ort*tel1 as built in ButtonEinfügen; field 0 is the
        ' record index, and the first six characters of field 1 give dd.MM. of the stored date.
        Dim Tag() As String = btn.Tag.ToString.Split("*")
        Aktindex = Tag(0)
        CurDatum = (Tag(1).Substring(0, 6))

        AppointmentForm.Show()
        ProgressBar1.Visible = False

    End Sub

    Private Sub ButtonMaus(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        RTBQuickinfo.Visible = False
        Dim btn As Button = sender
        Dim Tag() As String = btn.Tag.ToString.Split("*")
        ' Fields 3 to 6 are zusatz, str, ort and tel1, one per line.
        RTBQuickinfo.Text = Tag(3) & vbNewLine & Tag(4) & Environment.NewLine & Tag(5) & Environment.NewLine & Tag(6)
        ' MousePosition is in screen coordinates; subtracting the form's position and 50 pixels
        ' puts the 150 by 60 box roughly above the pointer inside the form.
        RTBQuickinfo.SetBounds(Control.MousePosition.X - Me.Left, Control.MousePosition.Y - Me.Top - 50, 150, 60)

        ' The box appears only when at least one of the four fields has text.
        If Tag(3) <> "" Or Tag(4) <> "" Or Tag(5) <> "" Or Tag(6) <> "" Then
            RTBQuickinfo.Visible = True
        End If

    End Sub
    Private Sub PanMaus(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Timer1.Stop()
        ' DatNeu True tells AppointmentForm to create a new entry for this day.
        DatNeu = True
        Dim pnl As Panel = sender
        Panelname = pnl.Name          ' name des übergeordneten PANELS
        ' Each cell holds one label whose text starts with dd.MM.; a holiday name added by
        ' Freizeit comes after these six characters and is cut off.
        For Each lbl As Label In pnl.Controls.OfType(Of Label)()
            CurDatum = (lbl.Text.Substring(0, 6))
        Next
        AppointmentForm.Show()
    End Sub
    Private Sub PanelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RTBQuickinfo.Visible = False
    End Sub

    Private Sub DatumMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RTBQuickinfo.Visible = False
    End Sub

    ''' <summary>
    ''' End ends the whole program at once, not just this form.
    ''' </summary>
    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        End
    End Sub
    ''' <summary>
    ''' The countdown is stopped before the settings form opens.
    ''' </summary>
    Private Sub EinstellungenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EinstellungenToolStripMenuItem.Click
        Timer1.Stop()
        FRMEinstellungen.Show()
    End Sub
    Private Sub CBMonat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBMonat.SelectedIndexChanged
        ' aktMonat is 1-based: index 0 is January.
        aktMonat = CBMonat.SelectedIndex + 1
        If ProgrStart = False Then
            Timer1.Stop()
            PanelEinlesen()
        End If

    End Sub

    Private Sub UPDJahr_ValueChanged(sender As Object, e As EventArgs) Handles UPDJahr.ValueChanged
        ' aktJahr is kept as a string; PanelEinlesen builds date strings from it and
        ' TermineEinlesen compares intervall with it.
        aktJahr = UPDJahr.Value.ToString
        If ProgrStart = False Then
            Timer1.Stop()
            PanelEinlesen()
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the grid for aktMonat and aktJahr: names each of the 42 cells with its date, adds a
    ''' date label, then marks holidays and adds buttons; leading and trailing cells take the dates
    ''' of the neighbouring months.
    ''' </summary>
    Sub PanelEinlesen()
        ' Beschriftung der einzelnen PANEL'S mit dem Datum
        ' Datum ermitteln anhand des Wochentages des 1. des gewählten Monats

        Dim ersterMonatstag As Integer
        Dim datstring, vrmntstrng, nchstmntstrng As String
        Dim Monatsende As DateTime
        Dim taganz As String
        Dim monatanz As String
        Dim ersterMonatstagOhneNull As Integer

        ' Nothing can be drawn without a selected month, or before Load has created the panels, as
        ' when handlers fire during form setup.
        If CBMonat.SelectedIndex = -1 Then
            Exit Sub
        End If
        If PAN(0) Is Nothing Then
            Exit Sub
        End If

        ' Old labels and buttons are removed and colors reset, because Freizeit may have turned a
        ' weekday cell Wheat for a holiday in the previous view.
        For k As Integer = 0 To 41
            PAN(k).Controls.Clear()
            If k Mod 7 = 6 Then
                PAN(k).BackColor = Color.Wheat
                PAN(k - 1).BackColor = Color.Wheat
            Else
                PAN(k).BackColor = SystemColors.Control
            End If
        Next

        nextbutton = 0

        ' For example aktMonat 3 and aktJahr 2025 give 01.03.2025.
        datstring = "01." & Format(aktMonat, "00") & "." & aktJahr

        ' January: Replace swaps every 01, so 01.01.2025 becomes 12.12.2025 for the previous
        ' month; only the month matters here, and December always has 31 days.
        If CBMonat.SelectedIndex = 0 Then
            DateValue = datstring
            Monatsende = DaysInMonth(DateValue)
            ' CStr follows the current culture; the first two characters are the day when dates
            ' start with it, e.g. 31 from 31.01.2025.
            ltztDay = CStr(Monatsende).Substring(0, 2)          ' letzter kalendertag des gewählten Monats
            vrmntstrng = datstring.Replace(datstring.Substring(3, 2), "12")
            DateValue = vrmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdayvorher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Vormonats

            ' 01.01.2025 becomes 02.02.2025, February of the same year, so leap years count.
            nchstmntstrng = datstring.Replace(datstring.Substring(3, 2), "02")
            DateValue = nchstmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdaynachher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Folgemonats
        End If

        ' February to November: the neighbours come from the month plus or minus 1, unpadded, so
        ' 01.03.2025 gives 01.2.2025 and 01.4.2025.
        If CBMonat.SelectedIndex > 0 And CBMonat.SelectedIndex < 11 Then
            DateValue = datstring
            Monatsende = DaysInMonth(DateValue)
            ltztDay = CStr(Monatsende).Substring(0, 2)          ' letzter kalendertag des gewählten Monats
            vrmntstrng = datstring.Substring(0, 3) & (CInt(datstring.Substring(3, 2)) - 1) & datstring.Substring(5)
            DateValue = vrmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdayvorher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Vormonats

            nchstmntstrng = datstring.Substring(0, 3) & (CInt(datstring.Substring(3, 2)) + 1) & datstring.Substring(5)
            DateValue = nchstmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdaynachher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Folgemonats
        End If

        ' December: 01.12.2025 gives 01.11.2025 for November.
        If CBMonat.SelectedIndex = 11 Then
            DateValue = datstring
            Monatsende = DaysInMonth(DateValue)
            ltztDay = CStr(Monatsende).Substring(0, 2)          ' letzter kalendertag des gewählten Monats
            vrmntstrng = datstring.Replace(datstring.Substring(3, 2), "11")
            DateValue = vrmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdayvorher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Vormonats

            ' 01.12.2025 gives 01.1.2025; the year stays, which does not change the result since
            ' January always has 31 days.
            nchstmntstrng = datstring.Replace(datstring.Substring(3, 2), "1")
            DateValue = nchstmntstrng
            Monatsende = DaysInMonth(DateValue)
            ltztdaynachher = CStr(Monatsende).Substring(0, 2)    ' letzter kalendertag des Folgemonats
        End If

        ' Wochentagbestimmung
        Select Case GetWochentag(datstring)
            ' The weekday name of the 1st becomes its column, Montag 0 to Sonntag 6; any other
            ' name leaves ersteSpdMonats at its previous value.
            Case "Montag"
                ersteSpdMonats = 0
            Case "Dienstag"
                ersteSpdMonats = 1
            Case "Mittwoch"
                ersteSpdMonats = 2
            Case "Donnerstag"
                ersteSpdMonats = 3
            Case "Freitag"
                ersteSpdMonats = 4
            Case "Samstag"
                ersteSpdMonats = 5
            Case "Sonntag"
                ersteSpdMonats = 6
        End Select

        ' Datum ermitteln anhand des Wochentages des letzten Monatstages
        ' Wochentagbestimmung

        Datum = ltztDay & "." & CBMonat.SelectedIndex + 1 & "." & aktJahr
        ' Datum has an unpadded month, e.g. 31.3.2025; its weekday gives the column of the last
        ' day.
        DateValue = Datum
        Select Case GetWochentag(DateValue)
            Case "Montag"
                ltztSpdmonats = 0
            Case "Dienstag"
                ltztSpdmonats = 1
            Case "Mittwoch"
                ltztSpdmonats = 2
            Case "Donnerstag"
                ltztSpdmonats = 3
            Case "Freitag"
                ltztSpdmonats = 4
            Case "Samstag"
                ltztSpdmonats = 5
            Case "Sonntag"
                ltztSpdmonats = 6
        End Select

        Select Case CBMonat.SelectedIndex
            Case 11
                Nächstmonat = 1
                Vormonat = 11
                Nächstjahr = Convert.ToInt32(UPDJahr.Value) + 1
            Case 1
                Nächstmonat = 2
                Vormonat = 12
                Vorjahr = Convert.ToInt32(UPDJahr.Value) - 1
            Case 2 To 10
                Nächstmonat = CBMonat.SelectedIndex + 1
                Vormonat = CBMonat.SelectedIndex - 1
        End Select

        ' Each cell falls in exactly one of three ranges: before ersteSpdMonats for the previous
        ' month, the next ltztDay cells for the shown month, and the rest for the next month.
        For i As Integer = 0 To 41
            ' Ersten Monatstag ermitteln
            If i < ersteSpdMonats Then
                ' Counts back from the previous month's last day: with ersteSpdMonats 2 and a
                ' 31-day previous month, cells 0 and 1 get 30 and 31.
                ersterMonatstag = ltztdayvorher - (ersteSpdMonats) + 1 + i
                taganz = Format(ersterMonatstag, "00")

                If CBMonat.SelectedIndex = 0 Then
                    monatanz = "12"
                    PAN(i).Name = taganz & "." & monatanz & "." & (UPDJahr.Value - 1)
                Else
                    ' SelectedIndex is the month number minus one and so already the previous
                    ' month: March, index 2, gives 02.
                    monatanz = Format(CBMonat.SelectedIndex, "00")
                    PAN(i).Name = taganz & "." & monatanz & "." & UPDJahr.Value
                End If
            End If
            If i >= ersteSpdMonats And i < ltztDay + ersteSpdMonats Then
                ' The 1st sits at ersteSpdMonats, so cell i shows day i - ersteSpdMonats + 1.
                ersterMonatstag = i - ersteSpdMonats + 1
                taganz = CStr(ersterMonatstag)
                If taganz.Length = 1 Then
                    taganz = "0" & taganz
                End If
                monatanz = (CBMonat.SelectedIndex + 1).ToString
                If monatanz.Length = 1 Then
                    monatanz = "0" & monatanz
                End If
                PAN(i).Name = taganz & "." & monatanz & "." & UPDJahr.Value.ToString
            End If
            ' The counter starts at 0 on every call: a 31-day month starting on Wednesday fills
            ' cells 2 to 32, leaving 33 to 41 for days 01 to 09 of the next month.
            If i > ltztDay + ersteSpdMonats - 1 Then
                ersterMonatstagOhneNull += 1
                taganz = Format(ersterMonatstagOhneNull, "00")
                ' December continues in January of the next year; other months use SelectedIndex +
                ' 2, the next month's number.
                If CBMonat.SelectedIndex = 11 Then
                    PAN(i).Name = taganz & ".01." & (UPDJahr.Value + 1)
                Else
                    monatanz = Format(CBMonat.SelectedIndex + 2, "00")
                    PAN(i).Name = taganz & "." & monatanz & "." & UPDJahr.Value
                End If
            End If

            ' Labels einfügen mit dem Datum
            LBL(i) = New Label
            With LBL(i)
                .Height = 25
                .Width = PanelWidth
                .Font = New Drawing.Font("Arial", 11.0F, FontStyle.Bold)
                .TextAlign = ContentAlignment.MiddleCenter
                .ForeColor = Color.DarkSlateGray
                ' Cells of the shown month get orange labels, the others pale goldenrod; in every
                ' case the label text is the cell's dd.MM.yyyy name.
                If i >= ersteSpdMonats And i < ltztDay + ersteSpdMonats Then
                    .BackColor = Color.Orange
                    .Text = PAN(i).Name
                Else
                    .BackColor = Color.PaleGoldenrod
                    If i < ersteSpdMonats Then
                        If CBMonat.SelectedIndex = 0 Then
                            .Text = PAN(i).Name
                        Else
                            .Text = PAN(i).Name
                        End If
                    End If

                    If i > ltztDay + ersteSpdMonats - 1 Then
                        If CBMonat.SelectedIndex = 11 Then
                            .Text = PAN(i).Name
                        Else
                            .Text = PAN(i).Name
                        End If
                    End If
                End If
                AddHandler .MouseMove, AddressOf DatumMouseMove
            End With
            PAN(i).Controls.Add(LBL(i))
            ' Weekend labels are recolored after that choice, so weekend columns look the same in
            ' every month; LBL(i - 1) is the Saturday label from the previous pass.
            If i Mod 7 = 6 Then
                LBL(i).BackColor = Color.SaddleBrown
                LBL(i).ForeColor = Color.White
                LBL(i - 1).BackColor = Color.SaddleBrown
                LBL(i - 1).ForeColor = Color.White
            End If
        Next

        ' Both match cells by the names set in the loop above, so they have to run after it.
        Freizeit()
        TermineEinlesen()

    End Sub

    Private Sub Freizeit()
        ' Feiertage und besondere Tage in den angezeigten Zellen markieren
        Dim Ostertermin As String = Ostern()
        ' The result is split with the last character as the month and the rest as the day, so a
        ' value such as 204 gives day 20 and month 4.
        Ostermonat = CInt(Ostertermin.Substring(Ostertermin.Length - 1))
        Ostertag = CInt(Ostertermin.Substring(0, Ostertermin.Length - 1))
        ' All holiday dates are computed for aktJahr, the shown year.
        Dim Osterdatum As Date = DateSerial(CInt(aktJahr), Ostermonat, Ostertag)
        Neujahr = "01.01."
        Valentinstag = "14.02."
        ' AddDays handles month changes: Easter on 20.04. puts Himmelfahrt on 29.05. and Pfingsten
        ' on 08.06.
        Palmsonntag = Osterdatum.AddDays(-7).ToString("dd.MM.")
        Ostersonntag = Osterdatum.ToString("dd.MM.")
        ersterMai = "01.05."
        Himmelfahrt = Osterdatum.AddDays(39).ToString("dd.MM.")
        Pfingsten = Osterdatum.AddDays(49).ToString("dd.MM.")
        Fronleichnam = Osterdatum.AddDays(60).ToString("dd.MM.")
        Einheitstag = "03.10."
        Reformationstag = "31.10."
        Allerheiligen = "01.11."
        Weihnacht = "25.12."
        ' Sondertage and Sondernamen are parallel: the name at index t belongs to the date at
        ' index t, so both lists must keep the same order.
        Dim Sondertage() As String = {Neujahr, Valentinstag, Palmsonntag, Ostersonntag, ersterMai, Himmelfahrt, Pfingsten, Fronleichnam, Einheitstag, Reformationstag, Allerheiligen, Weihnacht}
        Dim Sondernamen() As String = {"Neujahr", "Valentinstag", "Palmsonntag", "Ostersonntag", "1. Mai", "Himmelfahrt", "Pfingsten", "Fronleichnam", "Einheitstag", "Reformationstag", "Allerheiligen", "Weihnacht"}
        For i As Integer = 0 To 41
            For t As Integer = 0 To Sondertage.Length - 1
                ' Matching the dd.MM. start of the cell name also marks holidays in the
                ' neighbouring months' cells; when two dates coincide, as when Himmelfahrt falls
                ' on 01.05., the later entry sets the label text, since each match rewrites it
                ' from the cell name.
                If PAN(i).Name.StartsWith(Sondertage(t)) Then
                    LBL(i).Text = PAN(i).Name & " " & Sondernamen(t)
                    ' Valentinstag wird nur genannt, alle anderen bekommen das Aussehen des Wochenendes.
                    If Sondernamen(t) <> "Valentinstag" Then
                        PAN(i).BackColor = Color.Wheat
                        LBL(i).BackColor = Color.SaddleBrown
                        LBL(i).ForeColor = Color.White
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns each Daten row into one search fragment per day it falls on and passes each to
    ''' ButtonEinfügen while the row is still current on the shared reader.
    ''' </summary>
    Private Sub TermineEinlesen()

        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
        cmd.Connection = con
        con.Open()

        ' Rows with intervall '0' or an empty geb never produce buttons.
        cmd.CommandText = "Select * from Daten where intervall <> '0' and geb <> ''"
        reader = cmd.ExecuteReader()
        While reader.Read
            'nur datensätze mit gewähltem intervall
            Dim geburtsdatum As String
            ' A six-character geb holds only dd.MM.; appending 2000, a leap year, lets IsDate
            ' accept it, 29.02. included.
            If reader("geb").ToString.Length = 6 Then
                geburtsdatum = reader("geb").ToString() & "2000"
            Else
                geburtsdatum = reader("geb").ToString()
            End If
            If IsDate(geburtsdatum) = False Then
                ' nur datensätze mit korrektem geb.datum
                Continue While
            End If
            ' Both are reset for every row because ButtonEinfügen reads them when it builds the
            ' button text.
            UhrZAnz = ""
            Geburtsjahr = ""
            ' erst mal alle nur einzutragenden komponenten zusammensuchen
            Try
                ' farbcode holds a color name for Color.FromName; empty means the normal control
                ' color.
                If reader("farbcode").ToString <> "" Then
                    aktFarbe = Color.FromName(reader("farbcode").ToString())
                Else
                    aktFarbe = SystemColors.Control
                End If
                Uhrzeit = reader("uhrzeit").ToString()
                If Uhrzeit <> "" Then
                    UhrZAnz = "(" & Uhrzeit & ")"
                Else
                    UhrZAnz = ""
                End If

                ' Tag is the day in geb's first two characters; without an endtag the range is
                ' just that day, with one it covers every day up to it, so 10 to 12 gives three
                ' buttons.
                Dim Tag As Integer = reader("geb").ToString().Substring(0, 2)
                Dim Endtag As Integer
                Dim End_tag_vorh As Boolean
                If reader("endtag").ToString() <> "" Then : Endtag = reader("endtag").ToString() : End_tag_vorh = True : Else : Endtag = Tag : End If

                ' intervall chooses the dates; a value equal to the shown year makes the entry a
                ' one-off for that year.
                Select Case reader("intervall").ToString()
                    Case aktJahr
                        ' Only when geb contains the shown year; the fragment dd.MM has no
                        ' trailing dot and is matched against dd.MM.yyyy cell names.
                        If reader("geb").ToString.Contains(aktJahr) Then
                            For m As Integer = Tag To Endtag
                                Suchkriterium = Format(m, "00") & "." & reader("geb").ToString.Substring(3, 2)
                                ButtonEinfügen()
                            Next

                        End If
                    ' Geb: matched by dd.MM. in every year; the year, when present, is added to
                    ' the button text.
                    Case "Geb"
                        Suchkriterium = reader("geb").ToString.Substring(0, 6)
                        If reader("geb").ToString.Length >= 10 Then
                            Geburtsjahr = reader("geb").ToString.Substring(6, 4)
                        End If
                        ButtonEinfügen()
                    ' jährlich: each day of the range in the stored month, every year.
                    Case "jährlich"
                        For m As Integer = Tag To Endtag
                            Suchkriterium = Format(m, "00") & "." & reader("geb").ToString.Substring(3, 2)
                            ButtonEinfügen()
                        Next

                    ' ab50 needs a full dd.MM.yyyy date and shows the entry only from age 50, so
                    ' someone born in 1975 appears from 2025 on.
                    Case "ab50"
                        ' Geburtstage von über 50
                        If reader("geb").ToString.Length = 10 Then
                            If reader("geb").ToString.Length >= 10 Then
                                Geburtsjahr = reader("geb").ToString.Substring(6, 4)
                            End If
                            If CInt(aktJahr) - CInt(Geburtsjahr) >= 50 Then
                                Suchkriterium = reader("geb").ToString.Substring(0, 6)
                                ButtonEinfügen()
                            End If
                        End If

                    ' monatlich: the day range in all twelve months; only fragments that match a
                    ' cell produce a button, so day 31 matches nothing in shorter months.
                    Case "monatlich"
                        ' nach kürzungszahl aufsplitten = monatstage
                        For x As Integer = 1 To 12
                            For m As Integer = Tag To Endtag
                                Suchkriterium = Format(m, "00") & "." & Format(x, "00") & "."
                                ButtonEinfügen()
                            Next
                        Next
                    ' vierteljährlich: from the stored month in steps of three up to December, so
                    ' month 2 gives 2, 5, 8 and 11, and month 5 gives 5, 8 and 11.
                    Case "vierteljährlich"
                        Dim k As Integer = CInt(reader("geb").ToString.Substring(3, 2))
                        For x As Integer = k To 12 Step 3
                            For m As Integer = Tag To Endtag
                                Suchkriterium = Format(m, "00") & "." & Format(x, "00") & "."
                                ButtonEinfügen()
                            Next
                        Next
                End Select
            Catch ex As Exception
                ' The first failing row is reported by name and index, the connection is closed
                ' and reading stops, so later rows get no buttons.
                MessageBox.Show(ex.Message & Environment.NewLine & "Fehler bei '" & reader("name").ToString() & "', Datenindex " & reader("index").ToString() & "!")
                con.Close()
                Exit Sub
            End Try
        End While
        reader.Close()
        con.Close()

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Puts one button for the current reader row into the first cell whose name contains
    ''' Suchkriterium; a fragment that matches no cell adds nothing.
    ''' </summary>
    Private Sub ButtonEinfügen()
        Dim btnOffset As Integer
        For p As Integer = 0 To 41
            ' A given dd.MM occurs at most once in 42 consecutive days, so the first match is the
            ' only one.
            If PAN(p).Name.Contains(Suchkriterium) Then
                Try
                    Dim neuButton As New Button
                    With neuButton
                        .Name = reader("index").ToString()
                        .Text = reader("name").ToString()
                        ' The text is the name, with the birth year when known; a time replaces
                        ' the year because it is assigned last.
                        If Geburtsjahr <> "" Then
                            .Text = reader("name").ToString() & " (" & Geburtsjahr & ")"
                        End If
                        If UhrZAnz <> "" Then
                            .Text = reader("name").ToString() & " " & UhrZAnz
                        End If
                        .Height = 25
                        .Left = 0
                        ' Controls.Count includes the date label, so buttons stack below it: with
                        ' the label and two buttons present, the next one goes to 25 + 2 * 25 =
                        ' 75.
                        .Top = LBL(0).Height + (PAN(p + btnOffset).Controls.Count - 1) * 25
                        .Width = PAN(0).Width - 22
                        .BackColor = aktFarbe
                        ' These four backgrounds get white text, every other color black.
                        If aktFarbe = Color.Blue Or aktFarbe = Color.Green Or aktFarbe = Color.Gray Or aktFarbe = Color.Red Then
                            .ForeColor = Color.White
                        Else
                            .ForeColor = Color.Black
                        End If
                        ' ButtonClick and ButtonMaus read this field order back by position after
                        ' splitting on *.
                        .Tag = reader("index").ToString() & "*" & reader("geb").ToString() & "*" & reader("name").ToString() & "*" & reader("zusatz").ToString() & "*" & reader("str").ToString() & "*" & reader("ort").ToString() & "*" & reader("tel1").ToString()
                        ' A click opens the entry; hovering shows its quick info.
                        AddHandler .Click, AddressOf ButtonClick
                        AddHandler .MouseMove, AddressOf ButtonMaus
                    End With
                    PAN(p).Controls.Add(neuButton)
                    btnOffset = 1
                    ' More than five controls means the label plus more than four buttons; a button
                    ' that starts below the cell's edge, as the fourth does in the small layout, also
                    ' needs the scroll bar.
                    If PAN(p).Controls.Count > 5 Or neuButton.Top >= PAN(p).ClientSize.Height Then
                        PAN(p).AutoScroll = True
                    End If
                Catch ex As Exception
                    ' A failure on this cell is skipped, and the search goes on with the following
                    ' cells.
                    Continue For
                End Try
                Exit For
            End If
        Next
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Each tick takes one from the bar, so a start value of Timer * 100 ends the program after
        ' that many ticks, e.g. 300 for Timer 3.
        ProgressBar1.Value -= 1
        ' Reaching zero ends the whole program, not just this form.
        If ProgressBar1.Value = 0 Then
            Timer1.Stop()
            End
        End If
    End Sub
End Class
