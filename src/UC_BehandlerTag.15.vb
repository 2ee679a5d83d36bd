' Merges calendar entries through three context-menu commands on this practitioner-day control,
' with text comparison set to ignore case. A single merge cuts the block entries above the
' selected slot, highest index first. It then recreates one appointment from the kept entry's
' stored values and the interval shown in the status label. The column and week merges pause the
' refresh timer, cancel a running week read and show the progress form. They then call
' BlockbildungVerfuegbar for one day/practitioner pair or for each pair of the week, and redisplay
' through DatumAnzeigen. Every path ends by setting vTastensperre to True.
Option Compare Text

Imports System.Windows
Imports FastColoredTextBoxNS
Imports MessagingToolkit

Partial Public Class UC_BehandlerTag
    Inherits UserControl

    Private Async Sub ContextMenu_Zusammenfassen_Click(sender As Object, e As EventArgs) Handles ContextMenu_Zusammenfassen.Click

        'Termin aktueller Datenbankstand
        Dim Kalender As Object
        Dim dicBelegteTermine As Object
        ' WAZaktiv picks which calendar array and occupied-slot collection are used; both are held
        ' as Object, so the indexing below is resolved at run time.
        If WAZaktiv Then
            Kalender = KalenderWAZ
            dicBelegteTermine = BelegteTermineWAZ
        Else
            Kalender = Module_Allgemein.Kalender
            dicBelegteTermine = BelegteTermine
        End If

        Try

            'Aktuellen Termin in Editierfelder kopieren
            Dim vPacientName As String
            ' These locals get no values here, so they enter EditierfelderSetzen as empty string,
            ' zero or the minimum date, alongside the explicit values passed after them.
            Dim vPacientVorname As String
            Dim vBehandler As Byte
            Dim vTerminStart As DateTime
            Dim vTerminEnde As DateTime
            Dim vFarbcode As Short
            Dim vTerminDatum As DateTime

            ' The status text is split on "/" and every part is trimmed, so the indices listed
            ' below can be read with Val or used directly.
            Dim MeinTermin As String() = Split(Kalenderblatt.lblStatus1.Text, "/")
            For i = 0 To MeinTermin.Length - 1
                MeinTermin(i) = Trim(MeinTermin(i))
            Next
            'MeinTermin(0) = Uhrzeit
            'MeinTermin(1) = Intervall
            'MeinTermin(2) = WochentagDatum
            'MeinTermin(3) = Behandler
            'MeinTermin(4) = Spalte
            'MeinTermin(5) = Spaltenindex
            'MeinTermin(6) = Blockindex
            'MeinTermin(7) = Fortsatz

            Dim vTermine As Double
            Dim vZaehler As Double

            ' The entry shown is read from columns 0 and 1 of the cell that KalenderIndexErmitteln
            ' resolves from day, column and Spaltenindex. Anything but OK jumps to hell, which
            ' skips every change but still sets vTastensperre.
            If MessageBox.Show("Folgende Kalendereinträge werden zu einem Termin zusammengefasst:" & vbNewLine & vbNewLine &
                               "Datum: " & MeinTermin(2) & vbNewLine &
                               "Zeit: " & MeinTermin(0) & vbNewLine &
                               "Spalte: " & MeinTermin(4) & vbNewLine &
                               "Eintrag: " & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), Val(MeinTermin(5))), 0) & "   /   " & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), Val(MeinTermin(5))), 1) & vbNewLine &
                               vbNewLine &
                               "Sind Sie sicher?",
                               "Sicherheitsabfrage - Termin zusammenfassen",
                               MessageBoxButtons.OKCancel,
                               MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.OK Then GoTo hell

            Me.Cursor = Cursors.WaitCursor
            ' Day and column are taken from the first and third characters of lblStatus2, so each
            ' must be a single digit; a text of "3/1" gives day 3 and column 1.
            markierterTermin(0) = Val(Kalenderblatt.lblStatus2.Text.Substring(0, 1))
            markierterTermin(1) = Val(Kalenderblatt.lblStatus2.Text.Substring(2, 1))
            ' The loop runs from Blockindex down to Spaltenindex + 1. For Spaltenindex 2 and
            ' Blockindex 5 it cuts slots 5, 4 and 3 and keeps slot 2. If Blockindex is not above
            ' Spaltenindex, nothing is cut.
            vTermine = Val(MeinTermin(6))
            vZaehler = Val(MeinTermin(5)) + 1
            For vBlockPosition = vTermine To vZaehler Step -1
                markierterTermin(2) = vBlockPosition
                Await Termin_ausschneiden()
            Next

            ' Pointing the slot index back at the kept entry makes the reads below take its name,
            ' first name and start time.
            markierterTermin(2) = Val(MeinTermin(5))
            ' The start comes from column 2 of the kept entry, and the end is that start plus the
            ' leading number of the interval text with "Minuten" removed. For example, "45
            ' Minuten" and a start of 09:00 give 09:45. The date is monDatum plus the day offset.
            EditierfelderSetzen(vPacientName,
                                vPacientVorname,
                                vBehandler,
                                vTerminStart,
                                vTerminEnde,
                                vFarbcode,
                                vTerminDatum,
                                Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), (markierterTermin(2))), 0),
                                Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), (markierterTermin(2))), 1),
                                Behandler(markierterTermin(1)),
                                monDatum.AddDays(markierterTermin(0)).Date,
                                Convert.ToDateTime(Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), (markierterTermin(2))), 2)),
                                Val(Replace(MeinTermin(1), "Minuten", "")),
                                Convert.ToDateTime(Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), (markierterTermin(2))), 2)).AddMinutes(Val(Replace(MeinTermin(1), "Minuten", ""))),
                                True)
            ' Termin_neuAnlegen writes the merged appointment, and DatumAnzeigen then redraws the
            ' week.
            Await Termin_neuAnlegen("Termine zusammenfassen", False, True)
            Await DatumAnzeigen()

            Me.Cursor = Cursors.Default
hell:
            ' This line is reached both after a completed merge and from the cancel jump.
            vTastensperre = True

        Catch ex As Exception
            ' On any failure the cursor is reset and the exception goes to ErrorLogging; entries
            ' already cut are not restored here.
            Me.Cursor = Cursors.Default
            vTastensperre = True
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Async Sub ContextMenu_ZusammenfassenSpalte_Click(sender As Object, e As EventArgs) Handles ContextMenu_ZusammenfassenSpalte.Click

        Dim vTimerAktiv As Boolean

        'DB Ergänzen
        vTimerAktiv = Kalenderblatt.Timer_Aktualisieren.Enabled

        ' Both indices are the Val of sRight(name, 1) minus one, so a result of 3 gives index 2.
        ' The day comes from the name of the fourth ancestor control.
        Dim vDay As Integer = Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1
        Dim vBehandler As Integer = Val(sRight(Me.Name, 1)) - 1

        'Aktualisierung stoppen
        Kalenderblatt.Timer_Aktualisieren.Stop()
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        'Progressbar anzeigen
        Form_Progressbar.GroupBox2.Text = "Termin schreiben"
        Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
        ' A maximum of 2 matches one step before the merge and one after it.
        Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = 2
        Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
        Form_Progressbar.Show()

        'Status 1
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        Try
        'Automatische Terminzusammenfassung
        If vAutoZusammenfassen Then
            ' A False result from BlockbildungVerfuegbar becomes an exception handled by the
            ' Catch. When vAutoZusammenfassen is off, only the progress form is shown.
            If Not Await BlockbildungVerfuegbar(vDay, vBehandler) Then Throw New Exception("Die Kalenderdatenbank - Termine zusammmenfassen - konnte nicht aktualisiert werden (Zeitüberschreitung)!")

            Await DatumAnzeigen()
        End If


        'Progressbar verstecken
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
        ' The two-second pause keeps the completed bar visible before the form closes.
        Await Task.Delay(2000)
        Form_Progressbar.Close()
        Catch ex As Exception
            Form_Progressbar.Close()
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        'Aktualiserung starten
        If vTimerAktiv Then Kalenderblatt.Timer_Aktualisieren.Start()

        ' The timer restart and key flag come after the Try, so they run on error too.
        vTastensperre = True

    End Sub

    Private Async Sub ContextMenu_ZusammenfassenWoche_Click(sender As Object, e As EventArgs) Handles ContextMenu_ZusammenfassenWoche.Click

        Me.UseWaitCursor = True

        Dim vTimerAktiv As Boolean

        'DB Ergänzen
        vTimerAktiv = Kalenderblatt.Timer_Aktualisieren.Enabled

        'Aktualisierung stoppen
        Kalenderblatt.Timer_Aktualisieren.Stop()
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        'Progressbar anzeigen
        Form_Progressbar.GroupBox2.Text = "Termin schreiben"
        Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
        ' 51 steps is one for the connection, 7 × 7 for the day/column loop and one before
        ' display. An early Exit For skips steps, so the bar may not fill.
        Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = 51
        Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
        Form_Progressbar.Show()

        Try

            'Verbindung zur Datenbank herstellen
            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {False, 2})
            ' The wait limit is derived from the ConnectionWait setting times 500, and a timeout
            ' is reported as an exception. A False result flag is reported the same way.
            If Not Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) Then Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            If Not Form_Backgroundworker.bgw_SQLheaderGlobalResult Then Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")

            'Status 1
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            For vDay = 0 To 6
                For vBehandler = 0 To 6

                    Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

                    ' A zero in Module_Allgemein.Behandler ends that day's column loop, so later
                    ' columns are skipped. This check uses that array whatever WAZaktiv is.
                    If Module_Allgemein.Behandler(vBehandler) = 0 Then Exit For

                    If vAutoZusammenfassen Then
                        If Not Await BlockbildungVerfuegbar(vDay, vBehandler) Then Throw New Exception("Die Kalenderdatenbank - Termine zusammmenfassen - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                    End If

                Next
            Next


            'Status 2
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            'Woche anzeigen
            Await DatumAnzeigen()
            ' The shared gMyConnection is closed and set to Nothing, so later database code has to
            ' open a new connection.
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing

            'Progressbar anzeigen
            Await Task.Delay(2000)

            'Progressbar verstecken
            Form_Progressbar.Close()

        Catch ex As Exception
            Form_Progressbar.Close()
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' The Catch also closes the connection, including when the failure happened before it
            ' was opened.
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing
        End Try

        vTastensperre = True

        'Woche anzeigen
        Await DatumAnzeigen()

        'Aktualiserung starten
        If vTimerAktiv Then Kalenderblatt.Timer_Aktualisieren.Start()

        Me.UseWaitCursor = False

    End Sub

End Class
