' Two asynchronous calendar routines that work on the same database connection objects and global
' calendar arrays. WAZcheckOK reads the flexkc rows of several practitioners over a date range and
' returns a two-row string table listing each day whose occupied slots are all free.
' Termin_ausschneiden clears the selected appointment in the in-memory week arrays and in the
' database. Its UPDATE only takes effect while the row still holds the values the program last
' loaded. Option Compare Text makes every string comparison here case-insensitive, including the
' "@FREI" test and the `> " "` tests.
Option Compare Text

Imports System.Data.OleDb
Imports Vadavo
Imports System.Windows.Forms
Imports System.Threading.Tasks
Imports System.Security.Cryptography

Partial Module Module_Kalenderbearbeitung

    ''' <summary>
    ''' The caller owns the connection, and the command is only bound to it here. Each result column
    ''' gets its date as yyyy-MM-dd in row 0 and, in row 1, the position within pBehandlerIndex of
    ''' the matching practitioner.
    ''' </summary>
    Friend Async Function WAZcheckOK(pMyConnection As Object, pMyCommand As Object, pBehandlerIndex() As Integer,
                                     pDatumStart As Date, pDatumZiel As Date, pFeiertage As Boolean) As Task(Of Object)
        ' Funktion: Prüft teminüberlappungen in der flexkc-Tabelle
        Await Task.Delay(10)
        ' Datenbank-CommandObjekt mit der Verbindung versehen
        pMyCommand.Connection = pMyConnection
        ' Starts with one empty column, so a range with no qualifying day still returns a table
        ' with one column whose entries are Nothing. ReDim Preserve can only grow the last
        ' dimension, which is why days are stored as columns.
        Dim newData As String(,) = New String(1, 0) {}
        Dim rsKollision As Object = newSQLdataReader() 'Für Ergebnis aus der Tageskorrektur
        ' For Behandler values 3 and 7 this builds " ( BEHANDLER='03BEHANDLER' OR
        ' BEHANDLER='07BEHANDLER' )", so rows of any listed practitioner match.
        Dim KollissionsNamen As String = " ("
        For i As Integer = 1 To pBehandlerIndex.Length
            If i > 1 Then
                KollissionsNamen &= "OR"
            End If
            KollissionsNamen &= " BEHANDLER='" & Behandler(pBehandlerIndex(i - 1)).ToString("00") & "BEHANDLER' "
        Next i
        KollissionsNamen &= ")"
        ' Both bounds are inclusive and compared as yyyy-MM-dd text.
        Dim tagesAbfrage As String = "SELECT * FROM flexkc WHERE "
        tagesAbfrage &= "DATUM>='" & pDatumStart.ToString("yyyy-MM-dd")
        tagesAbfrage &= "' AND DATUM<='" & pDatumZiel.ToString("yyyy-MM-dd")
        tagesAbfrage &= "' AND " & KollissionsNamen
        pMyCommand.CommandText = tagesAbfrage
        rsKollision = pMyCommand.ExecuteReader
        Dim lauf As Integer = 0
        Do While rsKollision.Read
            ' Rows whose BELEGT is NULL are skipped completely, with no progress step and no
            ' status text.
            If rsKollision.Item("BELEGT") IsNot DBNull.Value Then
                ' BELEGT gives how many slots (N1/T1 … Nn/Tn) are checked. With 0 the loop never
                ' runs, so the row passes, and the holiday test inside the loop is not applied
                ' either.
                Dim zeilenBelegt As Integer = Val(rsKollision.Item("BELEGT"))
                'Erstmal prüfen ob durch Feiertagskonstellation ein Termin ausfallen muss
                'nicht verfügbar oder belegt (prüfen ob NAME und TELEFON belegt)
                Dim CheckOK As Boolean = True
                For spalte As Integer = 1 To zeilenBelegt
                    ' With pFeiertage set, a day that checkFeiertag flags fails on the first slot,
                    ' whatever the slots contain.
                    If pFeiertage And checkFeiertag(Convert.ToDateTime(rsKollision.Item("DATUM"))) Then
                        CheckOK = False
                        Exit For
                    End If
                    ' A slot passes if its name is "@FREI" in any letter case. Otherwise both name
                    ' (N) and telephone (T) must be NULL or empty. Any other content marks the day
                    ' as not OK.
                    If rsKollision.Item("N" & spalte.ToString) Is DBNull.Value OrElse
                            Not rsKollision.Item("N" & spalte.ToString) = "@FREI" Then
                        If rsKollision.Item("N" & spalte.ToString) Is DBNull.Value OrElse
                            rsKollision.Item("N" & spalte.ToString) = "" Then
                            If rsKollision.Item("T" & spalte.ToString) Is DBNull.Value OrElse
                                    rsKollision.Item("T" & spalte.ToString) = "" Then
                                'kein Fehler, der Termin ist frei
                            Else
                                'Fehler
                                CheckOK = False
                                Exit For
                            End If
                        Else
                            'Fehler
                            CheckOK = False
                            Exit For
                        End If
                    End If
                Next spalte
                If CheckOK Then
                    ' Adds one column for the passing day. lauf counts passing days only.
                    ReDim Preserve newData(1, lauf)
                    newData(0, lauf) = Convert.ToDateTime(rsKollision.Item("DATUM")).ToString("yyyy-MM-dd")
                    ' Val("03BEHANDLER") yields 3, which is compared with the numeric Behandler
                    ' entry. If several indices match, the last one wins. If none match, row 1
                    ' stays Nothing.
                    For li As Integer = 1 To pBehandlerIndex.Length
                        If Behandler(pBehandlerIndex(li - 1)) = Val(rsKollision.Item("BEHANDLER").ToString) Then
                            newData(1, lauf) = (li - 1).ToString
                        End If
                    Next li
                    lauf += 1
                    Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                End If
                ' Status text is updated for every row with a BELEGT value, passing or not.
                Form_Progressbar.GroupBox2.Text = Convert.ToDateTime(rsKollision.Item("DATUM")).ToString("dd.MM.yyyy") & " (Terminkollissionen prüfen (2)...)"
            End If
        Loop
        ' Only the reader is closed here. The connection stays open for the caller.
        rsKollision.Close()
        Return newData
    End Function
    ''' <summary>
    ''' Returns True only when the database row was changed. It sets MeinReturnInt to 1 on success
    ''' and to 0 on the two refusal paths. It returns False without touching anything when
    ''' markierterTermin holds -1 in any position.
    ''' </summary>
    Public Async Function Termin_ausschneiden() As Task(Of Boolean)
        ' ** Wenn etwas ausgewählt ist dann löschen **
        ' markierterTermin (Tag,Zeit,Reihe)
        ' Kalender (Datensatz,Kopfdaten) oder KalenderWAZ(Datensatz,Kopfdaten,Behandler) schreiben
        ' belegteTermine(Datum,Termine)
        ' Termin löschen
        Await Task.Delay(10)
        Dim sqlCmd As Object = newSQLcommand()
        ' Untyped locals hold references to the shared arrays. Writes to calTabelle therefore
        ' change KalenderWAZ or Kalender directly.
        Dim calTabelle, belegteTermineCounter
        If WAZaktiv Then
            calTabelle = KalenderWAZ
            belegteTermineCounter = BelegteTermineWAZ
        Else
            calTabelle = Kalender
            belegteTermineCounter = BelegteTermine
        End If

        Dim gMyConnection_Local As Object
        Try
            ' Nur wenn etwas ausgewählt ist (-1 kein Termin ausgewählt)
            If Not markierterTermin(0) = -1 And Not markierterTermin(1) = -1 And Not markierterTermin(2) = -1 Then
                ' Fixed prefix placed before the encoded log text.
                Dim kennung As String = "[MASKIERT]"
                ' Day offset from monDatum. For example, markierterTermin(0)=2 gives the date two
                ' days after monDatum.
                Dim datumTemp As Date = DateAdd("d", markierterTermin(0), monDatum)
                ' The log line combines date, slot field 2, practitioner code and name. It is
                ' passed through tpVerschluesseln together with the logged-in password before it
                ' is written.
                loggingText = kennung & tpVerschluesseln(datumTemp.ToString("yyyy-MM-dd") & " " &
                    calTabelle(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " " & Behandler(markierterTermin(1)).ToString("00") & "BEHANDLER, Name:" & calTabelle(markierterTermin(0), markierterTermin(1), markierterTermin(2), 0),
                    Form5_Anmelden.ReturnPassword)
                WriteLogging(cTexte(2), loggingText & " - gestartet...", 1000, TraceEventType.Information)

                ' Without a global connection, a background worker opens one. The wait limit comes
                ' from the ConnectionWait setting. A timeout or open failure throws, which lands
                ' in the Catch below.
                If gMyConnection Is Nothing Then
                    Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
                    Dim BGWresult As Boolean = Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500))
                    If Not BGWresult Then
                        Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                    End If

                    If Form_Backgroundworker.bgw_SQLheaderGlobalResult Then
                        gMyConnection_Local = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
                    Else
                        Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
                    End If

                Else
                    ' A borrowed global connection is never closed here. Only a locally opened one
                    ' is closed, on each exit path.
                    gMyConnection_Local = gMyConnection
                End If
                sqlCmd.Connection = gMyConnection_Local
                ' Snapshot of up to 60 slots × 5 fields of this day and practitioner, taken before
                ' anything is changed. It feeds the comparison and the WHERE guard, and
                ' datenMaxTermine must not exceed 60.
                Dim newData(59, 4) As String
                For tmin As Integer = 0 To datenMaxTermine - 1
                    For itmin As Integer = 0 To 4
                        newData(tmin, itmin) = calTabelle(markierterTermin(0), markierterTermin(1), tmin, itmin)
                    Next itmin
                Next tmin

                Dim sqlCommand As String
                Dim sqlText As String
                Dim sqlVergleichErgebnis As Boolean
                ' In WAZ mode the day is identified by its 1-based index (offset 0 → "1").
                ' Otherwise it is identified by the calendar date. When the comparison returns
                ' False, the deletion is abandoned as edited elsewhere.
                If WAZaktiv Then
                    sqlVergleichErgebnis = sqlBehandlerTagVergleichen(sqlCmd, newData, "", (markierterTermin(0) + 1).ToString, Behandler(markierterTermin(1)).ToString, belegteTermineCounter(markierterTermin(0), markierterTermin(1)))
                Else
                    sqlVergleichErgebnis = sqlBehandlerTagVergleichen(sqlCmd, newData, monDatum.AddDays(markierterTermin(0)).ToString("yyyy-MM-dd"), "", Behandler(markierterTermin(1)), belegteTermineCounter(markierterTermin(0), markierterTermin(1)))
                End If

                'Markierter Kalendereintrag (Termin) löschen
                If sqlVergleichErgebnis Then
                    ' ersetzeplan is the array slot. Database columns use it plus one, so slot 4
                    ' maps to T5/N5.
                    Dim ersetzeplan As Integer = KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2))
                    ' The in-memory entry is cleared before the write and restored at the
                    ' zero-rows branch if the database rejects it.
                    calTabelle(markierterTermin(0), markierterTermin(1), ersetzeplan, 0) = ""
                    calTabelle(markierterTermin(0), markierterTermin(1), ersetzeplan, 1) = ""
                    sqlText = Format(Behandler(markierterTermin(1)), "00") & "BEHANDLER"

                    ' In WAZ mode the row is matched by ART. Otherwise it is matched by DATUM.
                    sqlCommand = "UPDATE " & datenTabelle & " SET T" & (ersetzeplan + 1) & "='', N" & (ersetzeplan + 1) & "='' WHERE BEHANDLER='" & sqlText
                    If WAZaktiv Then
                        sqlCommand &= "' AND ART='" & (markierterTermin(0) + 1).ToString & "'"
                    Else
                        sqlCommand &= "' AND DATUM='" & DateAdd("d", markierterTermin(0), monDatum).ToString("yyyy-MM-dd") & "'"
                    End If
                    ' Old T and N values are only required when they are greater than " ", so
                    ' empty old values add no condition. TS, TD (NULL treated as '0') and TE are
                    ' always required. Any change since loading leaves zero rows updated.
                    If newData(ersetzeplan, 0) > " " Then sqlCommand &= " AND T" & (ersetzeplan + 1) & "='" & parseSQL(newData(ersetzeplan, 0)) & "'"
                    If newData(ersetzeplan, 1) > " " Then sqlCommand &= " AND N" & (ersetzeplan + 1) & "='" & parseSQL(newData(ersetzeplan, 1)) & "'"
                    sqlCommand &= " AND TS" & (ersetzeplan + 1) & "='" & parseSQL(newData(ersetzeplan, 2)) & "'"
                    sqlCommand &= " AND COALESCE(TD" & (ersetzeplan + 1) & ",'0')='" & parseSQL(newData(ersetzeplan, 3)) & "'"
                    sqlCommand &= " AND TE" & (ersetzeplan + 1) & "='" & parseSQL(newData(ersetzeplan, 4)) & "'"

                    WriteLogging(cTexte(2), "sel=" & sqlCommand, 1060, TraceEventType.Verbose)
                    sqlCmd.CommandText = sqlCommand
                    ' Zero rows updated means the row no longer matched. The method still commits
                    ' and releases resources, then puts the old name and telephone back into the
                    ' array before reporting failure.
                    If sqlCmd.ExecuteNonQuery() = 0 Then
                        sqlCmd.CommandText = "COMMIT"
                        sqlCmd.ExecuteNonQuery()
                        sqlCmd.Dispose()
                        If gMyConnection Is Nothing Then
                            If Not (gMyConnection_Local Is Nothing) Then
                                gMyConnection_Local.close()
                                gMyConnection_Local.dispose()
                            End If
                        End If
                        calTabelle(markierterTermin(0), markierterTermin(1), ersetzeplan, 0) = newData(ersetzeplan, 0)
                        calTabelle(markierterTermin(0), markierterTermin(1), ersetzeplan, 1) = newData(ersetzeplan, 1)
                        MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!",
                                        Application.ProductName & " - Terminbearbeitung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        MeinReturnInt = 0
                        Return False
                    Else
                        ' Success path: commit, then release the command and any locally opened
                        ' connection.
                        sqlCmd.CommandText = "COMMIT"
                        sqlCmd.ExecuteNonQuery()
                        sqlCmd.Dispose()
                        If gMyConnection Is Nothing Then
                            If Not (gMyConnection_Local Is Nothing) Then
                                gMyConnection_Local.close()
                                gMyConnection_Local.dispose()
                            End If
                        End If
                    End If

                    ' After success, the change to "available" is written to the booking list with
                    ' the old values, and completion is logged.
                    MeinReturnInt = 1 'wenn (oben) ein Termin verschoben wurde
                    'wegen Buchungsliste
                    frm_Buchungsliste.WriteBuchung("ändern zu Verfügbar",
                                                   Matchcode(Behandler(markierterTermin(1))),
                                                   DateAdd("d", markierterTermin(0), monDatum),
                                                   "Alt/Neu:" & newData(ersetzeplan, 2),
                                                   "Alt/Neu:" & newData(ersetzeplan, 3),
                                                   "ALT:" & newData(ersetzeplan, 0) & " | NEU: ",
                                                   "ALT:" & newData(ersetzeplan, 1) & " | NEU: ''")
                    WriteLogging(cTexte(2), loggingText & " - ...fertig", 1070, TraceEventType.Information)
                    Return True
                Else
                    ' Comparison failed. Nothing was written, so only resources are released and
                    ' the user is asked to refresh.
                    sqlCmd.Dispose()
                    If gMyConnection Is Nothing Then
                        If Not (gMyConnection_Local Is Nothing) Then
                            gMyConnection_Local.close()
                            gMyConnection_Local.dispose()
                        End If
                    End If
                    WriteLogging(cTexte(2), loggingText & " - ...fehlgeschlagen", 1080, TraceEventType.Warning)
                    MessageBox.Show("Der zu löschende (Ziel: Verfügbarkeit) Datenbankeintrag (bzw. der Behandlungtag) wurde zwischenzeitlich von einer anderen Stelle bearbeitet. " &
                                    "Die Löschung wird deshalb abgebrochen." & vbNewLine & vbNewLine &
                                    "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).",
                                    "Wochenalender für Thera-Pi",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    MeinReturnInt = 0 'wenn (oben) ein Termin aufgrund von bearbeitung anderswo abgebrochen
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Catches connection timeouts, open failures and database errors alike.
            ' gMyConnection_Local is still Nothing if the failure came before a connection was
            ' assigned, so the close is skipped.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            sqlCmd.Dispose()
            If gMyConnection Is Nothing Then
                If Not (gMyConnection_Local Is Nothing) Then
                    gMyConnection_Local.close()
                    gMyConnection_Local.dispose()
                End If
            End If
            Return False
        End Try
        ' Reached only when no appointment is selected.
        Return False
    End Function


End Module
