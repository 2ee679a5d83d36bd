Public Class Form_Terminkalender_Leeren

    Private Sub Form_Terminkalender_Leeren_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ComboBox1.Items.Clear()
        'Schon mal "-- ALLE --" einfügen !!
        ComboBox1.Items.Add(("-- ALLE --"))
        'Jetzt die Matchcodes
        For i = 1 To 99
            ComboBox1.Items.Add(Matchcode(i))
        Next
        ' Index 0 is "-- ALLE --" and item i holds Matchcode(i), so SelectedIndex is handed on as
        ' 0 for all calendars or as the calendar number 1 to 99.
        ComboBox1.SelectedIndex = 0

        'Zugriffsrecht auf Termine leeren
        Button_OK.Enabled = Form5_Anmelden.Userlevel(4)

    End Sub

    Private Sub Form_Terminkalender_Leeren_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        vTastensperre = True

    End Sub

    Private Async Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ' Anything but OK, including closing the box, leaves all appointments untouched.
        If MessageBox.Show("ALLE Termine vom" & vbCrLf &
                           DatumStart.Value.ToString("dd.MM.yyyy") & " bis zum " & DatumZiel.Value.ToString("dd.MM.yyyy") & vbCrLf & vbCrLf &
                           "von" & vbCrLf & ComboBox1.Text.ToString() & vbCrLf & vbCrLf &
                           " werden gelöscht!" & vbCrLf & "Sind Sie sicher?",
                           "Termine leeren - Sicherheitsabfrage",
                           MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then Exit Sub

        UseWaitCursor = True
        'UI ausblenden während der Aktualisierung
        Kalenderblatt.bitte_warten.Visible = True
        Kalenderblatt.Panel_Kalender.Visible = False
        Kalenderblatt.StatusStrip1.Visible = False
        ' Paired with ResumeLayout after the deletion, successful or not.
        Kalenderblatt.SuspendLayout()

        ' Ausführen der asynchronen Funktion und auf das Ergebnis warten
        ' Zeitüberschreitung und Datenbankfehler kommen als Ausnahme: protokollieren, die Meldung folgt unten
        Dim vGeleert As Boolean = False
        Try
            vGeleert = Await (SQL_TerminkalenderLeeren(DatumStart.Value, DatumZiel.Value, ComboBox1.SelectedIndex))
        Catch ex As Exception
            WriteLogging("Fehler", ex.Message & Environment.NewLine & ex.StackTrace, 9999, TraceEventType.Error)
        End Try
        If Not vGeleert Then
            ' Wenn das Ergebnis "False" ist, die UI wieder einblenden und eine Warnung anzeigen
            Kalenderblatt.bitte_warten.Visible = False
            Kalenderblatt.Panel_Kalender.Visible = True
            Kalenderblatt.StatusStrip1.Visible = True
            Kalenderblatt.ResumeLayout()
            UseWaitCursor = False
            MessageBox.Show("Die Kalenderdatenbank - Termin leeren - konnte nicht aktualisiert werden (Zeitüberschreitung)!",
                            "Termine leeren", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Kalenderblatt.bitte_warten.Visible = False
            Kalenderblatt.Panel_Kalender.Visible = True
            Kalenderblatt.StatusStrip1.Visible = True
            Kalenderblatt.ResumeLayout()
            UseWaitCursor = False
            ' Reloads the calendar only after it is visible again, so the deleted appointments
            ' disappear from view.
            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        End If

    End Sub
End Class
