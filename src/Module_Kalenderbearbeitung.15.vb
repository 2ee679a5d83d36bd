Option Compare Text

Partial Module Module_Kalenderbearbeitung

    ' ########################################################################################################################################################
    ' ############################################################### TERMIN VERÄNDERN #######################################################################
    ' --- Fahrt anlegen: T = vTerminstatusString(4), N = vTerminstatusString(3)
    Friend Async Sub TerminDialog_FAHRT(pWochentag As Integer, pBehandlerINDEX As Integer, pRow As Integer, pTS As String, pTE As String, pTSmin As Object, pTEmax As Object)
        ' The Fahrt entry is created with vTerminstatusString(4) as its code (T) and
        ' vTerminstatusString(3) as its name (N), and "Fahrt anlegen" is passed on as the booking
        ' purpose to Termin_neuAnlegen. Being an Async Sub, the caller cannot await it; errors are
        ' handled inside TerminDialog_Text.
        Await TerminDialog_Text("Zeitbereich [Fahrt] festlegen", vTerminstatusString(4), vTerminstatusString(3), "Fahrt anlegen",
                                pWochentag, pBehandlerINDEX, pRow, pTS, pTE, pTSmin, pTEmax)
    End Sub

    ' --- Sonstiges: freier Text für Name und Code
    Friend Async Sub TerminDialog_SONSTIGES(pWochentag As Integer, pBehandlerINDEX As Integer, pRow As Integer, pTS As String, pTE As String, pTSmin As Object, pTEmax As Object)
        ' Name and code start empty, so the user types both into the dialog before OK.
        Await TerminDialog_Text("Zeitbereich [Sonstiges] festlegen", "", "", "Sonstiges anlegen",
                                pWochentag, pBehandlerINDEX, pRow, pTS, pTE, pTSmin, pTEmax)
    End Sub

    ''' <summary>
    ''' Shows Form_ZeitbereichTextFestlegen with the suggested time pTS..pTE inside the limits
    ''' pTSmin..pTEmax ("HH:mm" or a Date) and the given name and code; on OK the entry is written
    ''' like TerminDialog_FREI does: timer and week reader stopped, edit panel set,
    ''' Termin_neuAnlegen, redraw, optional merging of available blocks, timer restored.
    ''' </summary>
    Private Async Function TerminDialog_Text(pTitel As String, pT As String, pN As String, pBuchungszweck As String,
                                             pWochentag As Integer, pBehandlerINDEX As Integer, pRow As Integer, pTS As String, pTE As String, pTSmin As Object, pTEmax As Object) As Task
        ' Read before anything is stopped. The success and error paths restart the timer only if
        ' it was running here; the cancel path leaves before stopping anything.
        Dim vMitTimer As Boolean = Kalenderblatt.Timer_Aktualisieren.Enabled
        Try
            ' The pickers carry today's date; only the time of day counts.
            Dim vMin As Integer = ZeitInMinuten(pTSmin)
            Dim vMax As Integer = ZeitInMinuten(pTEmax)
            Dim vStart As Integer = ZeitInMinuten(pTS)
            Dim vEnde As Integer = ZeitInMinuten(pTE)
            ' A negative result from ZeitInMinuten is treated as a missing limit, and the lower
            ' limit falls back to the suggested start, never below 0. For example, an unreadable
            ' pTSmin with pTS "08:30" gives vMin = 510.
            If vMin < 0 Then vMin = Math.Max(vStart, 0)
            ' The upper limit is at least vMin + 1, so the range is never empty. For example, with
            ' vMin = 510 and no usable pTEmax, pTE "09:00" gives 540, while pTE "08:00" gives 511.
            If vMax < 0 OrElse vMax <= vMin Then vMax = Math.Max(vEnde, vMin + 1)
            ' The suggestion is clamped into the limits, and an empty or reversed span is widened
            ' to one minute, capped at vMax. For example, start 510 and end 510 with vMax 600 give
            ' an end of 511.
            If vStart < vMin Then vStart = vMin
            If vEnde > vMax Then vEnde = vMax
            If vEnde <= vStart Then vEnde = Math.Min(vStart + 1, vMax)

            With Form_ZeitbereichTextFestlegen
                .Text = pTitel
                ' Widened first, so limits left from an earlier call cannot reject the new values.
                .TS.MinDate = DateTimePicker.MinimumDateTime
                .TS.MaxDate = DateTimePicker.MaximumDateTime
                .TE.MinDate = DateTimePicker.MinimumDateTime
                .TE.MaxDate = DateTimePicker.MaximumDateTime
                ' The values are set while the range is wide open, and only then narrowed. A
                ' DateTimePicker rejects a Value outside MinDate..MaxDate, and the values already
                ' lie inside vMin..vMax, so narrowing does not move them.
                .TS.Value = Today.AddMinutes(vStart)
                .TE.Value = Today.AddMinutes(vEnde)
                ' Only the start picker gets a lower bound and only the end picker an upper bound
                ' here.
                .TS.MinDate = Today.AddMinutes(vMin)
                .TE.MaxDate = Today.AddMinutes(vMax)
                .vTSmin = .TS.MinDate
                .vTEmax = .TE.MaxDate
                .vRezeptDauer = 0
                ' Appending "" turns a Nothing argument into an empty string for the text box.
                .TextBox_T.Text = pT & ""
                .TextBox_N.Text = pN & ""
                ' The dialog blocks until it is closed. The same default form instance is reused
                ' on every call, which is why its limits are reset above.
                .ShowDialog()
                ' On cancel nothing is written, and timer and week reader are left as they were.
                If .DialogResult <> DialogResult.OK Then Exit Function
            End With

            ' The periodic refresh and the week reader are halted during the write. CancelAsync
            ' only requests cancellation; the code does not wait for the reader to finish.
            Kalenderblatt.Timer_Aktualisieren.Stop()
            If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

            With Form_Progressbar
                .GroupBox2.Text = "Termin schreiben"
                .ProgressBar_Gesamtstatus.Value = 0
                ' Three steps, matching the three PerformStep calls after writing, redrawing and
                ' merging.
                .ProgressBar_Gesamtstatus.Maximum = 3
                .ProgressBar_Gesamtstatus.Step = 1
                .Show()
                ' Awaiting the pause returns control to the message loop, so the progress form can
                ' be drawn before the work starts.
                Await Task.Delay(vPause)
            End With

            ' The chosen times are read back from the closed form, whose instance still holds
            ' them. The duration is their difference in minutes; for example, 08:30 to 09:15 gives
            ' 45. The entry's date comes from monDatum plus the weekday offset, not from the
            ' pickers.
            Dim vTS As Date = Form_ZeitbereichTextFestlegen.TS.Value
            Dim vTE As Date = Form_ZeitbereichTextFestlegen.TE.Value
            EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Form_ZeitbereichTextFestlegen.TextBox_T.Text, Form_ZeitbereichTextFestlegen.TextBox_N.Text,
                                Behandler(pBehandlerINDEX), monDatum.AddDays(pWochentag).Date, vTS, CShort((vTE - vTS).TotalMinutes), vTE, True)

            Await Task.Delay(vPause)
            ' Termin_neuAnlegen reports whether the calendar database changed, and only then is
            ' the view redrawn.
            Dim vKalenderDBänderung As Boolean = Await Termin_neuAnlegen(pBuchungszweck, True, True)
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            Await Task.Delay(vPause)
            If vKalenderDBänderung Then Await DatumAnzeigen()
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            ' When merging fails, the exception sends control to the Catch block. That block logs
            ' it, closes the progress form and restores the timer, just as the success path does.
            If vAutoZusammenfassen Then
                If Not Await BlockbildungVerfuegbar(pWochentag, pBehandlerINDEX) Then
                    Throw New Exception("Die Kalenderdatenbank - Termin ändern/Zusammmenfassung - konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                End If
                Await DatumAnzeigen()
            End If
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

            ' The finished progress bar stays visible for two seconds before the form closes.
            Await Task.Delay(2000)
            Form_Progressbar.Close()

            If vMitTimer Then Kalenderblatt.Timer_Aktualisieren.Start()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Form_Progressbar.Close()
            If vMitTimer Then Kalenderblatt.Timer_Aktualisieren.Start()
        End Try
    End Function


    ' ########################################################################################################################################################
    ' ############################################################### TERMIN SCHIEBEN ########################################################################
    ''' <summary>
    ''' Moves the marked entry up into the available time directly before it: the entry then starts
    ''' where that time started, and the available time follows it.
    ''' </summary>
    Public Sub Termin_nachObenSchieben()
        TerminNachbarTauschen(True)
    End Sub

    ''' <summary>
    ''' Moves the marked entry down past the next slot, or swaps it with the next entry: both keep
    ''' their lengths. Free time (@FREI) is not swapped.
    ''' </summary>
    Public Sub Termin_nachUntenSchiebenTauschen()
        TerminNachbarTauschen(False)
    End Sub

    ''' <summary>
    ''' Swaps the marked slot with its previous (pNachOben) or next slot in one UPDATE. The day is
    ''' first compared with the database (sqlBehandlerTagVergleichen) and the UPDATE matches the old
    ''' times of both slots, so a change made elsewhere in between writes nothing.
    ''' </summary>
    Private Sub TerminNachbarTauschen(pNachOben As Boolean)
        ' k holds the slots per day, column and slot index, with fields 0 to 4 = T, N, TS, TD and
        ' TE (as mapped to the SQL columns below). n holds the number of occupied slots per day
        ' and column. Both come from the WAZ set or the dated calendar.
        Dim k, n As Object
        If WAZaktiv Then
            k = KalenderWAZ
            n = BelegteTermineWAZ
        Else
            k = Kalender
            n = BelegteTermine
        End If

        Dim vConnection As Object = Nothing
        Dim vCmd As Object = Nothing
        ' cTexte(5) serves as the category for every log entry of this operation.
        Dim vKategorie As String = cTexte(5)
        Try
            ' -1 in any part of markierterTermin means nothing is marked.
            If markierterTermin(0) = -1 Or markierterTermin(1) = -1 Or markierterTermin(2) = -1 Then Exit Sub

            Dim vTag As Integer = markierterTermin(0)
            Dim vSpalte As Integer = markierterTermin(1)
            Dim vBelegt As Integer = n(vTag, vSpalte)
            ' The marked display row is turned into a slot index. The pair is then (a, c) with c =
            ' a + 1: moving up with slot 3 gives a = 2 and c = 3, while moving down gives a = 3
            ' and c = 4.
            Dim vSlot As Integer = KalenderIndexErmitteln(vTag, vSpalte, markierterTermin(2))
            Dim a As Integer = If(pNachOben, vSlot - 1, vSlot)
            Dim c As Integer = a + 1
            ' It stays 0 unless the UPDATE changes a row, and is set to 1 only then.
            MeinReturnInt = 0

            ' Both slots must lie within the occupied count. For example, with vBelegt = 5, moving
            ' slot 4 down gives c = 5 and is refused.
            If a < 0 OrElse c >= vBelegt Then
                MessageBox.Show(If(pNachOben, "Der Termin ist bereits der erste Eintrag des Tages.", "Der Termin ist bereits der letzte Eintrag des Tages."),
                                Application.ProductName & " - Termin schieben", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' As the messages state, status "1" is the available time that may be taken when
            ' moving up, and "0" is the @FREI free time that is never swapped in either slot.
            If pNachOben AndAlso SlotStatus(k, vTag, vSpalte, a, vBelegt) <> "1" Then
                MessageBox.Show("Nach oben geschoben werden kann nur in eine direkt davor liegende verfügbare Zeit.",
                                Application.ProductName & " - Termin schieben", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Not pNachOben AndAlso (SlotStatus(k, vTag, vSpalte, a, vBelegt) = "0" OrElse SlotStatus(k, vTag, vSpalte, c, vBelegt) = "0") Then
                MessageBox.Show("Mit Freizeit (@FREI) kann nicht getauscht werden.",
                                Application.ProductName & " - Termin schieben", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim vDatum As Date = monDatum.AddDays(vTag)
            loggingText = "[MASKIERT]" & tpVerschluesseln(vDatum.ToString("yyyy-MM-dd") & " " & k(vTag, vSpalte, vSlot, 2) & " " &
                                                        Behandler(vSpalte).ToString("00") & "BEHANDLER, Name:" & k(vTag, vSpalte, vSlot, 0),
                                                        Form5_Anmelden.ReturnPassword)
            WriteLogging(vKategorie, loggingText & If(pNachOben, " - nach oben", " - nach unten") & " - gestartet...", 1200, TraceEventType.Information)

            ' The day as shown, for the comparison with the database.
            Dim aTermine(59, 4) As String
            For i As Integer = 0 To datenMaxTermine - 1
                For f As Integer = 0 To 4
                    aTermine(i, f) = k(vTag, vSpalte, i, f)
                Next
            Next

            ' Slot a takes the content of c, slot c the content of a; both keep their lengths.
            Dim vStart As Integer = Math.Max(ZeitInMinuten(aTermine(a, 2)), 0)
            Dim vDauerA As Integer = CInt(Val(aTermine(a, 3) & ""))
            Dim vDauerC As Integer = CInt(Val(aTermine(c, 3) & ""))
            Dim vNeu(1, 4) As String
            vNeu(0, 0) = Trim(aTermine(c, 0) & "")
            vNeu(0, 1) = Trim(aTermine(c, 1) & "")
            vNeu(0, 2) = MinutenZuZeit(vStart, True)
            vNeu(0, 3) = vDauerC.ToString
            vNeu(0, 4) = MinutenZuZeit(vStart + vDauerC, True)
            vNeu(1, 0) = Trim(aTermine(a, 0) & "")
            vNeu(1, 1) = Trim(aTermine(a, 1) & "")
            vNeu(1, 2) = vNeu(0, 4)
            vNeu(1, 3) = vDauerA.ToString
            vNeu(1, 4) = MinutenZuZeit(vStart + vDauerC + vDauerA, True)

            ' An existing gMyConnection is reused; otherwise a connection of its own is opened,
            ' and the Finally block closes only that one.
            If gMyConnection Is Nothing Then
                vConnection = newSQLconnection()
            Else
                vConnection = gMyConnection
            End If
            vCmd = newSQLcommand()
            vCmd.Connection = vConnection

            Dim vOK As Boolean
            ' WAZ rows are found by weekday number (ART = vTag + 1), dated rows by DATUM, the same
            ' keys the UPDATE uses below.
            If WAZaktiv Then
                vOK = sqlBehandlerTagVergleichen(vCmd, aTermine, "", (vTag + 1).ToString, Behandler(vSpalte), vBelegt)
            Else
                vOK = sqlBehandlerTagVergleichen(vCmd, aTermine, vDatum.ToString("yyyy-MM-dd"), "", Behandler(vSpalte), vBelegt)
            End If

            ' If the day in the database differs from the shown copy, the operation stops before
            ' anything is written.
            If Not vOK Then
                WriteLogging(vKategorie, loggingText & " - ...fehlgeschlagen", 1280, TraceEventType.Warning)
                MessageBox.Show("Der Behandlungtag wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Der Vorgang wird deshalb abgebrochen." & vbNewLine & vbNewLine &
                                "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).",
                                "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The column numbers are 1-based. For example, a = 2 and c = 3 produce "T3=@T0,
            ' N3=@N0, TS3=@TS0, TD3=@TD0, TE3=@TE0, T4=@T1, …", where parameter suffix 0 always
            ' belongs to slot a and 1 to slot c.
            Dim vSql As String = "UPDATE " & datenTabelle & " SET "
            Dim vSlots() As Integer = {a, c}
            For s As Integer = 0 To 1
                Dim vNr As String = (vSlots(s) + 1).ToString
                vSql &= If(s = 0, "", ", ") & "T" & vNr & "=@T" & s & ", N" & vNr & "=@N" & s & ", TS" & vNr & "=@TS" & s & ", TD" & vNr & "=@TD" & s & ", TE" & vNr & "=@TE" & s
                vCmd.Parameters.AddWithValue("@T" & s, vNeu(s, 0))
                vCmd.Parameters.AddWithValue("@N" & s, vNeu(s, 1))
                vCmd.Parameters.AddWithValue("@TS" & s, vNeu(s, 2))
                vCmd.Parameters.AddWithValue("@TD" & s, vNeu(s, 3))
                vCmd.Parameters.AddWithValue("@TE" & s, vNeu(s, 4))
            Next
            vSql &= " WHERE BEHANDLER=@BEHANDLER"
            ' The behandler number is padded to two digits; for example, 7 gives "07BEHANDLER".
            vCmd.Parameters.AddWithValue("@BEHANDLER", Format(Behandler(vSpalte), "00") & "BEHANDLER")
            If WAZaktiv Then
                vSql &= " AND ART=@ART"
                vCmd.Parameters.AddWithValue("@ART", (vTag + 1).ToString)
            Else
                vSql &= " AND DATUM=@DATUM"
                vCmd.Parameters.AddWithValue("@DATUM", vDatum.ToString("yyyy-MM-dd"))
            End If
            ' Only a row that still holds both slots as read is changed.
            For s As Integer = 0 To 1
                Dim vNr As String = (vSlots(s) + 1).ToString
                ' A blank name or code is left out of the condition, so that column is not checked
                ' for that slot. TD is compared through COALESCE, so a NULL duration in the row
                ' matches a read value of "0".
                If aTermine(vSlots(s), 0) > " " Then
                    vSql &= " AND T" & vNr & "=@altT" & s
                    vCmd.Parameters.AddWithValue("@altT" & s, aTermine(vSlots(s), 0))
                End If
                If aTermine(vSlots(s), 1) > " " Then
                    vSql &= " AND N" & vNr & "=@altN" & s
                    vCmd.Parameters.AddWithValue("@altN" & s, aTermine(vSlots(s), 1))
                End If
                vSql &= " AND TS" & vNr & "=@altTS" & s & " AND COALESCE(TD" & vNr & ",'0')=@altTD" & s & " AND TE" & vNr & "=@altTE" & s
                vCmd.Parameters.AddWithValue("@altTS" & s, aTermine(vSlots(s), 2) & "")
                vCmd.Parameters.AddWithValue("@altTD" & s, aTermine(vSlots(s), 3) & "")
                vCmd.Parameters.AddWithValue("@altTE" & s, aTermine(vSlots(s), 4) & "")
            Next
            vCmd.CommandText = vSql
            WriteLogging(vKategorie, "sel=" & vSql, 1210, TraceEventType.Verbose)
            ' The number of changed rows is kept before the parameters are cleared. The explicit
            ' COMMIT then runs as a separate statement on the same command, whether or not a row
            ' changed.
            Dim vErgebnis As Integer = vCmd.ExecuteNonQuery()
            vCmd.Parameters.Clear()
            vCmd.CommandText = "COMMIT"
            vCmd.ExecuteNonQuery()

            ' Zero rows means the row no longer held both slots as read, so nothing was swapped.
            If vErgebnis = 0 Then
                WriteLogging(vKategorie, loggingText & " - ...fehlgeschlagen", 1280, TraceEventType.Warning)
                MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Terminbearbeitung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MeinReturnInt = 1
                ' The marking follows the entry.
                If pNachOben Then markierterTermin(2) = KalenderZeileErmitteln(vTag, vSpalte, a)
                ' The booking records the marked entry's old start and its new start: vNeu(0, 2)
                ' after moving up into slot a, and vNeu(1, 2) after moving down into slot c.
                frm_Buchungsliste.WriteBuchung(If(pNachOben, "nach oben schieben", "nach unten schieben/tauschen"), Matchcode(Behandler(vSpalte)), vDatum,
                                               "Alt/Neu:" & aTermine(vSlot, 2) & "/" & If(pNachOben, vNeu(0, 2), vNeu(1, 2)),
                                               aTermine(vSlot, 3) & "", aTermine(vSlot, 0) & "", aTermine(vSlot, 1) & "")
                WriteLogging(vKategorie, loggingText & " - ...fertig", 1270, TraceEventType.Information)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The command is always disposed, while the shared connection stays open for later
            ' use.
            If vCmd IsNot Nothing Then vCmd.Dispose()
            ' Only a connection opened here is closed; a batch keeps gMyConnection.
            If vConnection IsNot Nothing AndAlso vConnection IsNot gMyConnection Then
                vConnection.Close()
                vConnection.Dispose()
            End If
        End Try
    End Sub

End Module
