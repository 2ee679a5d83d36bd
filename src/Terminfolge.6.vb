' Books every appointment queued in ListView1 into the calendar database, one group of up to seven
' therapists at a time. For each group it rewrites the therapist selection in
' wochenplan_lokal.ini, re-reads the globals and rebuilds the calendar. It then books each
' matching row through EditierfelderSetzen followed by Termin_neuAnlegen: an optional travel-there
' block, the appointment itself, then an optional travel-back block. Each row is marked "gebucht"
' or "FEHLER" and copied into Terminlistenfeld. Afterwards the saved ini values and the view are
' restored and the shared connection is closed; a failure goes through the Catch and then the
' restore after the Try. Option Compare Text makes the = and Select Case string tests below
' case-insensitive, so "Bestand" matches "bestand".
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices.ComTypes
Imports System.Threading
Imports MySqlConnector
Imports Vadavo.NEscPos
Imports UtfUnknown
Imports Wochenplan.Form_FehlerBeimTerminladen
Imports Wochenplan.Module_Allgemein
Imports Wochenplan.Module_Api_Feiertage
Imports Wochenplan.Module_EigeneFunktionen
Imports Wochenplan.Module_Kalenderbearbeitung
Imports Wochenplan.Module_PDF
Imports Timer = System.Windows.Forms.Timer

Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works through the list in passes, because the calendar view and the Behandler array hold at
    ''' most seven therapists at once.
    ''' </summary>
    Private Async Sub Button_Buchen_Click(sender As Object, e As EventArgs) Handles Button_Buchen.Click
        ' An empty list returns before any timer, ini value or view has been touched.
        If ListView1.Items.Count = 0 Then
            MessageBox.Show("Es gibt noch nichts zum Buchen! Bitte erst Termine vormerken.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim vZeitmessung_start As New Stopwatch
        vZeitmessung_start.Start()
        ' The refresh timer's state is remembered so that both exit paths restart it only if it
        ' had been running.
        Dim Time_aktualisieren_war_enabled As Boolean = Kalenderblatt.Timer_Aktualisieren.Enabled
        Kalenderblatt.Timer_Aktualisieren.Stop()
        ' CancelAsync only asks the week reader to stop and does not wait for it.
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then
            Kalenderblatt.bgw_WocheLesen.CancelAsync()
        End If

        ' The "Set" value is read with a default of "1" so it can be written back at the end,
        ' after the booking has forced it to "0".
        Dim temp_aktueller_behandler_string As String = iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1") 'Wert, welcher in Globale_Variable eingelesen wurde
        ' The seven therapist IDs are copied now, because the passes below overwrite the ini keys
        ' and reload the globals.
        Dim speicher_Behandler_Ursprungswerte As Byte() = {Behandler(0), Behandler(1), Behandler(2), Behandler(3), Behandler(4), Behandler(5), Behandler(6)}
        Dim vAbgebrochen As Boolean = False
        Try
            UseWaitCursor = True
            ' Starts as the panel's status text; a successful group booking replaces it for this
            ' row and every later one.
            Dim editierpanel_s_vorgangsstatus As String = Editierpanel_N_Neu.Text

            Kalenderblatt.bitte_warten.Visible = True
            Kalenderblatt.Panel_Kalender.Visible = False
            Kalenderblatt.StatusStrip1.Visible = False
            Kalenderblatt.SuspendLayout()
            Dim temp_editierfeld = Kalenderblatt.UserControl3_Editierfeld1

            ' A fresh 7 x 100 table and count, so a previous booking's rows never show up in this
            ' one.
            Terminlistenfeld = New String(6, 99) {}
            TerminlisteCount = 0

            ' "Set" is held at "0" while the passes run and restored from
            ' temp_aktueller_behandler_string afterwards.
            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", "0")

            ' Collects the distinct therapist IDs from column 10 into an array that always ends
            ' with one spare zero slot. The array starts as {0}, so an ID of 0 counts as already
            ' found and is never added.
            Dim gefundenerBehandler As Byte() = New Byte(0) {}
            For iTempLoop As Integer = 1 To ListView1.Items.Count
                If Array.IndexOf(gefundenerBehandler, Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text)) = -1 Then
                    ' Growing by one and writing to Length-2 fills the old spare slot and leaves a
                    ' new zero at the end. For IDs 3 then 5: {0} becomes {3,0}, then {3,5,0}.
                    ReDim Preserve gefundenerBehandler(gefundenerBehandler.Length)
                    gefundenerBehandler(gefundenerBehandler.Length - 2) = Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text)
                End If
            Next

            Form_Progressbar.ProgressBar_Details.Value = 0
            Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
            ' Each row that gets booked adds two steps, rows already "bestand" or "gebucht" add
            ' one, and one final step follows the loops. Three new rows give 3*2+1 = 7 of a
            ' maximum of 8.
            Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = (ListView1.Items.Count + 1) * 2
            Form_Progressbar.ProgressBar_Details.Maximum = 300
            Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
            Form_Progressbar.ProgressBar_Details.Step = 1
            Form_Progressbar.Show()

            ' Runs the global SQL header worker with the arguments False and 2, and waits for it
            ' before any booking starts.
            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {False, 2})
            ' The wait limit is the numeric value of the last three characters of ConnectionWait
            ' times 500. A value of 30 gives 15000. A False result is treated as a timeout.
            If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, CInt(Val((CDbl(sRight(My.Settings.ConnectionWait, 3))) * 500))) = False Then
                Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            End If
            If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")

            Dim count_next_row As Integer
            Dim status_speichern_temp As Boolean

            ' The pass count comes from the array length including the spare slot. Three IDs
            ' (length 4) give 3\7 = 0, so one pass. Seven IDs (length 8) give 7\7 = 1, so two
            ' passes, and the second one writes only zeros.
            For row As Integer = 0 To (gefundenerBehandler.Length - 1) \ 7
                Form_Progressbar.GroupBox2.Text = "Termin..."
                Await Task.Delay(10)

                ' Pass row fills ini keys Behandler1..7 with IDs row*7 .. row*7+6. Columns past
                ' the end of the array get "0".
                For column As Integer = 0 To 6
                    If row * 7 + column < gefundenerBehandler.Length Then
                        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (column + 1).ToString, gefundenerBehandler(row * 7 + column).ToString)
                    Else
                        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (column + 1).ToString, "0")

                    End If
                Next

                Dim gloGetOutParam As Object = Nothing
                GlobaleVariablenLesen(gloGetOutParam)

                ' The timer is stopped again before every rebuild so it stays off across all
                ' passes.
                Kalenderblatt.Timer_Aktualisieren.Stop()
                Kalenderblatt.Form1NeuAufbauen()
                ' The calendar is rebuilt and redrawn after the globals are re-read, so the
                ' booking below works against this pass's columns.
                Await Kalenderblatt.KalenderAnzeigen(-100, True, False)

                Await DatumAnzeigen()

                ' Every row is visited on every pass. Only rows whose therapist ID is among
                ' Behandler(0..6) are booked here.
                count_next_row = ListView1.Items.Count
                For iTempLoop As Integer = 1 To count_next_row
                    If Array.IndexOf(Behandler, Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text), 0, 7) <> -1 Then
                        ' Rows that are already "bestand" or "gebucht" only advance the progress
                        ' bar and count as saved. Everything else is booked now.
                        Select Case ListView1.Items(iTempLoop - 1).SubItems(5).Text ' terminstatus
                            Case "bestand"
                                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                                StatusSpeichern = True
                            Case "gebucht"
                                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                                StatusSpeichern = True
                            Case Else
                                'Termin speichern
                                Form_Progressbar.GroupBox2.Text = "Termin..." & iTempLoop.ToString & "..."
                                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                                Form_Progressbar.vPasst = False

                                ' Group booking applies only when the panel status ends with
                                ' vTerminstatusString(2) and groups are switched on.
                                If ListView1.Items(iTempLoop - 1).SubItems(5).Text <> "gebucht" AndAlso Editierpanel_N_Neu.Text.EndsWith(vTerminstatusString(2)) AndAlso vGruppenVerwenden = True Then
                                    ' Val reads only the leading number of the panel text, so "12
                                    ' ..." gives group 12.
                                    Dim vGruppe As Integer = CInt(Val(Editierpanel_N_Neu.Text))

                                    Form_Progressbar.bgw_GruppenteilnehmerBuchen.RunWorkerAsync(New Object() {vGruppe, vGruppenteilnehmer})
                                    ' The group wait limit uses the same ConnectionWait value
                                    ' times 2000. On failure, bgwReturn(0) picks the message:
                                    ' "FALSE" means no group database, "ERROR" carries the text in
                                    ' bgwReturn(1), and anything else is shown as a timeout.
                                    If Await Form_Progressbar.warteTerminfolgeBuchungGruppe(CInt(Val((CDbl(sRight(My.Settings.ConnectionWait, 3))) * 2000))) = False Then
                                        'Fehler: Ende!
                                        Select Case Form_Progressbar.bgwReturn(0)
                                            Case "FALSE"
                                                WriteLogging("Terminbuchung", "Gruppenteilnehmer (BackgroundWorker)...abgebrochen (Gruppendatenbank nicht vorhanden)", 0, TraceEventType.Warning, False, False)
                                                MessageBox.Show("Die Gruppenbuchung wurde aufrund eines Fehlers abgebrochen! (keine Gruppendatenbank konfiguriert)", Application.ProductName & " - Datenbankfehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Case "ERROR"
                                                WriteLogging("Terminbuchung", Form_Progressbar.bgwReturn(1), 0, TraceEventType.Error, False, False)
                                                MessageBox.Show(Form_Progressbar.bgwReturn(1), Application.ProductName & " - Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Case Else
                                                WriteLogging("Terminbuchung", "Gruppenteilnehmer (BackgroundWorker)...abgebrochen (Timeout)", 0, TraceEventType.Error, False, False)
                                                MessageBox.Show("Die Gruppenbuchung wurde aufrund eines Fehlers abgebrochen! (Timeout)", Application.ProductName & " - Datenbankfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Select
                                        ' After a failed group booking the row is marked "FEHLER".
                                        ' Exit For then leaves the row loop, so neither this row
                                        ' nor any later row is booked or copied into
                                        ' Terminlistenfeld in this pass.
                                        ListView1.Items(iTempLoop - 1).SubItems(5).Text = "FEHLER"

                                        Exit For
                                    End If
                                    ' The status becomes the group worker's result with
                                    ' vTerminstatusString(2) appended.
                                    editierpanel_s_vorgangsstatus = Form_Progressbar.bgwReturn(1) & vTerminstatusString(2)
                                End If

                                ' Column 7 holds the travel-there minutes. That block is saved
                                ' before the appointment and ends exactly at its start.
                                If CDbl(Val(ListView1.Items(iTempLoop - 1).SubItems(7).Text)) > 0 Then 'Anfahrt vorhanden: zuerst buchen
                                    ' Start time is column 3 minus the travel minutes. For 10:00
                                    ' with 15 minutes, the block runs 09:45–10:00 with a duration
                                    ' of 15. A False from Termin_neuAnlegen throws and ends the
                                    ' whole booking.
                                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, vTerminstatusString(4), vTerminstatusString(3), Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(0).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(iTempLoop - 1).SubItems(7).Text) * (-1)), CType(Val(ListView1.Items(iTempLoop - 1).SubItems(7).Text), Short), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text), True)
                                    If Await Termin_neuAnlegen("Anfahrt aus Vormerkliste anlegen", True, True) = False Then
                                        Throw New Exception("Die Kalenderdatenbank - Anfahrt - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                                    End If
                                    Await DatumAnzeigen()
                                    ' Starts the row's result from StatusSpeichern after the
                                    ' travel block. Without a travel block the row starts as True.
                                    status_speichern_temp = StatusSpeichern
                                Else
                                    status_speichern_temp = True
                                End If
                                Form_Progressbar.ProgressBar_Details.Value = 200
                                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                                Await Task.Delay(10)

                                ' The appointment runs from column 3 for column 9 minutes, using
                                ' the panel's type text and the current status. For 10:00 with 45
                                ' minutes it ends at 10:45.
                                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Editierpanel_T_Neu.Text, editierpanel_s_vorgangsstatus, Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(0).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text), CType(Val(ListView1.Items(iTempLoop - 1).SubItems(9).Text), Short), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(iTempLoop - 1).SubItems(9).Text)), True)
                                If Await Termin_neuAnlegen("Termin aus Vormerkliste anlegen", True, True) = False Then
                                    Throw New Exception("Die Kalenderdatenbank - Termin - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                                End If
                                Await DatumAnzeigen()
                                ' The row counts as saved only if every block saved for it
                                ' succeeded.
                                status_speichern_temp = status_speichern_temp And StatusSpeichern
                                Form_Progressbar.ProgressBar_Details.Value = 250
                                Await Task.Delay(10)

                                ' Column 8 holds the travel-back minutes. That block starts at the
                                ' appointment's end.
                                If CDbl(Val(ListView1.Items(iTempLoop - 1).SubItems(8).Text)) > 0 Then 'Abfahrt vorhanden: anschließend buchen
                                    ' For 10:00 with 45 and 10 minutes, the block runs 10:45–10:55
                                    ' with a duration of 10.
                                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, vTerminstatusString(4), vTerminstatusString(3), Convert.ToByte(ListView1.Items(iTempLoop - 1).SubItems(10).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(0).Text), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(iTempLoop - 1).SubItems(9).Text)), CType(Val(ListView1.Items(iTempLoop - 1).SubItems(8).Text), Short), Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(iTempLoop - 1).SubItems(9).Text) + Val(ListView1.Items(iTempLoop - 1).SubItems(8).Text)), True)
                                    If Await Termin_neuAnlegen("Abfahrt aus Vormerkliste anlegen", True, True) = False Then
                                        Throw New Exception("Die Kalenderdatenbank - Abfahrt - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                                    End If
                                    Await DatumAnzeigen()
                                    status_speichern_temp = status_speichern_temp And StatusSpeichern
                                End If

                                Form_Progressbar.ProgressBar_Details.Value = 300
                                Await Task.Delay(10)

                                ' The row's final status is what later passes and the
                                ' Terminlistenfeld copy below read.
                                If status_speichern_temp Then
                                    ListView1.Items(iTempLoop - 1).SubItems(5).Text = "gebucht"
                                Else
                                    ListView1.Items(iTempLoop - 1).SubItems(5).Text = "FEHLER"
                                End If
                        End Select
                    End If
                    ' Terminlistenfeld is sized 0 to 99, and rows are stored from index 1, so slot
                    ' 0 stays empty and rows from the 100th on are not recorded. This runs for
                    ' every row on every pass, whether or not the row was booked in that pass; the
                    ' count is the highest row stored.
                    If iTempLoop < 100 Then
                        TerminlisteCount = Math.Max(TerminlisteCount, iTempLoop)
                        Terminlistenfeld(0, iTempLoop) = sRight(ListView1.Items(iTempLoop - 1).SubItems(2).Text, 10)
                        Terminlistenfeld(1, iTempLoop) = ListView1.Items(iTempLoop - 1).SubItems(3).Text
                        Terminlistenfeld(4, iTempLoop) = ListView1.Items(iTempLoop - 1).SubItems(9).Text
                        ' The end column is start plus duration formatted as HH:mm, so 10:00 plus
                        ' 45 gives "10:45".
                        Terminlistenfeld(5, iTempLoop) = Convert.ToDateTime(ListView1.Items(iTempLoop - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(iTempLoop - 1).SubItems(9).Text)).ToString("HH:mm")
                        Terminlistenfeld(6, iTempLoop) = ListView1.Items(iTempLoop - 1).SubItems(4).Text
                        ' The row's own status: a booked or existing row, else the failed save is noted.
                        If ListView1.Items(iTempLoop - 1).SubItems(5).Text = "gebucht" OrElse ListView1.Items(iTempLoop - 1).SubItems(5).Text = "bestand" Then
                            Terminlistenfeld(2, iTempLoop) = Editierpanel_T_Neu.Text
                            Terminlistenfeld(3, iTempLoop) = editierpanel_s_vorgangsstatus
                        Else
                            'Hier den Speichern-Versuch vermerken...
                            Terminlistenfeld(2, iTempLoop) = "FEHLER / Belegt"
                            Terminlistenfeld(3, iTempLoop) = "FEHLER / Belegt"
                        End If

                    End If
                Next
            Next
            ' The last progress step, then a short delay so the label can repaint before the list
            ' is sorted and saved.
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            Form_Progressbar.GroupBox2.Text = "...Fertig..."
            Await Task.Delay(10)

            Liste_SortierenUndSichern()
            ' T-Behandler wiederherstellen

            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", temp_aktueller_behandler_string)
            ' The saved "Set" value and the seven original IDs are written back. The globals are
            ' then re-read so the calendar shows the user's own therapists again.
            For i = 0 To 6
                iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, speicher_Behandler_Ursprungswerte(i).ToString)
            Next

            Dim gloGetOutParam_cleanup As Object = Nothing
            GlobaleVariablenLesen(gloGetOutParam_cleanup)

            Kalenderblatt.Form1NeuAufbauen()
            ' Redrawn with 0 instead of the -100 used during the passes.
            Await Kalenderblatt.KalenderAnzeigen(0, True, False)
            Await DatumAnzeigen()

            ' The shared connection is closed, disposed and cleared only after every pass and the
            ' final redraw are done.
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing

            Kalenderblatt.bitte_warten.Visible = False
            Kalenderblatt.Panel_Kalender.Visible = True
            Kalenderblatt.StatusStrip1.Visible = True
            vZeitmessung_start.Stop()
            Kalenderblatt.lblStatus_Stopuhr.Text = vZeitmessung_start.ElapsedMilliseconds & " mSekunden (Terminanlage)"
            Kalenderblatt.ResumeLayout()

            ' Keeps the finished progress window on screen for two seconds before closing it.
            Await Task.Delay(2000)
            Form_Progressbar.Close()

            UseWaitCursor = False

            If Time_aktualisieren_war_enabled Then Kalenderblatt.Timer_Aktualisieren.Start()
        Catch ex As Exception
            ' Unlike the success path, the connection is checked for Nothing first.
            If gMyConnection IsNot Nothing Then
                gMyConnection.Close()
                gMyConnection.Dispose()
            End If
            gMyConnection = Nothing
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The Catch only closes the progress window and restores the view and timer. The ini
            ' values and globals are put back after End Try.
            Form_Progressbar.Close()

            Kalenderblatt.bitte_warten.Visible = False
            Kalenderblatt.Panel_Kalender.Visible = True
            Kalenderblatt.StatusStrip1.Visible = True
            vZeitmessung_start.Stop()
            Kalenderblatt.lblStatus_Stopuhr.Text = vZeitmessung_start.ElapsedMilliseconds & " mSekunden (Terminanlage)"
            Kalenderblatt.ResumeLayout()

            UseWaitCursor = False

            If Time_aktualisieren_war_enabled Then Kalenderblatt.Timer_Aktualisieren.Start()
            ' This flag makes the restore below run for a failed booking only; the success path
            ' has already done it.
            vAbgebrochen = True
        End Try
        ' A refused booking leaves the therapists, the ini and the view as they were (no Await in Catch).
        If vAbgebrochen Then
            ' Same restore as the success path: "Set" and Behandler1..7 from the values saved
            ' before the first pass.
            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", temp_aktueller_behandler_string)
            For i = 0 To 6
                iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, speicher_Behandler_Ursprungswerte(i).ToString)
            Next
            GlobaleVariablenLesen(Nothing)
            Kalenderblatt.Form1NeuAufbauen()
            Await Kalenderblatt.KalenderAnzeigen(0, True, False)
            Await DatumAnzeigen()
        End If
    End Sub

End Class
