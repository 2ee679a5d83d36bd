' Works on the therapist calendar held in memory and on its MySQL table: one routine turns a
' marked therapist's day into a single free-time entry, the other builds the query that loads a
' whole week. Both switch between the dated calendar and the weekday template (WAZaktiv), keying
' rows by ART in the template and by DATUM otherwise. Behandlertag_Freizeit first reads the stored
' row back and compares it with the in-memory slots, and writes only when they match; it then
' commits and records a booking. Option Compare Text makes the string comparisons in that check
' case-insensitive.
Option Compare Text

Imports MySql.Data.MySqlClient


Partial Module Module_Kalenderbearbeitung


    ''' <summary>
    ''' Reads markierterTermin as (day offset from monDatum, therapist column, slot) and reports
    ''' through MeinReturnInt: 1 after a successful update, 0 on a mismatch or zero affected rows.
    ''' It keeps its previous value when no slot is marked or an exception is caught.
    ''' </summary>
    Public Sub Behandlertag_Freizeit()

        Dim k, n As Object
        ' k is the slot array indexed (day, therapist, slot, field) and n the count of occupied
        ' slots per day and therapist; in WAZ mode both come from the template arrays.
        If WAZaktiv = True Then
            k = KalenderWAZ
            n = BelegteTermineWAZ
        Else
            k = Kalender
            n = BelegteTermine
        End If
        Dim sqlSel As String
        Dim aktuellerSatz(,,) As String
        Dim cn As Object
        Dim cmd As Object
        Dim rst As Object
        Dim Freizeit_i, Freizeit_k, Freizeit_t As Integer
        Dim gleichheit As Boolean

        Try
            ' Any index of -1 means nothing is marked, so the routine does nothing and leaves cn
            ' and rst as Nothing for the Finally block.
            If Not markierterTermin(0) = -1 And Not markierterTermin(1) = -1 And Not markierterTermin(2) = -1 Then

                Dim cModul As String = "[MASKIERT]"
                Dim neuesDate As Date = DateAdd("d", markierterTermin(0), monDatum)

                ' The log text combines the date, field 2 of the marked slot, the therapist number
                ' and field 0, encrypted with the login password.
                loggingText = cModul & tpVerschluesseln(neuesDate.ToString("yyyy-MM-dd") & " " &
                                                        k(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " " &
                                                        Behandler(markierterTermin(1)).ToString("00") & "BEHANDLER, Name:" &
                                                       k(markierterTermin(0), markierterTermin(1), markierterTermin(2), 0),
                                                       Form5_Anmelden.ReturnPassword)
                WriteLogging(cTexte(6), loggingText & " - gestartet...", 1100)

                'SQL-Verbindung vorbereiten und Datenreader füllen
                cn = newSQLconnection()
                cmd = newSQLcommand()
                cmd.Connection = cn
                rst = newSQLdataReader()

                ' Plane 0 holds the in-memory copy and plane 1 the database copy of the same day;
                ' the bounds allow 60 slots of five fields, so datenMaxTermine must not exceed 60.
                ReDim aktuellerSatz(1, 59, 4)
                For Freizeit_i = 0 To datenMaxTermine - 1
                    For Freizeit_k = 0 To 4
                        aktuellerSatz(0, Freizeit_i, Freizeit_k) = k(markierterTermin(0), markierterTermin(1), Freizeit_i, Freizeit_k)
                    Next
                Next

                'Datenbank  prüfen
                sqlSel = "SELECT "     '  neuer SQL-String
                ' Requests five columns per slot; with datenMaxTermine = 2 the list reads T1, N1,
                ' TS1, TD1, TE1, T2, N2, TS2, TD2, TE2, followed by BEHANDLER and BELEGT.
                For Freizeit_t = 1 To datenMaxTermine
                    Dim cZusatz As String = Freizeit_t.ToString & ", "
                    sqlSel = sqlSel & "T" & cZusatz & "N" & cZusatz & "TS" & cZusatz & "TD" & cZusatz & "TE" & cZusatz
                Next

                sqlSel = sqlSel & " BEHANDLER, BELEGT FROM " & datenTabelle & " WHERE "     ' Name der Datenbank-Tabelle
                If WAZaktiv = True Then
                    sqlSel = sqlSel & "(ART='" & (markierterTermin(0) + 1).ToString

                Else
                    ' The dated calendar finds the row by monDatum plus the day offset; WAZ mode
                    ' uses ART, the offset plus one, so offset 0 gives ART '1'.
                    sqlSel = sqlSel & "(DATUM='" & DateAdd("d", markierterTermin(0), monDatum).ToString("yyyy-MM-dd")
                End If

                sqlSel = sqlSel & "' AND  ("   ' Linke Klammer Ende Wochentag
                ' Example: Behandler(...) = 3 gives '03BEHANDLER', and the condition reads
                ' (DATUM='yyyy-MM-dd' AND  (BEHANDLER = '03BEHANDLER')) LIMIT 1.
                sqlSel = sqlSel & "BEHANDLER = '" & Format(Behandler(markierterTermin(1)), "00") & "BEHANDLER'"

                sqlSel = sqlSel & ")"  'Klammer vom sqlKomplett schließen
                sqlSel = sqlSel & ") LIMIT 1"
                WriteLogging(cTexte(6), "sel=" & sqlSel, 1110, TraceEventType.Verbose)

                cmd.CommandText = sqlSel

                ' LIMIT 1 allows at most one row, so the loop below fills plane 1 at most once.
                rst = cmd.ExecuteReader

                'Datenreader füllen
                While rst.Read
                    ' Null columns become " " and a null duration becomes "0", giving the database
                    ' copy the same form as the in-memory values it is compared with.
                    For i = 0 To datenMaxTermine - 1
                        If Not rst("T" & CStr(i + 1)) Is System.DBNull.Value Then
                            aktuellerSatz(1, i, 0) = rst("T" & (i + 1).ToString)
                        Else
                            aktuellerSatz(1, i, 0) = " "
                        End If
                        If Not rst("N" & CStr(i + 1)) Is System.DBNull.Value Then
                            aktuellerSatz(1, i, 1) = rst("N" & (i + 1).ToString)
                        Else
                            aktuellerSatz(1, i, 1) = " "
                        End If
                        If Not rst("TS" & CStr(i + 1)) Is System.DBNull.Value Then
                            aktuellerSatz(1, i, 2) = rst("TS" & (i + 1).ToString)
                        Else
                            aktuellerSatz(1, i, 2) = " "
                        End If
                        If Not rst("TD" & CStr(i + 1)) Is System.DBNull.Value Then
                            aktuellerSatz(1, i, 3) = rst("TD" & (i + 1).ToString)
                        Else
                            aktuellerSatz(1, i, 3) = "0"
                        End If
                        If Not rst("TE" & CStr(i + 1)) Is System.DBNull.Value Then
                            aktuellerSatz(1, i, 4) = rst("TE" & (i + 1).ToString)
                        Else
                            aktuellerSatz(1, i, 4) = " "
                        End If
                    Next
                End While
                ' The reader is closed before the same command and connection are reused for the
                ' UPDATE, which MySql.Data requires.
                rst.Close()

                'was wir in der aktuellen Datensatz finden, sollte der KalenderWoche entsprechen
                'dann ist das Löschen ok - wenn nicht: Fehlermeldung und Ab.

                'Keine andere Behandlereinträge 
                'und der Datensatz bei sonstigen kompletten Datensatz mit dem ausgewäglten KalenderWoche übereinstimmen

                gleichheit = True
                ' Compares only the occupied slots counted in n; a difference in any field of any
                ' of them cancels the write, so a day changed elsewhere since the calendar was
                ' loaded is not overwritten. With a count of zero nothing is compared and the
                ' update goes ahead.
                For i = 0 To n(markierterTermin(0), markierterTermin(1)) - 1
                    gleichheit = gleichheit AndAlso aktuellerSatz(0, i, 0) = aktuellerSatz(1, i, 0)
                    gleichheit = gleichheit AndAlso aktuellerSatz(0, i, 1) = aktuellerSatz(1, i, 1)
                    gleichheit = gleichheit AndAlso aktuellerSatz(0, i, 2) = aktuellerSatz(1, i, 2)
                    gleichheit = gleichheit AndAlso aktuellerSatz(0, i, 3) = aktuellerSatz(1, i, 3)
                    gleichheit = gleichheit AndAlso aktuellerSatz(0, i, 4) = aktuellerSatz(1, i, 4)
                Next

                If gleichheit = True Then
                    ' Replaces the whole day with one slot: free time (@FREI) from 07:00 to 22:00,
                    ' with duration 900, the minutes between those times. Every further slot is
                    ' set to NULL and BELEGT to 1, and the row is matched by the same therapist
                    ' and day key as the check.
                    sqlSel = "UPDATE " & datenTabelle & " SET T1='', N1='@FREI', TS1='07:00:00', TD1='900', TE1='22:00:00'" 'erstmal alles leeren
                    For i = 2 To datenMaxTermine
                        Dim cUnnoetigeSplalten As String = i.ToString & "=NULL"
                        sqlSel = sqlSel & ", T" & cUnnoetigeSplalten & ", N" & cUnnoetigeSplalten & ", TS" & cUnnoetigeSplalten & ", TD" & cUnnoetigeSplalten & ", TE" & cUnnoetigeSplalten
                    Next
                    Dim cLoeschzugriffus As String = Format(Behandler(markierterTermin(1)), "00") + "BEHANDLER"
                    sqlSel = sqlSel & ", BELEGT=1 WHERE BEHANDLER='" & cLoeschzugriffus
                    If WAZaktiv = True Then
                        sqlSel = sqlSel & "' AND ART='" & (markierterTermin(0) + 1).ToString & "'"
                    Else
                        sqlSel = sqlSel & "' AND DATUM='" & DateAdd("d", markierterTermin(0), monDatum).ToString("yyyy-MM-dd") & "'"
                    End If

                    'Log-Eintrag vorbereiten 
                    cmd.CommandText = sqlSel
                    WriteLogging(cTexte(6), "sel=" & sqlSel, 1160, TraceEventType.Verbose)
                    ' ExecuteNonQuery returns the number of affected rows; zero is reported as
                    ' failure, after committing so that the table is released either way.
                    If cmd.ExecuteNonQuery = 0 Then   'hier muß mit der executeNonQuery noch die Anzahl der Datensaetze = 0 abgefragt werden  
                        'Wenn nicht => Datum in anderer Station geändert, Behandler gelöscht => Fehlermeldung bringen -> Ab
                        cmd.CommandText = "COMMIT"  'nötig, sonst bekommt die Konsole keine Rückmeldung = Table-Lock
                        cmd.ExecuteNonQuery()

                        ' The command and connection are closed only when gMyConnection is
                        ' Nothing; otherwise the connection stays open.
                        If gMyConnection Is Nothing AndAlso Not cn Is Nothing Then
                            cmd.Dispose()

                            cn.close()
                            cn.dispose()
                        End If

                        MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Terminbearbeitung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        MeinReturnInt = 0 'default - Fehler
                    Else

                        cmd.CommandText = "COMMIT"  'nötig, sonst bekommt die Konsole keine Rückmeldung = Table-Lock
                        cmd.ExecuteNonQuery()
                        If gMyConnection Is Nothing AndAlso Not cn Is Nothing Then
                            cmd.Dispose()

                            cn.close()
                            cn.dispose()
                        End If
                        MeinReturnInt = 1
                        ' The booking entry mirrors the written values: the therapist's Matchcode,
                        ' the day's date, start 07:00:00 and duration 900.
                        frm_Buchungsliste.WriteBuchung("Freizeit", Matchcode(Behandler(markierterTermin(1))), DateAdd("d", markierterTermin(0), monDatum), "07:00:00", "900", "", " | NEU: @FREI")
                        WriteLogging(cTexte(6), loggingText & " - ...fertig", 1170)
                    End If
                Else
                    'oh oh, es läuft was schief
                    'Termine sind nicht übereinstimmend, PopupMessage und Ausgabe
                    cn.Close()
                    cmd.Dispose()
                    cn.Dispose()

                    WriteLogging(cTexte(6), loggingText & " - ...fehlgeschlagen", 1180, TraceEventType.Warning)
                    MessageBox.Show("Der zu löschende (Ziel: @FREI) Datenbankeintrag (bzw. der Behandlungtag) wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Die Löschung wird deshalb abgebrochen." & vbNewLine & vbNewLine &
                                    "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", _
                                    "Wochenalender für Thera-Pi", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                    MeinReturnInt = 0 'default - Fehler
                End If
            End If
        Catch ex As Exception
            ' Exceptions are only logged; no message is shown and MeinReturnInt is not set.
            ErrorLogging(ex, 0)
        Finally
            ' Runs on every path, so the reader, and the connection unless gMyConnection is set,
            ' are closed again even after the branches above closed them.
            If Not rst Is Nothing Then
                rst.Close()
            End If
            If gMyConnection Is Nothing AndAlso Not cn Is Nothing Then
                cn.Close()
                cn.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' hilfsfunktion, die eine SQL-Query für die gegbene Woche (und den Termin WAZ) zurückgibt
    ''' </summary>
    ''' <param name="pMondatum">Datum des Montags der gesuchten Woche</param>
    ''' <returns>select-sql-String</returns>
    Public Function sqlSelectErstellen(pMondatum As Date)
        Dim SqlKomplett As String = ""
        Dim cBelegtSonderzeichen As String
        Dim cBehandlerZusatz, cZeitraum As String

        'sql vorbereiten zur Abfrage der BelegtStati der Behandler
        Dim sqlStart(3) As String
        ' Splits the slots into four column blocks: slots 1–15, 16–30, 31–45 and 46 upward. A
        ' gives the number of slots before the block, and TS1/TS16/TS31/TS46 gives the first start
        ' time of the block, so one day and therapist can yield up to four result rows.
        sqlStart(0) = "SELECT '0' AS A, TS1, "
        sqlStart(1) = "SELECT '15' AS A, TS16, "
        sqlStart(2) = "SELECT '30' AS A, TS31, "
        sqlStart(3) = "SELECT '45' AS A, TS46, "

        'behandlerzusatz auslegen
        cBehandlerZusatz = "(BEHANDLER='NIEMAND'"
        ' Collects every therapist column with a positive number (indices 0 to 6). The NIEMAND
        ' placeholder shows that nothing is added yet: the first match removes it without an OR,
        ' and later ones are joined with OR. Example: Behandler(0) = 3, Behandler(2) = 7, others 0
        ' gives (BEHANDLER='03BEHANDLER' OR BEHANDLER='07BEHANDLER') ; with no positive entry the
        ' filter stays (BEHANDLER='NIEMAND') .
        For i As Integer = 0 To 6
            If Behandler(i) > 0 Then
                If cBehandlerZusatz <> "(BEHANDLER='NIEMAND'" Then
                    cBehandlerZusatz = cBehandlerZusatz & " OR "
                End If
                cBehandlerZusatz = Replace(cBehandlerZusatz, "BEHANDLER='NIEMAND'", "")
                cBehandlerZusatz = cBehandlerZusatz & "BEHANDLER='" & Format(Behandler(i), "00") & "BEHANDLER'"
            End If
        Next
        cBehandlerZusatz = cBehandlerZusatz & ") "
        'Liste der Behandler inkl. erstem offenen Termin aufbauen
        cZeitraum = ""
        ' Only the dated calendar is limited to the seven days from pMondatum to pMondatum plus 6;
        ' template rows are selected without a date.
        If WAZaktiv = False Then
            cZeitraum = cZeitraum & " AND (DATUM BETWEEN '" & DateAdd("d", 0, pMondatum).ToString("yyyy-MM-dd") & "' AND '" & DateAdd("d", 6, pMondatum).ToString("yyyy-MM-dd") & "') "
        End If
        'doppelte abfrage für erste 8h, sonst wird union zu groß
        For z As Integer = 1 To datenMaxTermine
            cBelegtSonderzeichen = CStr(z) & ", "
            ' Each slot adds T, N and TD to its block. UNION ALL needs equal column counts, so the
            ' parts line up only when every block receives the same number of slots, e.g. 15 each
            ' with datenMaxTermine = 60.
            If z < 16 Then
                sqlStart(0) = sqlStart(0) & "T" & cBelegtSonderzeichen & "N" & cBelegtSonderzeichen & "TD" & cBelegtSonderzeichen
            End If
            If z > 15 And z < 31 Then
                sqlStart(1) = sqlStart(1) & "T" & cBelegtSonderzeichen & "N" & cBelegtSonderzeichen & "TD" & cBelegtSonderzeichen
            End If
            If z > 30 And z < 46 Then
                sqlStart(2) = sqlStart(2) & "T" & cBelegtSonderzeichen & "N" & cBelegtSonderzeichen & "TD" & cBelegtSonderzeichen
            End If
            If z > 45 Then
                sqlStart(3) = sqlStart(3) & "T" & cBelegtSonderzeichen & "N" & cBelegtSonderzeichen & "TD" & cBelegtSonderzeichen
            End If
        Next

        ' Block 0 is fetched for every matching row, and each later block only for rows whose
        ' BELEGT exceeds that block's slot offset.
        Dim SqlJahrFooter() As String = {" ",	 ' erster Termin 0 (wird nicht vorgegeben)
                                 " AND BELEGT>15 ",	' die 15 Min später 
                                 " AND BELEGT>30 ",	' die 30 Min später 
                                 " AND BELEGT>45 "}	' die 45 Min später

        ' Each part ends with the two-character therapist number, BELEGT and WOTAG. WOTAG is the
        ' day index: ART - 1 in WAZ mode, otherwise the days between DATUM and pMondatum, 0 to 6
        ' within the date range.
        For j As Integer = 0 To 3
            If WAZaktiv = True Then
                sqlStart(j) = sqlStart(j) & "LEFT(BEHANDLER,2) AS BEHANDLER, BELEGT, " &
                              "(ART - 1) AS WOTAG " &
                              "FROM " & datenTabelle &
                              " WHERE " & cBehandlerZusatz & SqlJahrFooter(j)
            Else
                sqlStart(j) = sqlStart(j) & "LEFT(BEHANDLER,2) AS BEHANDLER, BELEGT, " &
                              "DATEDIFF(DATUM,'" & pMondatum.ToString("yyyy-MM-dd") & "') AS WOTAG " &
                              "FROM " & datenTabelle &
                              " WHERE " & cBehandlerZusatz & cZeitraum & SqlJahrFooter(j)

            End If
        Next
        ' In WAZ mode the fourth block (slots 46 upward) is left out of the union.
        If WAZaktiv = False Then
            SqlKomplett = SqlKomplett & sqlStart(0) & " UNION ALL " & sqlStart(1) & " UNION ALL " & sqlStart(2) & " UNION ALL " & sqlStart(3)
        Else
            SqlKomplett = SqlKomplett & sqlStart(0) & " UNION ALL " & sqlStart(1) & " UNION ALL " & sqlStart(2)

        End If
        Return SqlKomplett
    End Function
End Module
