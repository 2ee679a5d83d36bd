' Turns the marked calendar slot into free time ("@FREI"), both in the in-memory calendar and in
' the database table. Termin_Freizeit works on either the WAZ arrays (rows keyed by a day number
' in ART) or the dated arrays (rows keyed by DATUM). It copies the marked Behandler's day and lets
' sqlBehandlerTagVergleichen check that copy against the database before anything is written. The
' UPDATE is guarded by the values read before, and its outcome is reported through MeinReturnInt
' (1 success, 0 failure), the log and the Buchungsliste.
Option Compare Text

Partial Module Module_Kalenderbearbeitung

    Const vPause = 100

    ''' <summary>
    ''' Setzt den markierten Termin auf "@FREI" (Freizeit)
    ''' </summary>
    Public Sub Termin_Freizeit()

        ' Late-bound Object, so the same code indexes either calendar as (day, Behandler column,
        ' slot, field), with fields 0 to 4 matching columns T, N, TS, TD and TE.
        Dim WZeiger As Object
        Dim WBehandlerZeiger As Object
        If WAZaktiv = True Then
            WZeiger = KalenderWAZ
            WBehandlerZeiger = BelegteTermineWAZ
        Else
            WZeiger = Kalender
            WBehandlerZeiger = BelegteTermine
        End If

        Try
            ' Day, Behandler and slot must all be marked (not -1); otherwise the method does
            ' nothing.
            If markierterTermin(0) <> -1 And markierterTermin(1) <> -1 And markierterTermin(2) <> -1 Then

                ' Logging
                Dim aDatum As Date
                Dim mText As String = "[MASKIERT]"
                ' The day offset is added to monDatum, so offset 2 gives the date two days after
                ' monDatum.
                aDatum = DateAdd(DateInterval.Day, markierterTermin(0), monDatum)
                loggingText = mText & tpVerschluesseln(aDatum.ToString("yyyy-MM-dd") & " " _
                                    & WZeiger(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " " _
                                    & Behandler(markierterTermin(1)).ToString("00") & "BEHANDLER, Name:" _
                                    & WZeiger(markierterTermin(0), markierterTermin(1), markierterTermin(2), 0), Form5_Anmelden.ReturnPassword)
                WriteLogging(cTexte(6), loggingText & " - gestartet...", 1100)

                ' aktuelle Einträge des markierten Termins einlesen
                Dim myConnection = newSQLconnection()
                Dim cmd = newSQLcommand()
                cmd.Connection = myConnection
                Dim mydataReader = newSQLdataReader()
                Dim aTermine(59, 4) As String ' aktuelle Einträge
                Dim i As Integer
                Dim j As Integer
                ' aTermine holds 60 slots, so datenMaxTermine must not exceed 60 or this copy goes
                ' out of range.
                For i = 0 To datenMaxTermine - 1
                    For j = 0 To 4
                        aTermine(i, j) = WZeiger(markierterTermin(0), markierterTermin(1), i, j)
                    Next j
                Next i

                Dim deleteOK As Boolean
                Dim aTag As Integer

                ' Listen mit Datenbankabfrage abgleichen!
                If WAZaktiv = True Then
                    ' The WAZ case passes an empty date and the 1-based day number, while the
                    ' dated case below passes the date and an empty day number.
                    deleteOK = sqlBehandlerTagVergleichen(cmd, aTermine, "", CStr(markierterTermin(0) + 1), Behandler(markierterTermin(1)).ToString, WBehandlerZeiger(markierterTermin(0), markierterTermin(1)))

                Else
                    deleteOK = sqlBehandlerTagVergleichen(cmd, aTermine, monDatum.AddDays(markierterTermin(0)).ToString("yyyy-MM-dd"), "", Behandler(markierterTermin(1)), WBehandlerZeiger(markierterTermin(0), markierterTermin(1)))
                End If
                ' aTag is the row index into aTermine and, plus one, the column suffix in the
                ' UPDATE; for example, aTag 4 addresses T5, N5, TS5, TD5 and TE5.
                aTag = CInt(KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)))

                If deleteOK = True Then

                    ' The local cells are changed before the write and restored if the database
                    ' rejects it.
                    WZeiger(markierterTermin(0), markierterTermin(1), aTag, 0) = ""
                    WZeiger(markierterTermin(0), markierterTermin(1), aTag, 1) = "@FREI"

                    ' DELETE
                    Dim mResult As Integer
                    Dim aFind As String
                    aFind = Format(Behandler(markierterTermin(1)), "00") & "BEHANDLER"
                    Dim sel As String
                    sel = "UPDATE " & datenTabelle & " SET " _
                        & "T" & aTag + 1 & "='', " _
                        & "N" & aTag + 1 & "='@FREI' " _
                        & "WHERE BEHANDLER='" & aFind
                    If WAZaktiv = True Then
                        sel = sel & "' AND ART='" & CStr(markierterTermin(0) + 1) & "'"
                    Else
                        sel = sel & "' AND DATUM='" & DateAdd(DateInterval.Day, markierterTermin(0), monDatum).ToString("yyyy-MM-dd") & "'"
                    End If
                    ' Under Option Compare Text, an empty or Nothing value is not greater than "
                    ' ", so empty T and N values add no condition. TS, TD and TE are always
                    ' compared.
                    If aTermine(aTag, 0) > " " Then sel = sel & " AND T" & aTag + 1 & "=@T"
                    If aTermine(aTag, 1) > " " Then sel = sel & " AND N" & aTag + 1 & "=@N"
                    sel = sel & " AND TS" & aTag + 1 & "=@TS"
                    ' A NULL TD column compares as '0'.
                    sel = sel & " AND COALESCE(TD" & aTag + 1 & ",'0')=@TD"
                    sel = sel & " AND TE" & aTag + 1 & "=@TE"
                    cmd.CommandText = sel
                    cmd.Parameters.Clear()
                    ' Appending "" turns Nothing into an empty string, so no parameter gets a null
                    ' value.
                    cmd.Parameters.AddWithValue("@T", aTermine(aTag, 0) & "")
                    cmd.Parameters.AddWithValue("@N", aTermine(aTag, 1) & "")
                    cmd.Parameters.AddWithValue("@TS", aTermine(aTag, 2) & "")
                    cmd.Parameters.AddWithValue("@TD", aTermine(aTag, 3) & "")
                    cmd.Parameters.AddWithValue("@TE", aTermine(aTag, 4) & "")
                    WriteLogging(cTexte(6), "sel=" & sel, 1160, TraceEventType.Verbose)
                    ' The affected-row count is 0 when no row still holds the values read before,
                    ' meaning the slot was changed elsewhere.
                    mResult = cmd.ExecuteNonQuery()
                    If mResult = 0 Then
                        ' COMMIT
                        cmd.CommandText = "COMMIT"
                        cmd.ExecuteNonQuery()
                        ' The connection is closed only when no shared gMyConnection is in use.
                        If gMyConnection Is Nothing And myConnection IsNot Nothing Then
                            cmd.Dispose()
                            myConnection.close()
                            myConnection.dispose()
                        End If
                        ' Undoes the local change made at the start of this branch, so the view
                        ' matches the unchanged database.
                        WZeiger(markierterTermin(0), markierterTermin(1), aTag, 0) = aTermine(aTag, 0)
                        WZeiger(markierterTermin(0), markierterTermin(1), aTag, 1) = aTermine(aTag, 1)
                        WriteLogging(cTexte(6), loggingText & " - ...fehlgeschlagen", 1180, TraceEventType.Warning)
                        MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Terminbearbeitung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        MeinReturnInt = 0
                        Exit Sub
                    Else
                        ' COMMIT
                        cmd.CommandText = "COMMIT"
                        cmd.ExecuteNonQuery()
                        If gMyConnection Is Nothing And myConnection IsNot Nothing Then
                            cmd.Dispose()
                            myConnection.close()
                            myConnection.dispose()
                        End If
                    End If
                    MeinReturnInt = 1

                    ' Log Nutzeraktivität durch Buchungslistentext
                    frm_Buchungsliste.WriteBuchung("Freizeit", Matchcode(Behandler(markierterTermin(1))), _
                        DateAdd(DateInterval.Day, markierterTermin(0), monDatum),
                        "Alt/Neu:" & aTermine(aTag, 2), "Alt/Neu:" & aTermine(aTag, 3), _
                        "ALT:" & aTermine(aTag, 0) & " | NEU: ", "ALT:" & aTermine(aTag, 1) & " | NEU: @FREI")

                    WriteLogging(cTexte(6), loggingText & " - ...fertig", 1170, TraceEventType.Information)

                Else
                    ' Löschen erfolgte nicht mit der Freigabe-Prüfung, da die Datenbank zwischenzeitlich geändert wurde!
                    myConnection.Close()
                    cmd.Dispose()
                    myConnection.Dispose()
                    WriteLogging(cTexte(6), loggingText & " - ...fehlgeschlagen", 1180, TraceEventType.Warning)
                    MessageBox.Show("Der zu löschende (Ziel: @FREI) Datenbankeintrag (bzw. der Behandlungtag) wurde zwischenzeitlich von einer anderen Stelle bearbeitet. " _
                                    & "Die Löschung wird deshalb abgebrochen." & vbCrLf & vbCrLf _
                                    & "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", _
                                    "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    MeinReturnInt = 0
                End If

            End If
        Catch ex As Exception
            ' Exceptions are logged here and not rethrown, and MeinReturnInt is not set on this
            ' path.
            ErrorLogging(ex)
        End Try
    End Sub

End Module
