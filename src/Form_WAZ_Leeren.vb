''' <summary>
''' Confirms and runs the deletion of the checked weekdays, either for all entries or for one chosen
''' matchcode, and then refreshes the calendar sheet. Load builds the list so that each list index
''' equals the matchcode number, with 0 meaning all. The OK handler hides Kalenderblatt's calendar
''' while the asynchronous delete runs, restores it on either outcome, and reloads it only on
''' success.
''' </summary>
Public Class Form_WAZ_Leeren
    Private Sub Form_WAZ_Leeren_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("-- ALLE --")
        ' Entry i lands at list index i, so choosing Matchcode(5) passes SelectedIndex 5 to
        ' SQL_WAZLeeren, and "-- ALLE --" passes 0.
        For i = 1 To 99
            ComboBox1.Items.Add(Module_Allgemein.Matchcode(i))
        Next
        ComboBox1.SelectedIndex = 0

        ' Any nonzero Userlevel(4) enables OK; zero leaves the dialog unable to delete.
        Button_OK.Enabled = CBool(Form5_Anmelden.Userlevel(4))
    End Sub

    Private Sub Form_WAZ_Leeren_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, whether or not anything was deleted.
        Module_Allgemein.vTastensperre = True
    End Sub

    Private Async Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim s As String

        s = ""
        ' s only feeds the confirmation text; with no day checked the message lists no days, but
        ' OK still calls the delete.
        If CheckBox_Montag.Checked = True Then s = s & "Montag" & vbNewLine
        If CheckBox_Dienstag.Checked = True Then s = s & "Dienstag" & vbNewLine
        If CheckBox_Mittwoch.Checked = True Then s = s & "Mittwoch" & vbNewLine
        If CheckBox_Donnerstag.Checked = True Then s = s & "Donnerstag" & vbNewLine
        If CheckBox_Freitag.Checked = True Then s = s & "Freitag" & vbNewLine
        If CheckBox_Samstag.Checked = True Then s = s & "Samstag" & vbNewLine
        If CheckBox_Sonntag.Checked = True Then s = s & "Sonntag" & vbNewLine
        If MessageBox.Show("Die Wochentage " & vbNewLine & s & vbNewLine & vbNewLine & "von" & vbNewLine & ComboBox1.Text.ToString & vbNewLine & vbNewLine & " werden gelöscht!" & vbNewLine & "Sind Sie sicher?", "WAZ leeren - Sicherheitsabfrage", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
            Me.UseWaitCursor = True
            Kalenderblatt.bitte_warten.Visible = True
            Kalenderblatt.Panel_Kalender.Visible = False
            Kalenderblatt.StatusStrip1.Visible = False
            ' Each branch below pairs this with ResumeLayout, so the sheet is never left suspended
            ' or hidden.
            Kalenderblatt.SuspendLayout()
            ' Zeitüberschreitung und Datenbankfehler kommen als Ausnahme: protokollieren, die Meldung folgt unten
            Dim vGeleert As Boolean = False
            Try
                vGeleert = Await Module_Kalenderbearbeitung.SQL_WAZLeeren(CheckBox_Montag.Checked, CheckBox_Dienstag.Checked, CheckBox_Mittwoch.Checked, CheckBox_Donnerstag.Checked, CheckBox_Freitag.Checked, CheckBox_Samstag.Checked, CheckBox_Sonntag.Checked, ComboBox1.SelectedIndex)
            Catch ex As Exception
                Module_Allgemein.WriteLogging("Fehler", ex.Message & Environment.NewLine & ex.StackTrace, 9999, TraceEventType.Error)
            End Try
            ' vGeleert stays False after a caught exception, so an exception and a False result
            ' both show the timeout message.
            If Not vGeleert Then
                Kalenderblatt.bitte_warten.Visible = False
                Kalenderblatt.Panel_Kalender.Visible = True
                Kalenderblatt.StatusStrip1.Visible = True
                Kalenderblatt.ResumeLayout()
                Me.UseWaitCursor = False
                MessageBox.Show("Die Kalenderdatenbank - Termin leeren - konnte nicht aktualisiert werden (Zeitüberschreitung)!", "WAZ leeren", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Kalenderblatt.bitte_warten.Visible = False
                Kalenderblatt.Panel_Kalender.Visible = True
                Kalenderblatt.StatusStrip1.Visible = True
                Kalenderblatt.ResumeLayout()
                Me.UseWaitCursor = False
                ' Reloads the sheet through its own menu handler, only after a successful delete.
                Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
            End If
        End If
    End Sub
End Class
