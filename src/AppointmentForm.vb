''' <summary>
''' Creates or edits one appointment or birthday entry in the Daten table at DatenDB, with colour
''' tags read from the Farbwerte table in adrnutz.mdb under Anwendungspfad. Load fills the colour
''' grid and the list grid, then either blanks the fields for a new entry (DatNeu) or reads row
''' Aktindex and sets the options, year, end day, list and colour from it. The option handlers
''' switch controls on and off, filter the list grid, and record the chosen recurrence in
''' Merkintervall for the colour bulk update. Save, hide and delete write through the shared con and
''' cmd, update the matching control in FrmTerm's panel, call NutzDBhochladen when sharing is on,
''' and close the form through Timer1. Each database step sets the connection string, opens con and
''' closes it again, because the colour table and the entry table are in different files.
''' </summary>
Public Class AppointmentForm
    ''' <summary>
    ''' CurListenindex holds the listenindex of the chosen list as text, and Save writes it into the
    ''' numeric listenindex column with CInt; Intervall receives the intervall value that Save
    ''' stores.
    ''' </summary>
    Dim Intervall, CurListenindex As String
    Dim BisherValue As Integer
    ''' <summary>
    ''' Label of the colour row last picked; TBFarbkennung_TextChanged compares against it to decide
    ''' whether to offer the rename button.
    ''' </summary>
    Dim Farbcode As String
    Dim s As DataGridViewCellEventArgs
    ''' <summary>
    ''' Recurrence of the checked option, set by the CheckedChanged handlers and used as the WHERE
    ''' value when a colour is copied to all entries of the same kind.
    ''' </summary>
    Dim Merkintervall As String
    ''' <summary>
    ''' Colour name the edited row had when it was loaded. It stays empty for new entries and when
    ''' no grid colour matched, so any pick then counts as a change in BTNFarbspeich_Click.
    ''' </summary>
    Dim Merkfarbe As String

    Private Sub AppointmentForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The first two characters of CurDatum are the start day, and the end-day spinner and Save
        ' compare against this number.
        LBLVon.Text = CurDatum.Substring(0, 2)
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Anwendungspfad &
                    "Daten\adrnutz.mdb"

        cmd.Connection = con
        con.Open()
        cmd.CommandText = "select * from Farbwerte"
        reader = cmd.ExecuteReader
        Dim Färbelchen As Color
        Try
            Do While reader.Read
                ' Each colour row gets its title, an empty swatch cell and its ID. Column 2 is the
                ' key that BTNFarbspeich_Click uses to update Farbwerte.
                DGVFarben.Rows.Add(reader("titel").ToString(), "", reader("ID").ToString())
                ' Color.FromName gives a colour whose Name is the stored string. This is what lets
                ' later code match BackColor.Name against farbcode and save the colour back by
                ' name.
                Färbelchen = Color.FromName(reader("farbe").ToString())
                DGVFarben.Rows(DGVFarben.Rows.Count - 1).Cells(1).Style.BackColor = Färbelchen
                ' SelectionBackColor is set too, so the swatch keeps its colour while its row is
                ' selected.
                DGVFarben.Rows(DGVFarben.Rows.Count - 1).Cells(1).Style.SelectionBackColor = Färbelchen
            Loop
        Catch ex As Exception
            ' A failed colour read is only reported, and loading continues with the rows added so
            ' far.
            MessageBox.Show(ex.Message & vbNewLine & "Kennfarben konnten nicht eingelesen werden!")
        End Try
        reader.Close()
        con.Close()
        ' The same connection object is pointed at DatenDB for the list directory and the entry
        ' itself.
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
        cmd.Connection = con
        con.Open()
        cmd.CommandText = "select * from Listverz"
        reader = cmd.ExecuteReader

        Try
            Do While reader.Read
                ' Column 0 holds the list name, which the option handlers test against 'Termine';
                ' column 1 holds the listenindex used for saving.
                DGVListen.Rows.Add(reader("name").ToString(), reader("listenindex").ToString())
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message & Environment.NewLine & "Listenverzeichnis konnte nicht eingelesen werden!")
            con.Close()
            Return
        End Try
        reader.Close()
        If DatNeu = True Then
            ' neuer Datensatz, alle Felder leeren
            con.Close()
            If DGVListen.Rows.Count > 0 Then
                DGVListen.Rows(0).Selected = True
                ' The first list is preselected so Save has a listenindex even if the user never
                ' clicks the list grid.
                CurListenindex = DGVListen(1, 0).Value.ToString
            End If

            If DGVFarben.Rows.Count > 0 Then
                DGVFarben.Rows(0).Selected = True
            End If

            Me.Text = "neuer Termin für " & CurDatum
            ' Checking this option fires RBeinmalig_CheckedChanged, which enables the time and
            ' end-day controls and shows only lists named 'Termine'.
            RBeinmalig.Checked = True
            ' Hiding and deleting work on an existing row, so both buttons are off for a new
            ' entry.
            CMDlöschen.Enabled = False
            CMDKill.Enabled = False
            tbTitel.Text = ""
            TBTelefon.Text = ""
            tbZusatz.Text = ""
            tbUhrzeit.Text = ""
            ' The spinner starts at the start day. Save clears any end day that is not later than
            ' that, so this default stores no end day.
            UPDBis.Value = CInt(CurDatum.Substring(0, 2))
            tbgebjahr.Text = ""
            tbTitel.Select()
        Else
            ' alten Datensatz lesen und anwählen
            Me.Text = "Termin ändern für " & CurDatum
            cmd.CommandText = "select * from Daten where index= " & Aktindex
            reader = cmd.ExecuteReader

            Try
                Do While reader.Read
                    tbTitel.Text = reader("name").ToString()
                    ' Merkname and merkDatum are kept for the confirmation texts of the hide and
                    ' delete buttons.
                    Merkname = reader("name").ToString()
                    merkDatum = reader("geb").ToString()
                    tbZusatz.Text = reader("zusatz").ToString()
                    tbUhrzeit.Text = reader("uhrzeit").ToString()
                    TBTelefon.Text = reader("tel1").ToString()
                    CurListenindex = reader("listenindex").ToString()

                    ' Without a stored end day the spinner falls back to the start day, which Save
                    ' again turns into an empty end day.
                    If reader("endtag").ToString() <> "" Then
                        UPDBis.Value = reader("endtag").ToString()
                    Else
                        UPDBis.Value = CurDatum.Substring(0, 2)
                    End If
                    ' Checking an option fires its handler, so the controls and the list filter
                    ' follow the stored recurrence. A one-off entry stores its year as intervall,
                    ' hence the Case on aktJahr. A hidden entry ('0') or a one-off from another
                    ' year matches no case, and this code then checks no option.
                    Select Case reader("intervall").ToString()
                        Case = "Geb"
                            ' The year is filled in only after checking, because
                            ' OptGeburtstag_CheckedChanged empties tbgebjahr and tbUhrzeit. A
                            ' loaded birthday therefore loses its time.
                            optGeburtstag.Checked = True
                            ' Save stores geb as CurDatum with the year box appended, so only a
                            ' ten-character value carries a year, at positions 6 to 9; otherwise
                            ' the year box stays empty.
                            If reader("geb").ToString().Length = 10 Then
                                tbgebjahr.Text = reader("geb").ToString.Substring(6, 4)
                            End If
                        Case = aktJahr
                            RBeinmalig.Checked = True
                        Case "ab50"
                            optGeburtstag.Checked = True
                            If reader("geb").ToString().Length = 10 Then
                                tbgebjahr.Text = reader("geb").ToString.Substring(6, 4)
                            End If
                            CHKab50.Checked = True
                        Case "monatlich"
                            RBmonatlich.Checked = True
                        Case "vierteljährlich"
                            RBvierteljährlich.Checked = True
                            ' Save writes a quarterly start month as characters 3 and 4 of geb,
                            ' from the combo index plus one. Subtracting one restores the index,
                            ' so '03' gives index 2.
                            CBabMonat.SelectedIndex = CInt(reader("geb").ToString().Substring(3, 2)) - 1
                        Case "jährlich"
                            RBjährlich.Checked = True
                    End Select

                    ' Kennfarbe mit Text aus der Farbcodeliste versehen
                    ' Aus dem DGV die passende Farbe dem Aktindex zugewiesen und den Namen anzeigen

                    For i = 0 To DGVFarben.Rows.Count - 1
                        ' Colours are matched by name. The matching row becomes current and
                        ' DGVFarben_CellClick is called directly; that handler reads CurrentRow,
                        ' not its event argument, so setting CurrentCell first is what selects the
                        ' colour shown in LBLFarbcode.
                        If DGVFarben.Rows(i).Cells(1).Style.BackColor.Name = reader("farbcode").ToString Then
                            Merkfarbe = reader("farbcode").ToString
                            DGVFarben.CurrentCell = DGVFarben.Rows(i).Cells(0)
                            DGVFarben_CellClick(sender, s)
                            Exit For
                        End If
                    Next
                Loop
                reader.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & "Daten konnten nicht eingelesen werden!")
                con.Close()
                Return
            End Try
            con.Close()

        End If
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' A title with a comma, colon or asterisk is rejected before anything is written or the
        ' cursor changes.
        If tbTitel.Text.Contains(",") Or tbTitel.Text.Contains(":") Or tbTitel.Text.Contains("*") Then
            MessageBox.Show("Unerlaubte Zeichen im Titel (',' ':' '*')", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' The spinner gives the end day: one after the start day is stored as two digits, any
        ' other is cleared.
        endTag = UPDBis.Value
        If IsInteger(endTag) = True Then
            If CInt(endTag) > CInt(CurDatum.Substring(0, 2)) Then
                ' For example, start day 05 with the spinner at 9 stores '09', while the spinner
                ' at 5 or lower stores an empty end day.
                endTag = Format(UPDBis.Value, "00")
            Else
                endTag = ""
            End If
        End If
        Dim beitext As String = ""
        ' One-off and yearly entries store day and month plus the current year in geb. A one-off
        ' also uses the year itself as intervall, which Load compares against aktJahr.
        If RBeinmalig.Checked Then
            Intervall = aktJahr
            beitext = CurDatum & aktJahr
        End If

        If RBjährlich.Checked Then
            Intervall = "jährlich"
            beitext = CurDatum & aktJahr
        End If

        If RBmonatlich.Checked Then
            Intervall = "monatlich"
            ' Monthly entries keep only the day from CurDatum and a fixed month 01.
            beitext = CurDatum.Substring(0, 2) & ".01." & aktJahr
        End If

        If RBvierteljährlich.Checked Then
            Intervall = "vierteljährlich"
            ' Quarterly entries store the start month from the combo, so index 2 gives '03'; Load
            ' reads it back from the same positions.
            beitext = CurDatum.Substring(0, 2) & "." & Format(CBabMonat.SelectedIndex + 1, "00") & "." & aktJahr
        End If

        If optGeburtstag.Checked Then
            If CHKab50.Checked Then
                Intervall = "ab50"
            Else
                Intervall = "Geb"
            End If
            ' A birthday stores day and month with the year box appended. With an empty year, Load
            ' reads the value back without a year because it is not ten characters long.
            beitext = CurDatum + tbgebjahr.Text
        End If
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
        cmd.Connection = con
        con.Open()
        Try
            If DatNeu = True Then
                ' Single quotes in the text fields are doubled so the text fits inside the quoted
                ' SQL literals. ltztaktu gets today's date, son1 the shared merkZusatz, and
                ' farbcode the name of the colour shown in LBLFarbcode.
                cmd.CommandText = "insert into Daten (name, zusatz, tel1, geb, ltztaktu, intervall, son1, listenindex, uhrzeit, endtag, farbcode) values ('" &
                Replace(tbTitel.Text, "'", "''") & "', '" & Replace(tbZusatz.Text, "'", "''") & "', '" & Replace(TBTelefon.Text, "'", "''") & "', '" & Replace(beitext, "'", "''") & "', '" & Format(Now(), "dd.MM.yyyy") & "', '" & Intervall & "', '" & merkZusatz & "', " & CInt(CurListenindex) & ", '" & Replace(tbUhrzeit.Text, "'", "''") & "', '" & endTag & "', '" & LBLFarbcode.BackColor.Name & "')"
            Else
                ' The same columns are written for the row whose index is Aktindex.
                cmd.CommandText = "update Daten set name = '" & Replace(tbTitel.Text, "'", "''") & "', zusatz = '" & Replace(tbZusatz.Text, "'", "''") & "', tel1 = '" & Replace(TBTelefon.Text, "'", "''") & "', geb = '" & Replace(beitext, "'", "''") & "', ltztaktu = '" & Format(Now(), "dd.MM.yyyy") & "', intervall = '" & Intervall & "', son1 = '" & merkZusatz & "', listenindex = " & CInt(CurListenindex) & ", uhrzeit = '" & Replace(tbUhrzeit.Text, "'", "''") & "', endtag = '" & endTag & "', farbcode = '" & LBLFarbcode.BackColor.Name & "' where index = " & Aktindex
            End If
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' On failure the method returns before the panel is touched, the cursor is reset or
            ' the form is closed.
            MessageBox.Show(ex.Message & Environment.NewLine & "Speichern fehlgeschlagen!")
            con.Close()
            Return
        End Try
        con.Close()

        If DatNeu Then
            ' abspeichern des neuen Eintrags im Panel1 der Termine
            FrmTerm.PanelEinlesen()
        Else
            ' Anzeige von Panel1 anpassen
            For I = 0 To FrmTerm.Controls(Panelname).Controls.Count - 1
                ' alter Text zum Button suchen und Fund ersetzen
                If FrmTerm.Controls(Panelname).Controls(I).Name = aktButton Then
                    ' The panel control named aktButton gets the new text and colours, and Exit
                    ' For ends the search at the first match.
                    With FrmTerm.Controls(Panelname).Controls(I)
                        ' Birthday-style entries show the year in brackets, other entries show the
                        ' time after the title.
                        If optGeburtstag.Checked Or CHKab50.Checked = True Then
                            .Text = tbTitel.Text & " (" & tbgebjahr.Text & ")"
                        Else
                            .Text = tbTitel.Text & " " & tbUhrzeit.Text
                        End If
                        .BackColor = LBLFarbcode.BackColor
                        ' White text is used on the four tag colours listed here, while
                        ' DGVFarben_CellClick uses white only for Blue and Green.
                        If LBLFarbcode.BackColor = Color.Blue Or LBLFarbcode.BackColor = Color.Green Or LBLFarbcode.BackColor = Color.Gray Or LBLFarbcode.BackColor = Color.Red Then
                            .ForeColor = Color.White
                        Else
                            .ForeColor = Color.Black
                        End If
                        Exit For
                    End With
                End If
            Next
        End If
        ' The database goes to NutzDBhochladen only outside Entwicklung mode and when nutzDBteilen
        ' is '1'.
        If Entwicklung = False And nutzDBteilen = "1" Then
            NutzDBhochladen()
        End If

        Cursor = Cursors.Default
        ' PbOK stays visible until Timer1 ticks and Timer1_Tick closes the form.
        PbOK.Visible = True
        Timer1.Start()

    End Sub

    Private Sub OptGeburtstag_CheckedChanged(sender As Object, e As EventArgs) Handles optGeburtstag.CheckedChanged
        ' CheckedChanged also fires when an option is cleared, so each handler does its work only
        ' when its own option becomes checked.
        If optGeburtstag.Checked Then
            lblGebJahr.Enabled = True
            LBLUhrzeit.Enabled = False
            tbUhrzeit.Text = ""
            tbUhrzeit.Enabled = False
            ' Clearing the year here is why Load fills tbgebjahr only after checking this option.
            tbgebjahr.Text = ""
            tbgebjahr.Enabled = True
            LBLVom.Enabled = False
            LBLVon.Enabled = False
            LBLBis.Enabled = False
            UPDBis.Enabled = False
            LBLBisDatum.Enabled = False
            LBLBisDatum.Text = ""
            ' zurück auf Geb & nur geburtstagslisten anzeigen
            Merkintervall = "Geb"
            ' Birthday entries may go into any list except 'Termine'; the one-off and yearly
            ' handlers show the opposite set.
            For i = 0 To DGVListen.Rows.Count - 1
                If DGVListen(0, i).Value.ToString() = "Termine" Then
                    DGVListen.Rows(i).Visible = False
                Else
                    DGVListen.Rows(i).Visible = True
                End If
            Next

            CHKab50.Enabled = True

        End If

    End Sub

    Private Sub RBeinmalig_CheckedChanged(sender As Object, e As EventArgs) Handles RBeinmalig.CheckedChanged
        If RBeinmalig.Checked = True Then
            ' Uhrzeit anzeigen, Termin einmalig am angezeigtem Datum, Option nicht verfügbar
            Merkintervall = aktJahr
            LBLVom.Enabled = True
            LBLVon.Enabled = True
            LBLBis.Enabled = True
            UPDBis.Enabled = True
            LBLBisDatum.Enabled = True
            ' The label after the spinner completes the end date with the current month and year;
            ' the yearly handler leaves out the year.
            LBLBisDatum.Text = "." & aktMonat & "." & aktJahr
            tbgebjahr.Enabled = False
            tbUhrzeit.Enabled = True
            lblGebJahr.Enabled = False
            CHKab50.Enabled = False
            For i = 0 To DGVListen.Rows.Count - 1
                If DGVListen(0, i).Value.ToString() <> "Termine" Then
                    DGVListen.Rows(i).Visible = False
                Else
                    DGVListen.Rows(i).Visible = True
                End If
            Next
        End If

    End Sub

    Private Sub RBjährlich_CheckedChanged(sender As Object, e As EventArgs) Handles RBjährlich.CheckedChanged
        If RBjährlich.Checked = True Then
            ' alle Termine jährlich, ab 50 nicht verfügbar
            LBLVom.Enabled = True
            LBLVon.Enabled = True
            tbUhrzeit.Enabled = True
            LBLBis.Enabled = True
            UPDBis.Enabled = True
            LBLBisDatum.Enabled = True
            LBLBisDatum.Text = "." & aktMonat & "."
            CHKab50.Enabled = False
            Merkintervall = "jährlich"
            For i = 0 To DGVListen.Rows.Count - 1
                If DGVListen(0, i).Value.ToString() <> "Termine" Then
                    DGVListen.Rows(i).Visible = False
                Else
                    DGVListen.Rows(i).Visible = True
                End If
            Next
        End If

    End Sub

    Private Sub RBvierteljährlich_CheckedChanged(sender As Object, e As EventArgs) Handles RBvierteljährlich.CheckedChanged
        If RBvierteljährlich.Checked Then
            Merkintervall = "vierteljährlich"
            LBLVom.Enabled = True
            ' Monthly and quarterly leave the list filter as the previously checked option set it.
            LBLVon.Enabled = False
            tbUhrzeit.Enabled = True
            LBLBis.Enabled = True
            UPDBis.Enabled = True
            LBLBisDatum.Enabled = True
            LBLBisDatum.Text = ""
        End If
    End Sub

    Private Sub RBmonatlich_CheckedChanged(sender As Object, e As EventArgs) Handles RBmonatlich.CheckedChanged
        If RBmonatlich.Checked Then
            Merkintervall = "monatlich"
            LBLVom.Enabled = True
            LBLVon.Enabled = False
            tbUhrzeit.Enabled = True
            LBLBis.Enabled = True
            UPDBis.Enabled = True
            LBLBisDatum.Enabled = True
            LBLBisDatum.Text = ""
        End If
    End Sub


    Private Sub CMDlöschen_Click(sender As Object, e As EventArgs) Handles CMDlöschen.Click
        ' Hiding keeps the row but sets intervall to '0', a value that Load's option selection
        ' does not match.
        DialogResult = MessageBox.Show("Wollen Sie den Termin '" & CurDatum & " " & Merkname & "' aus der automatischen Anzeige nehmen?", "Termin ändern", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If DialogResult = DialogResult.Yes Then
            Fehler = False
            con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
            cmd.Connection = con
            con.Open()
            Try
                cmd.CommandText = "update Daten set intervall ='0', ltztaktu ='" & Format(Now(), "dd.MM.yyyy") & "' where index = " & Aktindex
                cmd.ExecuteNonQuery()
                con.Close()

                ' Termin aus panel1 (frmterm) löschen
                For Index = 0 To FrmTerm.Controls(Panelname).Controls.Count - 1
                    ' Panel controls are named after the row index. Exit For follows the removal,
                    ' so the loop never reaches the shifted indexes or the old upper bound.
                    If FrmTerm.Controls(Panelname).Controls(Index).Name = CStr(Aktindex) Then
                        FrmTerm.Controls(Panelname).Controls.RemoveAt(Index)
                        Exit For
                    End If
                Next
                If Entwicklung = False And nutzDBteilen = "1" Then
                    NutzDBhochladen()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message & Environment.NewLine & "Automatische Anzeige ausschalten ist fehlgeschlagen!")
                con.Close()
                Fehler = True
            End Try
        End If
        ' The confirmation and timer run whether the user answered yes or no and after a failure,
        ' so the form closes in every case.
        PbOK.Visible = True
        Timer1.Start()
    End Sub

    Private Sub TbUhrzeit_Leave(sender As Object, e As EventArgs) Handles tbUhrzeit.Leave
        If tbUhrzeit.Text = "" Then
            Exit Sub
        End If
        ' Only the length is checked. A five-character entry gets a colon as its third character,
        ' so '14.30' becomes '14:30'; any other non-empty length sends the focus back.
        If tbUhrzeit.Text.Length <> 5 Then
            MessageBox.Show("Zeitformat falsch!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbUhrzeit.Select()
        Else
            Dim Zeit As String = tbUhrzeit.Text
            tbUhrzeit.Text = Zeit.Substring(0, 2) & ":" & Zeit.Substring(3, 2)
        End If
    End Sub

    Private Sub DGVListen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVListen.CellClick
        ' The list key comes from column 1 of the current row and is what Save writes as
        ' listenindex; the tooltip names the target list.
        CurListenindex = DGVListen(1, DGVListen.CurrentRow.Index).Value.ToString
        ToolTip1.SetToolTip(SaveButton, "in Liste '" & DGVListen(0, DGVListen.CurrentRow.Index).Value.ToString & "' speichern")
    End Sub

    Private Sub CMDKill_Click(sender As Object, e As EventArgs) Handles CMDKill.Click
        DialogResult = MessageBox.Show("Wollen Sie den Termin '" & merkDatum & " " & Merkname & "' endgültig und unwiderbringlich löschen?", "Termin löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Unlike hiding, this removes the row from Daten entirely. On No the method exits and the
        ' form stays open.
        If DialogResult = DialogResult.No Then Exit Sub

        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
        cmd.Connection = con
        con.Open()
        Try
            cmd.CommandText = "delete from Daten where index = " & Aktindex
            cmd.ExecuteNonQuery()
            con.Close()
            For Index = 0 To FrmTerm.Controls(Panelname).Controls.Count - 1
                If FrmTerm.Controls(Panelname).Controls(Index).Name = CStr(Aktindex) Then
                    FrmTerm.Controls(Panelname).Controls.RemoveAt(Index)
                    Exit For
                End If
            Next
            If Entwicklung = False And nutzDBteilen = "1" Then
                NutzDBhochladen()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & Environment.NewLine & "Löschen fehlgeschlagen!")
            con.Close()
            Fehler = True
        End Try

        ' This is reached after success and after a failure, so the form closes either way.
        PbOK.Visible = True
        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Closing on the first tick leaves the PbOK confirmation on screen for one timer interval
        ' after save, hide or delete.
        Close()
    End Sub

    Private Sub DGVFarben_CellClick(sender As Object, s As DataGridViewCellEventArgs) Handles DGVFarben.CellClick
        ' This handler works from CurrentRow instead of its event argument, which lets Load call
        ' it after setting CurrentCell.
        Dim Zeile As Integer = DGVFarben.CurrentRow.Index
        Dim Farbchen As Color = DGVFarben.Rows(Zeile).Cells(1).Style.BackColor
        TBFarbkennung.Text = DGVFarben(0, Zeile).Value.ToString
        ' Setting the text above fires TBFarbkennung_TextChanged while Farbcode still holds the
        ' old label, which can enable the rename button. The button is disabled again at the end,
        ' so a plain pick offers no rename.
        Farbcode = TBFarbkennung.Text
        LBLFarbcode.BackColor = Farbchen
        LBLFarbcode.Text = DGVFarben(0, DGVFarben.CurrentRow.Index).Value.ToString
        If Farbchen = Color.Blue Or Farbchen = Color.Green Then
            LBLFarbcode.ForeColor = Color.White
        Else
            LBLFarbcode.ForeColor = Color.Black
        End If
        BTNFarbspeich.Enabled = False
    End Sub

    Private Sub BTNFarbspeich_Click(sender As Object, e As EventArgs) Handles BTNFarbspeich.Click
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Anwendungspfad & "Daten\adrnutz.mdb"
        Dim mitKonstantenupdate As Boolean
        cmd.Connection = con
        con.Open()
        Try
            ' The tag is renamed in Farbwerte using the ID in column 2 of the current colour row;
            ' only the title changes, not the colour.
            cmd.CommandText = "update Farbwerte set titel = '" & Replace(TBFarbkennung.Text, "'", "''") & "'where ID = " & DGVFarben(2, DGVFarben.CurrentRow.Index).Value.ToString
            cmd.ExecuteNonQuery()
            con.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & "Kennfarbe konnte nicht gespeichert werden!")
            con.Close()
            Exit Sub
        End Try
        ' The grid takes the new title only after the database update succeeded.
        DGVFarben(0, DGVFarben.CurrentRow.Index).Value = TBFarbkennung.Text
        BTNFarbspeich.Enabled = False
        ' wenn die Farbe verändert wurde und der Datensatz mit Konstanten arbeitet!
        If RBjährlich.Checked Or RBmonatlich.Checked Or RBvierteljährlich.Checked Or optGeburtstag.Checked Then
            ' The offer to recolour all entries of the same kind applies only to recurring
            ' options, and only when the chosen colour differs from the one loaded into Merkfarbe.
            If DGVFarben.Rows(DGVFarben.CurrentRow.Index).Cells(1).Style.BackColor.Name <> Merkfarbe Then
                DialogResult = MessageBox.Show("Alle gleichartigen Einträge von '" & TBFarbkennung.Text & "' auf die Farbe '" & DGVFarben.Rows(DGVFarben.CurrentRow.Index).Cells(1).Style.BackColor.Name & "'  ändern?", "Farbkennung", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If DialogResult = DialogResult.Yes Then
                    mitKonstantenupdate = True
                End If
            End If
        End If
        ' und nun in datenprüfen update in Konstanten
        If mitKonstantenupdate = True Then
            ' When accepted, every Daten row whose intervall equals the current kind gets the
            ' chosen colour name.
            con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DatenDB
            cmd.Connection = con
            con.Open()
            Try
                ' Merkintervall stays "Geb" when the ab50 box is ticked; the rows then have the
                ' intervall 'ab50' that saving gives them.
                cmd.CommandText = "update Daten set farbcode = '" & DGVFarben.Rows(DGVFarben.CurrentRow.Index).Cells(1).Style.BackColor.Name & "'where intervall = '" & If(optGeburtstag.Checked And CHKab50.Checked, "ab50", Merkintervall) & "'"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & "Kennfarbe konnte nicht auf gleichartige Einträge übertragen werden!")
            End Try
            con.Close()
        End If
    End Sub

    Private Sub TBFarbkennung_TextChanged(sender As Object, e As EventArgs) Handles TBFarbkennung.TextChanged
        ' The button turns on once the text differs from the picked label. Typing the label back
        ' leaves it on until the next pick or save.
        If Farbcode <> TBFarbkennung.Text Then
            BTNFarbspeich.Enabled = True
        End If
    End Sub
End Class
