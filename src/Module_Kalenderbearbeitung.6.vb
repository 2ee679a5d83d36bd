' Saves edits to a group appointment and reads a calendar week into memory. The save path stops
' the calendar refresh timer and opens a connection through a background worker. It then updates
' the flexkcgruppentermine row, removes the appointment and re-creates it through
' Termin_ausschneiden and Termin_neuAnlegen, and optionally merges blocks. It then closes the
' shared gMyConnection and restarts the timer if it had been running. The week reader reuses
' gMyConnection when it is set, otherwise it opens and closes its own connection, and fills either
' the WAZ arrays or the regular Kalender arrays.
Imports System.Data.SqlClient
Imports System.Math
Imports MySqlConnector

Partial Module Module_Kalenderbearbeitung


    '**************************************************************************************************************************
    '** Termindetails Flexgruppe Daten speichern
    '********
    Async Function TerminDetailsGruppe_DetailsSpeichern(pDatum As Date, pBehandlerIndex As Integer, pKalenderSatz As String(,)) As Task(Of Boolean)
        'pKalenderSatz(0,*) = Termindaten des ausgewählten Termins -> unverändert
        'pKalenderSatz(1,*) = Termindaten des ausgewählten Termins -> können verändert sein

        Dim vGruppeBehandlerIDString As String

        ' Declared as Object, so every member call on these is late-bound to whatever
        ' newSQLcommand and the background worker return.
        Dim vMyCommand As Object
        Dim vMyConnection As Object

        Dim vKalenderblattTimer As Boolean

        loggingText = "[MASKIERT]" & tpVerschluesseln("Details speichern", Form5_Anmelden.ReturnPassword)
        WriteLogging(cTexte(12), loggingText & " - gestartet...", 1800, TraceEventType.Information, False, False)
        Await Task.Delay(10)

        vMyCommand = newSQLcommand()

        ' Remembers whether the refresh timer was running, so both the success and the Catch path
        ' restart it only in that case.
        vKalenderblattTimer = Kalenderblatt.Timer_Aktualisieren.Enabled

        ' CancelAsync only requests cancellation, so the week-reading worker may still be
        ' finishing when the save starts.
        Kalenderblatt.Timer_Aktualisieren.Stop()
        'Backgroundworker Termine einlesen stoppen, falls noch aktiv.
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        Try
            With Form_Progressbar
                .ProgressBar_Gesamtstatus.Value = 0
                .ProgressBar_Gesamtstatus.Maximum = 5
                .ProgressBar_Gesamtstatus.Step = 1
                .Show()

            End With

            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {False, 2})
            ' The wait value is the last three characters of ConnectionWait times 500; a setting
            ' ending in "020" gives 20 * 500 = 10000. A False result from warte_bgw is treated as
            ' a timeout.
            If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) Then
                'kein Timeout
                'Speicherpause
                If Not Form_Backgroundworker.bgw_SQLheaderGlobalResult Then Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
                vMyConnection = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
            Else
                Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            End If

            Await Task.Delay(vPause)

            ' Text fields go in as parameters, while numeric fields are inlined after Val, which
            ' keeps only a leading number: "3 Wochen" becomes 3 and text with no leading number
            ' becomes 0.
            vGruppeBehandlerIDString = "UPDATE flexkcgruppentermine SET "
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & "Bezeichnung=@Bezeichnung, "           'Titel
            vMyCommand.Parameters.AddWithValue("@Bezeichnung", If(pKalenderSatz(1, 0), String.Empty))
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & "Beschreibung=@Beschreibung, "          'Text
            vMyCommand.Parameters.AddWithValue("@Beschreibung", If(pKalenderSatz(1, 5), String.Empty))
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & "Vorbereitung=" & Val(pKalenderSatz(1, 6)).ToString & ", "            'Wochen
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & "Nachbereitung=" & Val(pKalenderSatz(1, 7)).ToString & ", "           'Wochen
            ' The participant count comes from the form's NumericUpDown3, not from pKalenderSatz.
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & "Personenanzahl=" & parseSQL(Form_TerminDetailsGruppe.NumericUpDown3.Value.ToString)

            ' Writes exactly 60 column pairs T1..T60 and N1..N60 from grid rows 0..59, cells 1 and
            ' 2. A grid with fewer rows throws here and ends in the Catch block, and empty cells
            ' are stored as empty strings.
            For vIndex As Integer = 1 To 60
                vGruppeBehandlerIDString = vGruppeBehandlerIDString & ",T" & vIndex.ToString & "=@T" & vIndex.ToString
                vMyCommand.Parameters.AddWithValue("@T" & vIndex.ToString, If(CType(Form_TerminDetailsGruppe.dgv_Teilnehmer.Rows(vIndex - 1).Cells(1).Value, String), String.Empty))
                vGruppeBehandlerIDString = vGruppeBehandlerIDString & ",N" & vIndex.ToString & "=@N" & vIndex.ToString
                vMyCommand.Parameters.AddWithValue("@N" & vIndex.ToString, If(CType(Form_TerminDetailsGruppe.dgv_Teilnehmer.Rows(vIndex - 1).Cells(2).Value, String), String.Empty))
            Next

            ' The id goes through Val, so a non-numeric id yields "WHERE id=0".
            vGruppeBehandlerIDString = vGruppeBehandlerIDString & " WHERE id=" & Val(pKalenderSatz(1, 1)).ToString

            vMyCommand.Connection = vMyConnection
            vMyCommand.CommandText = vGruppeBehandlerIDString

            ' The affected-row count is not checked, so an id that matches no row passes silently.
            vMyCommand.ExecuteNonQuery()

            ' The order matters: the old appointment is cut out first, then EditierfelderSetzen
            ' loads the old values (row 0) and new values (row 1), and only then is the
            ' appointment re-created.
            If Not Await Termin_ausschneiden() Then
                Throw New Exception("Die Kalenderdatenbank - Gruppentermin ändern - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            End If

            Await Task.Delay(vPause)

            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            Await DatumAnzeigen()

            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            ' Convert.ToDateTime and Convert.ToByte throw on malformed entries in columns 2–4,
            ' which sends control to the Catch block after the group row has already been updated.
            EditierfelderSetzen(pKalenderSatz(0, 0), pKalenderSatz(0, 1), Behandler(pBehandlerIndex), pDatum, Convert.ToDateTime(pKalenderSatz(0, 2)), Convert.ToByte(pKalenderSatz(0, 3)), Convert.ToDateTime(pKalenderSatz(0, 4)), pKalenderSatz(1, 0), pKalenderSatz(1, 1), Behandler(pBehandlerIndex), pDatum, Convert.ToDateTime(pKalenderSatz(1, 2)), Convert.ToByte(pKalenderSatz(1, 3)), Convert.ToDateTime(pKalenderSatz(1, 4)), False)

            'Termin einfügen in Datenbank und Kalender
            If Not Await Termin_neuAnlegen("Gruppentermin anlegen", True, True) Then
                Throw New Exception("Die Kalenderdatenbank - Termin ändern - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            End If

            Await Task.Delay(vPause)

            Await DatumAnzeigen()

            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()


            Await Task.Delay(vPause)

            ' Block merging runs only when vAutoZusammenfassen is set, for the day index that
            ' DatumToIndexTag computes from pDatum.
            If vAutoZusammenfassen Then
                'Blockbildung feststellen
                If Not Await BlockbildungVerfuegbar(DatumToIndexTag(pDatum), pBehandlerIndex) Then
                    Throw New Exception("Die Kalenderdatenbank - Termin ändern/Zusammmenfassung - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                End If

                Await DatumAnzeigen()

            End If

            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            vMyCommand.Dispose()

            ' Cleanup releases the shared gMyConnection and sets it to Nothing, so later readers
            ' such as KalenderWocheLesen open their own connection.
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing

            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()

            Await Task.Delay(2000)

            Form_Progressbar.Close()

            If vKalenderblattTimer Then
                Kalenderblatt.Timer_Aktualisieren.Start()
            End If

            WriteLogging(cTexte(12), loggingText & " - ...fertig", 1830, TraceEventType.Information, False, False)

            Return True

        Catch ex As Exception
            ' The failure path mirrors the success cleanup: it closes the shared connection if
            ' present, closes the progress form and restores the timer state, then returns False.
            ErrorLogging(ex)

            If gMyConnection IsNot Nothing Then
                gMyConnection.Close()
                gMyConnection.Dispose()
            End If
            gMyConnection = Nothing

            Form_Progressbar.Close()

            If vKalenderblattTimer Then
                Kalenderblatt.Timer_Aktualisieren.Start()
            End If

            Return False

        End Try

    End Function
    '**************************************************************************************************************************


    '************************************************************************************************************
    '** liefert das vollständige Wochen-Daten-Array
    '---------
    Friend Async Function KalenderWocheLesen() As Task(Of Boolean)
        Dim vMyConnectionLocal, vMyCommand, vMyReader As Object

        Try
            ' A connection opened here is tracked only through gMyConnection being Nothing, and
            ' the same test decides whether it is closed at the end.
            If gMyConnection Is Nothing Then
                vMyConnectionLocal = newSQLconnection()
            Else
                vMyConnectionLocal = gMyConnection
            End If
            vMyCommand = newSQLcommand()
            vMyCommand.Connection = vMyConnectionLocal

            vMyReader = newSQLdataReader()
            ' The SELECT is built from monDatum, so that value must be set to the wanted week
            ' before the call.
            vMyCommand.CommandText = sqlSelectErstellen(monDatum)

            vMyReader = vMyCommand.ExecuteReader

            If WAZaktiv Then
                sqlReaderToArray(vMyReader, KalenderWAZ, BelegteTermineWAZ)
            Else
                ' Only the first seven eighths of each array is cleared; with Length 80, 80 * 7 \
                ' 8 = 70 elements are reset. The WAZ arrays are filled without clearing.
                Array.Clear(Kalender, 0, Kalender.Length * 7 \ 8)
                Array.Clear(BelegteTermine, 0, BelegteTermine.Length * 7 \ 8)
                sqlReaderToArray(vMyReader, Kalender, BelegteTermine)
            End If

            vMyReader.Close()
            vMyCommand.Dispose()
            If gMyConnection Is Nothing Then
                vMyConnectionLocal.close()
                vMyConnectionLocal.dispose()
            End If

            Return True

        Catch ex As Exception
            ErrorLogging(ex)
            ' Each object is checked for Nothing because the failure may occur before it was
            ' assigned.
            If vMyReader IsNot Nothing Then vMyReader.Close()
            If vMyCommand IsNot Nothing Then vMyCommand.Dispose()
            If gMyConnection Is Nothing AndAlso vMyConnectionLocal IsNot Nothing Then
                vMyConnectionLocal.close()
                vMyConnectionLocal.dispose()
            End If
            Return False
        End Try

    End Function
    '**************************************************************************************************************************

End Module
