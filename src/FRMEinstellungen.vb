''' <summary>
''' Loads the shared settings for the automatic appointment display, display seconds, start option
''' and small monitor into the form's controls. On save it writes the controls back into those
''' shared variables, then stores them in the gebwerte table of Daten\adrnutz.mdb under
''' Anwendungspfad. A select through the shared con, cmd and reader decides whether to insert a
''' first row or update the existing ones, and the form then closes.
''' </summary>
Public Class FRMEinstellungen
    Private Sub FRMEinstellungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If (autoTermin = 1) Then
            CHKeinaus.Checked = True
        Else
            CHKeinaus.Checked = False
        End If
        If (gebJed = 1) Then
            RBjederStart.Checked = True
        Else
            RBjederStart.Checked = False
        End If
        ' DisplaySeconds shows whatever Timer holds, which is 0 whenever the auto display was
        ' saved off.
        DisplaySeconds.Value = Timer
        If (klMonitor = "1") Then
            CHKklein.Checked = True
        Else
            CHKklein.Checked = False
        End If

    End Sub

    Private Sub BTNSpeichern_Click(sender As Object, e As EventArgs) Handles BTNSpeichern.Click
        ' AutoterminAnzeige
        If CHKeinaus.Checked = True Then
            autoTermin = 1
        Else
            autoTermin = 0
        End If

        ' Anzeigezeit
        If autoTermin = 1 Then
            ' Unchecking the auto display stores 0, so the previously chosen seconds are lost.
            Timer = DisplaySeconds.Value
        Else
            Timer = 0
        End If

        ' Start x täglich
        If RBjederStart.Checked = True Then
            gebJed = 1
        Else
            gebJed = 0
        End If

        ' Kleiner Monitor bei betrieb
        If CHKklein.Checked = True Then
            klMonitor = "1"
        Else
            klMonitor = "0"
        End If

        ' Returning here leaves the shared variables changed but unsaved, and keeps the form open.
        If System.IO.File.Exists(Anwendungspfad & "Daten\adrnutz.mdb") = False Then
            MessageBox.Show("'" & Anwendungspfad & "Daten\adrnutz.mdb' nicht gefunden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Anwendungspfad & "Daten\adrnutz.mdb"
        cmd.Connection = con
        cmd.CommandText = "select * from gebwerte"
        con.Open()
        reader = cmd.ExecuteReader

        If Not reader.HasRows Then
            ' The reader must be closed before ExecuteNonQuery can run on the same connection.
            reader.Close()
            Try
                cmd.CommandText = "insert into gebwerte (autotermin, gebjed, timer, klmonitor) values ('" & autoTermin & "', '" & gebJed & "', '" & Timer & "', '" & klMonitor & "')"
                cmd.ExecuteNonQuery()
                MessageBox.Show("Neue Werte gespeichert!", "Automatische Terminanzeige speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            reader.Close()
            Try
                ' With no WHERE clause this overwrites every row in gebwerte.
                cmd.CommandText = "update gebwerte set autotermin = '" & autoTermin & "', gebjed = '" & gebJed & "', timer = '" & Timer & "', klmonitor = '" & klMonitor & "'"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                con.Close()
            End Try
        End If
        con.Close()

        ' Reached even when the insert or update failed, after its message.
        Close()
    End Sub
End Class
