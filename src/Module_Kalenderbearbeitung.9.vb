' Swaps the T and N values of two appointment slots in the calendar table `datenTabelle`; each
' slot is found by day, practitioner and its TS, TD, T and N values. The function first stops the
' refresh timer and logs the start. It then takes a connection, either the shared `gMyConnection`
' or one opened by a background worker, and reads each day's row to learn the slot number that
' matches. When both slots are found, two guarded updates cross-write the values, and the first
' slot is restored if the second write changes no row. `Form_Progressbar` shows four steps along
' the way. The Finally block releases a self-opened connection and restarts the timer.
Option Compare Text
Option Strict Off
Option Explicit On

Imports MySqlConnector
Imports MessagingToolkit.QRCode.Codec
Imports System.Web
Imports System.IO.Ports
Imports Vadavo.NEscPos
Imports FastColoredTextBoxNS
Imports System.Drawing.Printing

Partial Module Module_Kalenderbearbeitung
    ''' <summary>
    ''' Index 0 of every array describes the marked appointment and index 1 the target one. The
    ''' result is True only when both updates changed a row.
    ''' </summary>
    Friend Async Function TerminTauschen(pDatum() As String, pBehandlerXX() As String, pTS() As String, pTD() As String, pT() As String, pN() As String) As Task(Of Boolean)
        ' Both dates are rewritten in place to yyyy-MM-dd, the form compared with DATUM, so the
        ' caller's array changes too.
        pDatum(0) = Convert.ToDateTime(pDatum(0)).ToString("yyyy-MM-dd")
        pDatum(1) = Convert.ToDateTime(pDatum(1)).ToString("yyyy-MM-dd")

        ' Stores the timer's state on entry so that Finally restarts the timer only if it was
        ' running before.
        Dim old_TimerAktualisieren As Boolean = Kalenderblatt.Timer_Aktualisieren.Enabled
        Dim NewCommand = newSQLcommand()
        Dim NewReader As Object
        Dim NewSQLConnection

        Dim result_terminVorhanden As Boolean
        Dim tabelleKalender As Object
        Dim tabelleBelegt As Object
        Dim pText As String
        Dim ptSel As String
        Dim ptTauschId() As Integer
        Dim belegt As Byte
        Dim i As Integer

        result_terminVorhanden = False
        ' WAZ mode switches to the alternate calendar arrays; `tabelleKalender` feeds only the log
        ' text below.
        If WAZaktiv = True Then
            tabelleKalender = KalenderWAZ
            tabelleBelegt = BelegteTermineWAZ
        Else
            tabelleKalender = Kalender
            tabelleBelegt = BelegteTermine
        End If

        ' Stopping the timer keeps a periodic refresh from reloading the calendar while the two
        ' rows are being read and written.
        Kalenderblatt.Timer_Aktualisieren.Stop()
        Try

        ' CancelAsync only requests cancellation of the week-read worker; it does not wait for the
        ' worker to stop.
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        ' The log line is built from `markierterTermin`: element 0 is added as days to `monDatum`,
        ' element 1 indexes `Behandler`, and element 2 picks the slot. The text is encrypted with
        ' the login password before logging.
        loggingText = "[MASKIERT]" + tpVerschluesseln(DateAdd("d", markierterTermin(0), monDatum).ToString("yyyy-MM-dd") & " " & tabelleKalender(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " " & Behandler(markierterTermin(1)).ToString("00") & "BEHANDLER, Name:" & tabelleKalender(markierterTermin(0), markierterTermin(1), markierterTermin(2), 0), Form5_Anmelden.ReturnPassword)
        WriteLogging(cTexte(13), loggingText + " - gestartet...", 2000, TraceEventType.Information)

        With Form_Progressbar
            .GroupBox2.Text = "Termin tauschen..."
            .ProgressBar_Gesamtstatus.Value = 0
            ' The four steps are the connection, the first read, the second read and the update
            ' outcome; every path performs exactly four.
            .ProgressBar_Gesamtstatus.Maximum = 4
            .ProgressBar_Gesamtstatus.Step = 1
            .Show()

            ' The wait value is the last three characters of ConnectionWait times 500. For
            ' example, "010" gives 10 × 500 = 5000, which is passed to `warte_bgw`.
            If gMyConnection Is Nothing Then
                Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
                If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) = False Then
                    Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                End If

                ' The worker finished in time but reported that opening the database failed.
                If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
                    Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
                End If
                ' This connection belongs to this call and is closed and disposed again at the end
                ' and in Finally.
                NewSQLConnection = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
            Else
                NewSQLConnection = gMyConnection
            End If
            NewCommand.Connection = NewSQLConnection

            NewReader = newSQLdataReader()
            Await Task.Delay(vPause)
            .GroupBox2.Text &= " ... "
            .ProgressBar_Gesamtstatus.PerformStep()
            ' start read markierter Tag / markierter Termin
            ptTauschId = New Integer() {-1, -1}
            NewCommand.Parameters.Clear()
            ' Only the table name is concatenated; the values go in as parameters. WAZ rows are
            ' keyed by ART, holding the weekday index from `DatumToIndexTag`, and other rows by
            ' DATUM. LIMIT 1 assumes one row per day and practitioner.
            ptSel = "SELECT * FROM " & datenTabelle & " WHERE "
            If WAZaktiv = True Then
                ptSel &= "(ART=@tag"
                NewCommand.Parameters.AddWithValue("@tag", DatumToIndexTag(Convert.ToDateTime(pDatum(0)), 1).ToString)
            Else
                ptSel &= "(DATUM=@tag"
                NewCommand.Parameters.AddWithValue("@tag", pDatum(0))
            End If
            ptSel &= " AND BEHANDLER=@behandler) LIMIT 1"
            ' BEHANDLER holds the practitioner code followed by the literal "BEHANDLER", so a code
            ' of "03" matches "03BEHANDLER".
            NewCommand.Parameters.AddWithValue("@behandler", pBehandlerXX(0) & "BEHANDLER")
            WriteLogging(cTexte(13), "sel=" & ptSel, 2010, TraceEventType.Verbose)
            NewCommand.CommandText = ptSel
            NewReader = NewCommand.ExecuteReader

            While NewReader.Read
                If NewReader("BELEGT") IsNot DBNull.Value Then
                    ' BELEGT is the count of used slots, whose columns are numbered from 1 (TS1,
                    ' TD1, T1, N1, …). If BELEGT is null, `belegt` keeps its earlier value, which
                    ' starts at 0 and so skips the loop.
                    belegt = Val(NewReader("BELEGT"))
                End If
                ' The first slot whose four columns all match wins. For example, with BELEGT = 3
                ' and slot 2 matching, `ptTauschId(0)` becomes 2. With no match it stays at -1.
                ' The ":00" added to TS means "09:30" matches a stored "09:30:00".
                For i = 0 To belegt - 1
                    If NewReader("TS" & i + 1) IsNot DBNull.Value AndAlso NewReader("TS" & i + 1) = pTS(0) + ":00" AndAlso
                        NewReader("TD" & i + 1) IsNot DBNull.Value AndAlso NewReader("TD" & i + 1) = pTD(0) AndAlso
                        NewReader("T" & i + 1) IsNot DBNull.Value AndAlso NewReader("T" & i + 1) = pT(0) AndAlso
                        NewReader("N" & i + 1) IsNot DBNull.Value AndAlso NewReader("N" & i + 1) = pN(0) Then
                        ptTauschId(0) = i + 1
                        Exit For
                    End If
                Next i
            End While
            NewReader.Close()
            .GroupBox2.Text &= " ... "
            .ProgressBar_Gesamtstatus.PerformStep()
            'ende read markierter Tag / markierter Termin

            ' start read gewünschter Tag / gewünschter Termin
            NewCommand.Parameters.Clear()
            ptSel = "SELECT * FROM " & datenTabelle & " WHERE "
            If WAZaktiv = True Then
                ptSel &= "(ART=@tag"
                NewCommand.Parameters.AddWithValue("@tag", DatumToIndexTag(Convert.ToDateTime(pDatum(1)), 1).ToString)
            Else
                ptSel &= "(DATUM=@tag"
                NewCommand.Parameters.AddWithValue("@tag", pDatum(1))
            End If
            ptSel &= " AND BEHANDLER=@behandler) LIMIT 1"
            NewCommand.Parameters.AddWithValue("@behandler", pBehandlerXX(1) & "BEHANDLER")
            WriteLogging(cTexte(13), "sel=" & ptSel, 2020, TraceEventType.Verbose)
            NewCommand.CommandText = ptSel
            NewReader = NewCommand.ExecuteReader

            While NewReader.Read
                If NewReader("BELEGT") IsNot DBNull.Value Then
                    belegt = Val(NewReader("BELEGT"))
                End If
                For i = 0 To belegt - 1
                    If NewReader("TS" & i + 1) IsNot DBNull.Value AndAlso NewReader("TS" & i + 1) = pTS(1) + ":00" AndAlso
                        NewReader("TD" & i + 1) IsNot DBNull.Value AndAlso NewReader("TD" & i + 1) = pTD(1) AndAlso
                        NewReader("T" & i + 1) IsNot DBNull.Value AndAlso NewReader("T" & i + 1) = pT(1) AndAlso
                        NewReader("N" & i + 1) IsNot DBNull.Value AndAlso NewReader("N" & i + 1) = pN(1) Then
                        ptTauschId(1) = i + 1
                        Exit For
                    End If
                Next i
            End While
            NewReader.Close()
            .ProgressBar_Gesamtstatus.PerformStep()
            'ende read gewünschter Tag / gewünschter Termin

            ' start update
            If ptTauschId(0) > -1 AndAlso ptTauschId(1) > -1 Then
                NewCommand.Parameters.Clear()
                ptSel = "UPDATE " & datenTabelle & " SET "
                ' The first update writes the target's T and N into the marked slot number.
                ptSel &= "T" & ptTauschId(0).ToString & "=@tNeu, N" & ptTauschId(0).ToString & "=@nNeu WHERE "
                NewCommand.Parameters.AddWithValue("@tNeu", pT(1))
                NewCommand.Parameters.AddWithValue("@nNeu", pN(1))
                If WAZaktiv = True Then
                    ptSel &= "(ART=@tag"
                    NewCommand.Parameters.AddWithValue("@tag", DatumToIndexTag(Convert.ToDateTime(pDatum(0)), 1).ToString)
                Else
                    ptSel &= "(DATUM=@tag"
                    NewCommand.Parameters.AddWithValue("@tag", pDatum(0))
                End If
                ptSel &= " AND BEHANDLER=@behandler)"
                NewCommand.Parameters.AddWithValue("@behandler", pBehandlerXX(0) & "BEHANDLER")
                ' wer tauscht, darf nicht doppelt belegen
                If pT(0) > " " Then
                    ptSel &= " AND T" & ptTauschId(0).ToString & "=@tAlt"
                    NewCommand.Parameters.AddWithValue("@tAlt", pT(0))
                End If
                If pN(0) > " " Then
                    ptSel &= " AND N" & ptTauschId(0).ToString & "=@nAlt"
                    NewCommand.Parameters.AddWithValue("@nAlt", pN(0))
                End If

                WriteLogging(cTexte(13), "sel=" & ptSel, 2030, TraceEventType.Verbose)
                NewCommand.CommandText = ptSel
                ' Zero affected rows means the marked slot no longer matched, and nothing was
                ' changed.
                If NewCommand.ExecuteNonQuery = 0 Then
                    NewCommand.CommandText = "COMMIT"
                    NewCommand.ExecuteNonQuery()
                    .GroupBox2.Text &= "FEHLER"
                    .ProgressBar_Gesamtstatus.PerformStep()
                Else
                    ' 2. update
                    NewCommand.Parameters.Clear()
                    ptSel = "UPDATE " & datenTabelle & " SET "
                    ' The second update mirrors the first: the marked appointment's values go into
                    ' the target slot, guarded by the target's old values.
                    ptSel &= "T" & ptTauschId(1).ToString & "=@tNeu, N" & ptTauschId(1).ToString & "=@nNeu WHERE "
                    NewCommand.Parameters.AddWithValue("@tNeu", pT(0))
                    NewCommand.Parameters.AddWithValue("@nNeu", pN(0))
                    If WAZaktiv = True Then
                        ptSel &= "(ART=@tag"
                        NewCommand.Parameters.AddWithValue("@tag", DatumToIndexTag(Convert.ToDateTime(pDatum(1)), 1).ToString)
                    Else
                        ptSel &= "(DATUM=@tag"
                        NewCommand.Parameters.AddWithValue("@tag", pDatum(1))
                    End If
                    ptSel &= " AND BEHANDLER=@behandler)"
                    NewCommand.Parameters.AddWithValue("@behandler", pBehandlerXX(1) & "BEHANDLER")
                    ' wer tauscht, darf nicht doppelt belegen
                    If pT(1) > " " Then
                        ptSel &= " AND T" & ptTauschId(1).ToString & "=@tAlt"
                        NewCommand.Parameters.AddWithValue("@tAlt", pT(1))
                    End If
                    If pN(1) > " " Then
                        ptSel &= " AND N" & ptTauschId(1).ToString & "=@nAlt"
                        NewCommand.Parameters.AddWithValue("@nAlt", pN(1))
                    End If

                    WriteLogging(cTexte(13), "sel=" & ptSel, 2040, TraceEventType.Verbose)
                    NewCommand.CommandText = ptSel
                    If NewCommand.ExecuteNonQuery = 0 Then
                        ' flexkc and masken are MyISAM, so no transaction undoes the first update: the
                        ' first slot gets its own T and N back.
                        NewCommand.Parameters.Clear()
                        ' The restore is keyed only by day and practitioner, without the old-value
                        ' guards used above.
                        NewCommand.CommandText = "UPDATE " & datenTabelle & " SET T" & ptTauschId(0).ToString & "=@tAlt, N" & ptTauschId(0).ToString & "=@nAlt WHERE " & If(WAZaktiv, "ART", "DATUM") & "=@tag AND BEHANDLER=@behandler"
                        NewCommand.Parameters.AddWithValue("@tAlt", pT(0))
                        NewCommand.Parameters.AddWithValue("@nAlt", pN(0))
                        NewCommand.Parameters.AddWithValue("@tag", If(WAZaktiv, DatumToIndexTag(Convert.ToDateTime(pDatum(0)), 1).ToString, pDatum(0)))
                        NewCommand.Parameters.AddWithValue("@behandler", pBehandlerXX(0) & "BEHANDLER")
                        NewCommand.ExecuteNonQuery()
                        NewCommand.CommandText = "COMMIT"
                        NewCommand.ExecuteNonQuery()
                        .GroupBox2.Text &= "FEHLER"
                        .ProgressBar_Gesamtstatus.PerformStep()
                    Else
                        ' Reached only when both updates affected a row; this is the only place
                        ' the result becomes True.
                        result_terminVorhanden = True
                    End If
                End If
            Else
                .GroupBox2.Text &= "FEHLER"
                .ProgressBar_Gesamtstatus.PerformStep()
            End If
            ' ende update

            If gMyConnection Is Nothing AndAlso NewSQLConnection IsNot Nothing Then
                NewCommand.Dispose()
                NewSQLConnection.close()
                NewSQLConnection.dispose()
                NewSQLConnection = Nothing
            End If

            ' Waits two seconds with the progress form showing before the completion is logged.
            Await Task.Delay(2000)

            WriteLogging(cTexte(13), loggingText & " - ...fertig", 2050, TraceEventType.Information)
            ' One message covers every failure path: a slot not found, a guarded update hitting
            ' zero rows, or a restore.
            If result_terminVorhanden = False Then
                MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Termin tauschen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End With

        Return result_terminVorhanden
        Finally
            ' Closes a reader that an exception during a read left open.
            If TypeOf NewReader Is MySqlDataReader AndAlso Not NewReader.IsClosed Then NewReader.Close()
            If gMyConnection Is Nothing AndAlso NewSQLConnection IsNot Nothing Then
                NewCommand.Dispose()
                NewSQLConnection.close()
                NewSQLConnection.dispose()
            End If
            ' Restarts the timer only if it was enabled on entry, which the stored flag records.
            If old_TimerAktualisieren = True Then Kalenderblatt.Timer_Aktualisieren.Start()
        End Try
    End Function

End Module
