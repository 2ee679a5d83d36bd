Option Compare Text

Imports System.Math
Imports System.Threading
Imports FastColoredTextBoxNS
Imports MySql.Data.MySqlClient

Partial Module Module_Kalenderbearbeitung

    ' ##############################################################################################################################################################
    ' ############################################################### TERMIN VERÄNDERN #############################################################################
    Public Async Sub TerminDialog_VERFUEGBAR(pWochentag As Integer, pBehandlerINDEX As Integer, pRow As Integer, pTS As String, pTE As String)
        ' --------------------------------------------------------------------------------------------------------------------------------
        ' --- Kalender-Dialog: [Verfügbar]  
        ' --- Die Tagesstunden werden angezeigt. Die anzuwendende Zeitspanne kann festgelegt werden und die zugehörigen Felder im Dialog 
        ' --- "Termin" werden gesetzt.
        ' --------------------------------------------------------------------------------------------------------------------------------
        Dim vMinStartzeit As String
        Dim vMaxEndzeit As String

        Dim vMitTimer As Boolean

        Dim vKalenderDBänderung As Boolean

        '    0: "Mo",  1: "Di",  2: "Mi",  3: "Do",  4: "Fr",  5: "Sa",  6: "So" 
        '    7: "Mo",  8: "Di",  9: "Mi", 10: "Do", 11: "Fr", 12: "Sa", 13: "So"

        ' --- Termine: "Ereignisse"
        '    39000: TerminID
        '        0: Buchungsdatum
        '        1: Gebucht-Durch
        '       10: Behandler-ID  (DIESES Feld identifiziert den Behandler [groupresourceID])
        '        2: [DB]Behandlername
        '        3: ??? 
        '        4: Patient-Nachname 
        '        5: Patient-Vorname 
        '        6: PatientenID
        '        7: TerminDATUM  
        '        8: TerminBEGINN  
        '        9: TerminENDE
        '       14: Info-Neupatient   ???
        '       21: Titel=FIXTERMIN 
        '       16: Termin-Status  
        '        
        ' -----------------------------------------------------------------------------------------------------------------
        ' --- Stand: 06.08.2023
        ' --- Freie Kalenderzeiten
        ' ------- Octuplizierte Datenfelder ------------------  
        ' -------- DB  =  Nicht initialisierte Felder
        '     X  =  Mit Werten initialisierte Felder
        ' -----------------------------------------------------------------------------------------------------------------

        ' --- Aufruf: Zeitspanne festlegen ..................................
        vMinStartzeit = pTS
        vMaxEndzeit = pTE


        ' The timer state is read before anything is stopped so the end of the method can restore
        ' it. If the dialog is cancelled, the timer was never stopped and nothing needs restoring.
        vMitTimer = Kalenderblatt.Timer_Aktualisieren.Enabled ' --- Ist der Kalender im "Timer.Mode"? 


        ' --- Zeitspanne festlegen 
        With Form_ZeitbereichFestlegen
            ' --------------------------------------------------------------
            ' --- Form_ZeitbereichFestlegen
            ' -----------------------------
            .TS.MinDate = DateTimePicker.MinimumDateTime
            ' The form is reused between calls, so the bounds are widened first. Otherwise limits
            ' left over from an earlier call could reject the new values.
            .TE.MaxDate = DateTimePicker.MaximumDateTime
            .Text = "Zeitbereich [verfügbar] wählen"

            .TS.Value = Today.Add(CDate(vMinStartzeit).TimeOfDay)
            .TE.Value = Today.Add(CDate(vMaxEndzeit).TimeOfDay)

            ' This bound is set only after the values. The user can then move the start later but
            ' never before the suggested start pTS.
            .TS.MinDate = .TS.Value

            ' --- Check: Am ERSTEN Tag MIT "VORHERIGER TAG ist zu ignorieren!" bei der allerersten Zeit beginnt der Tag bereits um 6.00 Uhr!
            ' ---        Auf Grund des ARZTREPORTs und der Behandlungsfragebögen für den Behandlungsbeginn.
            If KalenderIndexErmitteln(pWochentag, pBehandlerINDEX, pRow) = 0 AndAlso Not vTagesbeginn(0) Then          ' --- Erster Tag + erste Zeile
                If vTagesbeginn(1) And CStr("06:00") < .TS.Value.ToString("HH:mm") Then ' --- Der Tag beginnt um 6.00 Uhr, aber es ist nicht die erste Zeit im Kalender
                End If
            End If

            ' The end can only move earlier than pTE. So in this dialog the chosen range always
            ' lies inside the suggested one.
            .TE.MaxDate = .TE.Value

            .ShowDialog()
            ' On cancel nothing is written, and the timer and background reader are left as they
            ' were.
            If .DialogResult <> DialogResult.OK Then Exit Sub
        End With

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- "KALENDERBLATT"  [TIMER:INACTIVE]
        ' --------------------------------------
        Kalenderblatt.Timer_Aktualisieren.Stop()                                           ' --- TIMER deaktivieren
        ' Refreshing is halted before writing so the week view is not reloaded while the entry is
        ' being stored. CancelAsync only requests the stop; it does not wait for the worker.
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync() ' --- BGW STOP

        ' --- Progressbarstatusanzeige
        ' ----------------------------
        With Form_Progressbar
            .GroupBox2.Text = "Termin schreiben"
            .ProgressBar_Gesamtstatus.Value = 0
            ' Three steps: write the entry, refresh the display, optional merging. Each step
            ' advances the bar once.
            .ProgressBar_Gesamtstatus.Maximum = 3
            .ProgressBar_Gesamtstatus.Step = 1
            .Show()

            Await Task.Delay(vPause)
        End With

        ' An empty status marks the slot as available. The duration is passed in minutes, e.g.
        ' 08:00 to 09:30 gives 90. It must fit into a Short; a range within one day is at most
        ' 1439.
        EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(pBehandlerINDEX), CDate(monDatum.AddDays(pWochentag)).Date,
                            CDate(Form_ZeitbereichFestlegen.TS.Value), CShort((Form_ZeitbereichFestlegen.TE.Value - Form_ZeitbereichFestlegen.TS.Value).TotalMinutes), Form_ZeitbereichFestlegen.TE.Value, True)

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige:[1.Schritt: Update Kalendereinträge]
        ' ------------------------------------------------------------------
        Await Task.Delay(vPause)
        ' The result tells whether the database changed. The display is refreshed only in that
        ' case.
        vKalenderDBänderung = Await Termin_neuAnlegen("Änderung zu Verfügbar", True, True)
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige:[2.Schritt: Update Datumfeld/Statuszeile]
        ' ------------------------------------------------------------------------
        Await Task.Delay(vPause)
        If vKalenderDBänderung Then Await DatumAnzeigen()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- "MASTER"
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' ----------------------------------------------------------------------------------------------------------------------
        ' --- "MASTER"
        ' -------------
        ' --- Jetzt kann ZUSAMMENGEFASST werden - je nach Wunsch
        ' --- "S.UpdateKalender_vbVERFÜGBAR.vb" 
        If vAutoZusammenfassen Then
            ' If merging fails, a message is shown here. The progress window is still closed and
            ' the timer restored by the lines below.
            Try
                If Not Await BlockbildungVerfuegbar(pWochentag, pBehandlerINDEX) Then
                    Throw New Exception("Die Kalenderdatenbank - Termin ändern/Zusammmenfassung - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                End If
            Catch ex As Exception
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Merging changes the stored blocks, so the week is shown again even if the write
            ' above reported no change.
            Await DatumAnzeigen()
        End If
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige
        ' -----------------------------
        Await Task.Delay(2000)
        ' The window was kept open two seconds so the full bar is visible before it closes.
        Form_Progressbar.Close()

        ' --- Kalendertimer = ON ?
        If vMitTimer Then Kalenderblatt.Timer_Aktualisieren.Start()

    End Sub ' --- TerminDialog_verfügbar(...)


    ' ########################################################################################################################################################
    ' ############################################################### TERMIN VERÄNDERN #######################################################################
    ' --- Gesperrte Zeiten anlegen: Status = @FREI;0; _____ 
    ' --- TerminID = -1
    ' --- 
    Friend Async Sub TerminDialog_FREI(pWochentag As Integer, pBehandlerINDEX As Integer, pRow As Integer, pTS As String, pTE As String, pTSmin As String, pTEmax As String)
        ' ----------------------------------------------------------------------------------------------
        ' --- Kalender-Dialog: [ZZZ: Gesperrt oder Corona-gesperrt]  
        ' --- Die Tagesstunden werden angezeigt. 
        ' --- Die anzuwendende Zeitspanne kann festgelegt werden und die zugehörigen Felder im Dialog 
        ' --- "Termin" werden gesetzt.
        ' --- Ebenso die Höchst- und Mindestgrenzen aka "pTSmin" und "pTEmax"
        ' ----------------------------------------------------------------------------------------------

        ' -------------
        ' --- Termine: 
        ' -------------
        '    39000: TerminID
        '        0: Buchungsdatum
        '        1: Gebucht-Durch
        '       10: Behandler-ID  (DIESES Feld identifiziert den Behandler [groupresourceID])
        '        2: [DB]Behandlername
        '        3: ??? 
        '        4: Patient-Nachname 
        '        5: Patient-Vorname 
        '        6: PatientenID
        '        7: TerminDATUM 
        '        8: TerminBEGINN  
        '        9: TerminENDE
        '       14: Info-Neupatient 
        '       21: Titel=FIXTERMIN 
        '       16: Termin-Status 

        Dim vMinStartzeit As String
        Dim vMaxEndzeit As String

        Dim vMinMaxStartzeitGrenze As String
        Dim vMinMaxEndezeitGrenze As String

        Dim vMitTimer As Boolean

        Dim vKalenderDBänderung As Boolean


        '    0: "Mo",  1: "Di",  2: "Mi",  3: "Do",  4: "Fr",  5: "Sa",  6: "So" 
        '    7: "Mo",  8: "Di",  9: "Mi", 10: "Do", 11: "Fr", 12: "Sa", 13: "So"

        ' --- Start/Ende: Gebuchter Termin (OK)
        vMinStartzeit = pTS
        vMaxEndzeit = pTE

        ' --- Hier: Start/Ende: Gesperrter Termin hinzufügen  
        vMinMaxStartzeitGrenze = pTSmin
        vMinMaxEndezeitGrenze = pTEmax

        ' The timer state is read before anything is stopped so the end of the method can restore
        ' it. If the dialog is cancelled, the timer was never stopped and nothing needs restoring.
        vMitTimer = Kalenderblatt.Timer_Aktualisieren.Enabled ' --- Ist der Kalender im "Timer.Mode"? 

        ' --- TERMINZEIT: Min-Max ist zu einfältig  
        If vMinStartzeit < vMinMaxStartzeitGrenze Then vMinStartzeit = vMinMaxStartzeitGrenze
        ' Together with the line above, this clamps the suggested range into pTSmin..pTEmax. The
        ' comparison is on strings, so it orders correctly only for zero-padded "HH:mm", e.g.
        ' "07:30" < "08:00".
        If vMaxEndzeit > vMinMaxEndezeitGrenze Then vMaxEndzeit = vMinMaxEndezeitGrenze

        ' --- Zeitspanne auswählen
        Form_ZeitbereichFestlegen.TS.MinDate = DateTimePicker.MinimumDateTime
        ' The form is reused between calls, so the bounds are widened first. Otherwise limits left
        ' over from an earlier call could reject the new values.
        Form_ZeitbereichFestlegen.TE.MaxDate = DateTimePicker.MaximumDateTime
        Form_ZeitbereichFestlegen.Text = "Zeitbereich [Freizeit] wählen"

        Form_ZeitbereichFestlegen.TS.Value = Today.Add(CDate(vMinStartzeit).TimeOfDay)
        Form_ZeitbereichFestlegen.TE.Value = Today.Add(CDate(vMaxEndzeit).TimeOfDay)

        ' Unlike the [verfügbar] dialog, the lower bound is the limit pTSmin, not the suggested
        ' start. The user may widen the range outward up to the limits.
        Form_ZeitbereichFestlegen.TS.MinDate = Today.Add(CDate(vMinMaxStartzeitGrenze).TimeOfDay)        ' Den minimalen StartTermin NICHT unterschreiten (06:00 AP)

        ' --- Check: Am ERSTEN Tag MIT "VORHERIGER TAG ist zu ignorieren!" bei der allerersten Zeit beginnt der Tag bereits um 6.00 Uhr!
        ' ---        Auf Grund des ARZTREPORTs und der Behandlungsfragebögen für den Behandlungsbeginn.
        If KalenderIndexErmitteln(pWochentag, pBehandlerINDEX, pRow) = 0 AndAlso Not vTagesbeginn(0) Then              ' --- Erster Tag + erste Zeile
            If vTagesbeginn(1) And CStr("06:00") < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then ' --- Der Tag beginnt um 6.00 Uhr, aber es ist nicht die erste Zeit im Kalender
            End If
        End If

        ' The upper bound is the limit pTEmax, so the end may be moved later than the suggested
        ' pTE, but not past the limit.
        Form_ZeitbereichFestlegen.TE.MaxDate = Today.Add(CDate(vMinMaxEndezeitGrenze).TimeOfDay)

        Form_ZeitbereichFestlegen.ShowDialog()

        ' On cancel nothing is written, and the timer and background reader are left as they were.
        If Form_ZeitbereichFestlegen.DialogResult <> DialogResult.OK Then Exit Sub

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- "KALENDERBLATT"  [TIMER:INACTIVE]
        ' --------------------------------------
        Kalenderblatt.Timer_Aktualisieren.Stop()                                           ' --- TIMER deaktivieren
        ' Refreshing is halted before writing so the week view is not reloaded while the entry is
        ' being stored. CancelAsync only requests the stop; it does not wait for the worker.
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync() ' --- BGW STOP

        ' --- Progressbarstatusanzeige
        ' ----------------------------
        With Form_Progressbar
            .GroupBox2.Text = "Termin schreiben"
            .ProgressBar_Gesamtstatus.Value = 0
            ' Three steps: write the entry, refresh the display, optional merging. Each step
            ' advances the bar once.
            .ProgressBar_Gesamtstatus.Maximum = 3
            .ProgressBar_Gesamtstatus.Step = 1
            .Show()

            Await Task.Delay(vPause)
        End With

        ' Status "@FREI" marks the slot as blocked free time. The duration is in minutes, e.g.
        ' 12:00 to 13:15 gives 75.
        EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "@FREI", Behandler(pBehandlerINDEX), CDate(monDatum.AddDays(pWochentag)).Date,
                             Form_ZeitbereichFestlegen.TS.Value, CShort((Form_ZeitbereichFestlegen.TE.Value - Form_ZeitbereichFestlegen.TS.Value).TotalMinutes), Form_ZeitbereichFestlegen.TE.Value, True)

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige:[1.Schritt: Update Kalendereinträge]
        ' ------------------------------------------------------------------
        Await Task.Delay(vPause)
        ' The result tells whether the database changed. The display is refreshed only in that
        ' case.
        vKalenderDBänderung = Await Termin_neuAnlegen("Änderung zu FREIZEIT", True, True)
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige:[2.Schritt: Update Datumfeld/Statuszeile]
        ' ------------------------------------------------------------------------
        Await Task.Delay(vPause)
        If vKalenderDBänderung Then Await DatumAnzeigen()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- "MASTER"
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- "MASTER"
        ' --- Jetzt kann ZUSAMMENGEFASST werden - je nach Wunsch
        ' --- "S.UpdateKalender_vbVERFÜGBAR.vb" 
        If vAutoZusammenfassen Then
            ' If merging fails, a message is shown here. The progress window is still closed and
            ' the timer restored by the lines below.
            Try
                If Not Await BlockbildungVerfuegbar(pWochentag, pBehandlerINDEX) Then
                    Throw New Exception("Die Kalenderdatenbank - Termin ändern/Zusammmenfassung - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                End If
            Catch ex As Exception
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Merging changes the stored blocks, so the week is shown again even if the write
            ' above reported no change.
            Await DatumAnzeigen()
        End If
        Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

        ' -------------------------------------------------------------------------------------------------------------------------
        ' --- Progressbarstatusanzeige:
        ' -----------------------------
        Await Task.Delay(2000)
        ' The window was kept open two seconds so the full bar is visible before it closes.
        Form_Progressbar.Close()

        ' --- Kalendertimer = ON ?
        If vMitTimer Then Kalenderblatt.Timer_Aktualisieren.Start()

    End Sub ' --- TerminDialog_FREI(...)
End Module
