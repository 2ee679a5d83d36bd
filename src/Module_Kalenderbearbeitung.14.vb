' Creates a new appointment in one therapist's day row of the calendar table, where a day is
' stored as a fixed sequence of numbered slots, each with the columns T, N, TS, TD and TE.
' Termin_neuAnlegen reads the row into KalenderEdit and scans the slots the new time range
' overlaps. Plane 1 keeps the values as read and plane 2 becomes the edited layout. Conflicts are
' rejected or confirmed, then slots are split, overwritten or absorbed, the remaining ones are
' shifted, and every slot is written back in one UPDATE whose WHERE also requires the values read
' earlier. It uses gMyConnection when present and otherwise opens its own connection through a
' background worker, closing that one again before returning. Option Compare Text makes the string
' comparisons here case-insensitive, and times are compared as zero-padded "HH:mm:ss" strings,
' whose order then follows clock order.
Option Compare Text

Imports MySqlConnector

Partial Module Module_Kalenderbearbeitung

    ''' <summary>
    ''' Returns True once the UPDATE has changed the row. All validation failures return False without
    ''' touching the database.
    ''' </summary>
    Public Async Function Termin_neuAnlegen(Optional ByVal pBuchungszweck As String = "Termin neu anlegen",
                                             Optional ByVal pMeldungenaktiv As Boolean = True,
                                             Optional ByVal pDauertermincheck As Boolean = True) As Task(Of Boolean)
        'Return True = Speicherung durchgeführt, False = Speicherung NICHT durchgeführt

        Dim MysqlConn As Object
        ' Created before the Try, so the Catch block can dispose it as well.
        Dim SQL_editCommand As Object
        Dim KE_Editierfeld As Object

        Dim KE_Tag As Object
        Dim KE_Datum As Date
        Dim KE_SelStartTime As Date
        Dim KE_SelEndTime As Date
        ' Holds BELEGT, treated as the 1-based number of the slot that ends the day and so as the
        ' count of slots in use. A stored value outside 0 to 255 does not fit this Byte and
        ' throws, which ends in Catch.
        Dim KE_Ubersprung As Byte

        Dim strBehandler_SQL As String
        Dim strFeldname As String
        Dim strSQLcommand As String
        Dim strlogging As String

        Dim sqlReader As Object

        ' Upper bound of the row-shifting loop, capped so that its source index stays within 59.
        Dim intYPosition As Short

        ' Yields once to the caller before the database work; the only other await is the wait for
        ' the background connection.
        Await Task.Delay(10)
        SQL_editCommand = newSQLcommand()
        vTastensperre = True

        Try
            KE_Editierfeld = Kalenderblatt.UserControl3_Editierfeld1
            With KE_Editierfeld

                KE_Tag = Kalenderblatt.SplitContainer2.Panel2
                ' The picker values are turned into text and parsed back with CDate. Later steps
                ' use only the date part of Datum and only the time part of TS and TE.
                KE_Datum = CDate(.Datum_Neu.Value.ToString)
                KE_SelStartTime = CDate(.TS_Neu.Value.ToString)
                KE_SelEndTime = CDate(.TE_Neu.Value.ToString)

                ' Both shared result flags start as failure and are set to success only after the
                ' UPDATE and COMMIT.
                MeinReturnInt = 0
                StatusSpeichern = False

                'Eingabeprüfung
                If .Behandler_Neu.SelectedIndex < 1 Then
                    If pMeldungenaktiv Then MessageBox.Show("Bitte wählen Sie einen Behandler aus!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' The log text is built once from the date, start time, row key and name, passed
                ' through tpVerschluesseln with the login password. It is reused as the prefix of
                ' every later log entry of this run.
                loggingText = "[MASKIERT]" & tpVerschluesseln(KE_Datum.ToString("yyyy-MM-dd") & " " & KE_SelStartTime.ToString("HH:mm") & " " & Behandler(.Behandler_Neu.SelectedIndex - 1).ToString("00") & "BEHANDLER, Name:" & .T_Neu.Text, Form5_Anmelden.ReturnPassword)
                WriteLogging(cTexte(9), loggingText & " - gestartet...", 1400, TraceEventType.Information, False, False)

                ' Without a global connection, a background worker opens one, and the wait limit
                ' is the last three characters of ConnectionWait taken as a number, times 500. A
                ' timeout or a failed open throws, ends in Catch and returns False. A connection
                ' opened this way is local and is closed on the exit paths below.
                If gMyConnection Is Nothing Then
                    Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
                    If Not Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) _
                        Then
                        Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
                    End If
                    If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
                        Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
                    Else
                        MysqlConn = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
                    End If
                Else
                    MysqlConn = gMyConnection
                End If
                SQL_editCommand.Connection = MysqlConn

                ' This reader object is replaced by the result of ExecuteReader further down.
                sqlReader = newSQLdataReader()

                ' Clearing first keeps data from an earlier call out of the slots after the day
                ' end, which the read loop skips.
                Array.Clear(KalenderEdit, 0, KalenderEdit.Length)
                ' Selects all five columns of every slot. With datenMaxTermine = 2 the list is T1,
                ' N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2, followed by BEHANDLER and BELEGT.
                strSQLcommand = "SELECT "
                For i = 1 To datenMaxTermine
                    strFeldname = i.ToString & ", "
                    strSQLcommand = strSQLcommand & "T" & strFeldname & "N" & strFeldname & "TS" & strFeldname & "TD" & strFeldname & "TE" & strFeldname
                Next
                ' The row key is the therapist number padded to two digits plus "BEHANDLER", so 3
                ' gives 03BEHANDLER. The UPDATE uses the same key.
                strFeldname = Format(Behandler(.Behandler_Neu.SelectedIndex - 1), "00") & "BEHANDLER"
                strSQLcommand = strSQLcommand & " BEHANDLER, BELEGT FROM " & datenTabelle & " WHERE "
                ' With WAZaktiv the row is found by ART, computed from the date through
                ' DatumToIndexTag, instead of by DATUM.
                If WAZaktiv Then
                    strSQLcommand = strSQLcommand & "(ART='" & DatumToIndexTag(KE_Datum, 1).ToString
                Else
                    strSQLcommand = strSQLcommand & "(DATUM='" & KE_Datum.ToString("yyyy-MM-dd")
                End If
                strSQLcommand = strSQLcommand & "' AND BEHANDLER='" & strFeldname & "')"
                SQL_editCommand.CommandText = strSQLcommand
                WriteLogging(cTexte(9), "sel=" & strSQLcommand, 1410, TraceEventType.Verbose, False, False)
                sqlReader = SQL_editCommand.ExecuteReader
                ' If several rows match, each one overwrites KalenderEdit, so the last row read is
                ' kept. Null columns become a single space, or "0" for TD, and plane 2 starts as
                ' an exact copy of plane 1.
                Do While sqlReader.Read
                    If sqlReader("BELEGT") IsNot DBNull.Value Then KE_Ubersprung = Val(sqlReader("BELEGT"))
                    For KE_Zeitfeld = 0 To datenMaxTermine - 1
                        If sqlReader("T" & KE_Zeitfeld + 1) IsNot DBNull.Value Then KalenderEdit(1, KE_Zeitfeld, 0) = Trim(sqlReader("T" & (KE_Zeitfeld + 1).ToString)) Else KalenderEdit(1, KE_Zeitfeld, 0) = " "
                        KalenderEdit(2, KE_Zeitfeld, 0) = KalenderEdit(1, KE_Zeitfeld, 0)
                        If sqlReader("N" & KE_Zeitfeld + 1) IsNot DBNull.Value Then KalenderEdit(1, KE_Zeitfeld, 1) = Trim(sqlReader("N" & (KE_Zeitfeld + 1).ToString)) Else KalenderEdit(1, KE_Zeitfeld, 1) = " "
                        KalenderEdit(2, KE_Zeitfeld, 1) = KalenderEdit(1, KE_Zeitfeld, 1)
                        If sqlReader("TS" & KE_Zeitfeld + 1) IsNot DBNull.Value Then KalenderEdit(1, KE_Zeitfeld, 2) = sqlReader("TS" & (KE_Zeitfeld + 1).ToString) Else KalenderEdit(1, KE_Zeitfeld, 2) = " "
                        KalenderEdit(2, KE_Zeitfeld, 2) = KalenderEdit(1, KE_Zeitfeld, 2)
                        If sqlReader("TD" & KE_Zeitfeld + 1) IsNot DBNull.Value Then KalenderEdit(1, KE_Zeitfeld, 3) = sqlReader("TD" & (KE_Zeitfeld + 1).ToString) Else KalenderEdit(1, KE_Zeitfeld, 3) = "0"
                        KalenderEdit(2, KE_Zeitfeld, 3) = KalenderEdit(1, KE_Zeitfeld, 3)
                        If sqlReader("TE" & KE_Zeitfeld + 1) IsNot DBNull.Value Then KalenderEdit(1, KE_Zeitfeld, 4) = sqlReader("TE" & (KE_Zeitfeld + 1).ToString) Else KalenderEdit(1, KE_Zeitfeld, 4) = " "
                        KalenderEdit(2, KE_Zeitfeld, 4) = KalenderEdit(1, KE_Zeitfeld, 4)
                        ' A slot ending at 22:00:00 closes the day. If BELEGT disagrees with that
                        ' slot's 1-based position, a warning is logged (and shown when messages
                        ' are on) and KE_Ubersprung takes the position; an end found at index 11
                        ' gives 12. The loop stops there, so the slots after it stay cleared.
                        If KalenderEdit(1, KE_Zeitfeld, 4) = "22:00:00" Then
                            If KE_Ubersprung <> KE_Zeitfeld + 1 Then
                                WriteLogging(cTexte(9), loggingText & " - ...Tagesende...", 1411, TraceEventType.Warning, False, False)
                                If pMeldungenaktiv Then MessageBox.Show("Der aktuelle Datenbankeintrag für" & " diesen (Behandler)Tag" & " hat fehlerhafte Angaben zur Terminanzahl, so dass die Anzeige in Thera-Pi anders sein kann!" & vbNewLine & "Der Fehler wird korrigiert.", "Warnung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            KE_Ubersprung = KE_Zeitfeld + 1
                            Exit For
                        End If
                    Next
                Loop
                sqlReader.Close()

                ' A blank start in the first slot means no usable day row was read, for example
                ' because the year or the therapist row does not exist; nothing is written.
                If KalenderEdit(1, 0, 2) <= " " Then
                    WriteLogging(cTexte(9), loggingText & " - ...Zeit fehlt...", 1412, TraceEventType.Warning, False, False)
                    If pMeldungenaktiv Then MessageBox.Show("Der Behandler-Tag ist in der Datenbank nicht vorhaden" & " (ggf. Kalenderjahr nicht angelegt, Behandler nicht gewählt ...).")
                    ' The connection is closed only when it was opened in this method;
                    ' gMyConnection stays open.
                    If gMyConnection Is Nothing Then
                        SQL_editCommand.Dispose()
                        MysqlConn.close()
                        MysqlConn.dispose()
                    End If
                    Return False
                End If

                'Terminzeiten/-daten konvertieren/prüfen
                Dim KE_EintragneuSplit(6) As String
                KE_EintragneuSplit(0) = Trim(.T_Neu.Text)
                KE_EintragneuSplit(1) = Trim(.N_Neu.Text)
                KE_EintragneuSplit(2) = KE_SelStartTime.ToString("HH:mm:ss")
                KE_EintragneuSplit(3) = .TD_Neu.Text
                KE_EintragneuSplit(4) = KE_SelEndTime.ToString("HH:mm:ss")
                KE_EintragneuSplit(5) = Trim(.T_Org)
                KE_EintragneuSplit(6) = Trim(.N_Org)

                ' Results of the overlap scan: 0 is the start slot and 1 the end slot (-1 when
                ' none is found). 2 marks a start equal to that slot's start, 3 an end equal to
                ' that slot's end. 4 stays 1 while no overlapped slot holds other data. 5 is the
                ' net number of rows added, negative when slots are swallowed. 6 marks a touched
                ' "@FREI" slot, 7 a collision with a recurring appointment, and 8 holds the new
                ' BELEGT.
                Dim KE_Parameter(8) As Short
                KE_Parameter(0) = -1
                KE_Parameter(1) = -1
                KE_Parameter(2) = 0
                KE_Parameter(3) = 0
                KE_Parameter(4) = 1
                KE_Parameter(5) = 0
                KE_Parameter(6) = 0
                KE_Parameter(7) = 0
                KE_Parameter(8) = KE_Ubersprung

                ' Only slots the new range overlaps are inspected (new start before the slot end,
                ' new end after the slot start), and the scan stops at the slot that contains the
                ' new end. For one empty slot 08:00-12:00 and a new 09:00-10:00, the second branch
                ' sets start and end to slot 0 and KE_Parameter(5) to 2, because a head row, the
                ' new row and a tail row replace one row.
                For i = 0 To datenMaxTermine - 1
                    If KE_EintragneuSplit(2) < KalenderEdit(2, i, 4) And KE_EintragneuSplit(4) > KalenderEdit(2, i, 2) Then
                        If KE_EintragneuSplit(2) = KalenderEdit(2, i, 2) Then
                            'Verwendung um zu sehen, ob neue Eintragung genau im Bereich eines bestehenden Eintrags liegt
                            KE_Parameter(0) = i
                            KE_Parameter(2) = 1
                            If KalenderEdit(2, i, 1) = "@FREI" Then
                                KE_Parameter(6) = 1
                            Else
                                ' Only this branch treats a slot as free when its T or N equals
                                ' T_Org or N_Org. A slot counts as occupied when its T or N is
                                ' non-blank and differs from both the new value and the original
                                ' value; the other branches compare with the new values only.
                                If (KalenderEdit(2, i, 0) <> KE_EintragneuSplit(0) And KalenderEdit(2, i, 0) <> KE_EintragneuSplit(5) And KalenderEdit(2, i, 0) > " ") Or (KalenderEdit(2, i, 1) <> KE_EintragneuSplit(1) And KalenderEdit(2, i, 1) <> KE_EintragneuSplit(6) And KalenderEdit(2, i, 1) > " ") Then
                                    'Durchschreibeüberprüfung (Zeitraum belegt)
                                    KE_Parameter(4) = 0
                                End If
                            End If
                            ' The new entry ends inside this slot, so the slot's remainder needs a
                            ' row of its own and one row is added.
                            If KE_EintragneuSplit(4) < KalenderEdit(2, i, 4) Then
                                'mittenunterbrechendes Enddatum, ändert KE_Parameter(4) nicht auf 0
                                KE_Parameter(1) = i
                                KE_Parameter(5) += 1 'wieviel Zusatzzeilen bei mittenunterbrechendes Enddatum benötigt werden
                                Exit For
                            ElseIf KE_EintragneuSplit(4) = KalenderEdit(2, i, 4) Then
                                'normales Enddatum
                                KE_Parameter(1) = i
                                KE_Parameter(3) = 1
                                Exit For
                            End If
                        ElseIf KE_EintragneuSplit(2) > KalenderEdit(2, i, 2) And KE_EintragneuSplit(2) < KalenderEdit(2, i, 4) Then
                            'Verwendung um zu sehen, ob neue Eintragung genau im Bereich eines bestehenden Eintrags liegt
                            KE_Parameter(0) = i
                            ' The entry starts inside the slot, so the slot is cut at the new
                            ' start and keeps its head row; the new entry needs an additional row.
                            KE_Parameter(5) += 1 'wieviel Zusatzzeilen bei mittenunterbrechenden Datum benötigt werden
                            If KalenderEdit(2, i, 1) = "@FREI" Then
                                KE_Parameter(6) = 1
                            Else
                                If (KalenderEdit(2, i, 0) <> KE_EintragneuSplit(0) And KalenderEdit(2, i, 0) > " ") Or (KalenderEdit(2, i, 1) <> KE_EintragneuSplit(1) And KalenderEdit(2, i, 1) > " ") Then
                                    'Durchschreibeüberprüfung (Zeitraum belegt)
                                    KE_Parameter(4) = 0
                                End If
                            End If
                            ' An entry that also ends in this same slot splits it in three,
                            ' bringing KE_Parameter(5) to 2.
                            If KE_EintragneuSplit(4) < KalenderEdit(2, i, 4) Then
                                'mittenunterbrechendes Enddatum, ändert KE_Parameter(4) nicht auf 0
                                KE_Parameter(1) = i
                                KE_Parameter(5) += 1 'wieviel Zusatzzeilen bei mittenunterbrechenden Datum benötigt werden
                                Exit For
                            ElseIf KE_EintragneuSplit(4) = KalenderEdit(2, i, 4) Then
                                'normales Enddatum
                                KE_Parameter(1) = i
                                KE_Parameter(3) = 1
                                Exit For
                            End If
                        ElseIf KE_EintragneuSplit(4) = KalenderEdit(2, i, 4) Then
                            'normaler Termin, ändert KE_Parameter(5)
                            KE_Parameter(1) = i
                            KE_Parameter(3) = 1
                            ' This slot began after the new start and ends together with it, so it
                            ' is swallowed whole and one row is removed.
                            KE_Parameter(5) -= 1 'wieviel Zusatzzeilen bei mittenunterbrechenden Datum benötigt werden
                            If KalenderEdit(2, i, 1) = "@FREI" Then
                                KE_Parameter(6) = 1
                            Else
                                If (KalenderEdit(2, i, 0) <> KE_EintragneuSplit(0) And KalenderEdit(2, i, 0) > " ") Or (KalenderEdit(2, i, 1) <> KE_EintragneuSplit(1) And KalenderEdit(2, i, 1) > " ") Then
                                    'Durchschreibeüberprüfung (Zeitraum belegt)
                                    KE_Parameter(4) = 0
                                End If
                            End If
                            Exit For
                        ElseIf KE_EintragneuSplit(4) > KalenderEdit(2, i, 2) And KE_EintragneuSplit(4) < KalenderEdit(2, i, 4) Then
                            'mittenunterbrechender Termin-/Freizeiteintrag
                            KE_Parameter(1) = i
                            ' The entry ends inside a slot it entered from before. That slot keeps
                            ' its tail, which is later moved to start at the new end, so the row
                            ' count is unchanged.
                            If KalenderEdit(2, i, 1) = "@FREI" Then
                                KE_Parameter(6) = 1
                            Else
                                If (KalenderEdit(2, i, 0) <> KE_EintragneuSplit(0) And KalenderEdit(2, i, 0) > " ") Or (KalenderEdit(2, i, 1) <> KE_EintragneuSplit(1) And KalenderEdit(2, i, 1) > " ") Then
                                    'Durchschreibeüberprüfung (Zeitraum belegt)
                                    KE_Parameter(4) = 0
                                End If
                            End If
                            Exit For
                        Else
                            ' This slot lies entirely inside the new range: it disappears, one row
                            ' is removed and the scan continues.
                            KE_Parameter(5) -= 1 'wieviel Zusatzzeilen bei mittenunterbrechenden Datum benötigt werden
                            If KalenderEdit(2, i, 1) = "@FREI" Then
                                KE_Parameter(6) = 1
                            Else
                                If (KalenderEdit(2, i, 0) <> KE_EintragneuSplit(0) And KalenderEdit(2, i, 0) > " ") Or (KalenderEdit(2, i, 1) <> KE_EintragneuSplit(1) And KalenderEdit(2, i, 1) > " ") Then
                                    'Durchschreibeüberprüfung (Zeitraum belegt)
                                    KE_Parameter(4) = 0
                                End If
                            End If
                        End If
                    End If
                Next

                ' Rejects in three cases: the rows in use plus the added rows exceed
                ' datenMaxTermine, the end slot lies past the last slot, or no end slot was found
                ' although the new end lies after the first slot's start. For example, BELEGT 59
                ' plus 2 added rows against 60 slots gives 61 and rejects. A range ending at or
                ' before the first slot's start passes this check and is handled further down.
                If KE_Ubersprung + KE_Parameter(5) > datenMaxTermine Or KE_Parameter(1) > datenMaxTermine - 1 Or (KE_Parameter(1) = -1 And KE_EintragneuSplit(4) > KalenderEdit(2, 0, 2)) Then
                    WriteLogging(cTexte(9), loggingText & " - ...Limit erreicht...", 1413, TraceEventType.Warning, False, False)
                    If pMeldungenaktiv Then MessageBox.Show("Keine weiteren Termineinträge möglich!", "Terminanzahl - Limit erreicht", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SQL_editCommand.Dispose()
                    If gMyConnection Is Nothing Then
                        MysqlConn.close()
                        MysqlConn.dispose()
                    End If
                    Return False
                End If

                'im EIntrag definiert Dauertermine checken (solange es abzuarbeitende Termine gibt)...
                For i = 0 To vDauertermineCount
                    If i > 0 Then
                        'nur, wenn es spezielle Tage aus der Liste zu prüfen gibt
                        'alle Termindauern aus der Liste durchlaufen...
                        If Convert.ToDateTime(vDauertermine(4, i - 1)).DayOfWeek = .Datum_Neu.Value.DayOfWeek Then
                            'gleicher Wochentag
                            If Behandler(.Behandler_Neu.SelectedIndex - 1) = vDauertermine(3, i - 1) Then  'gleicher Behandler
                                ' Overlap is tested as the negation of "no overlap". Touching
                                ' ranges such as 09:00-10:00 and 10:00-11:00 therefore do not
                                ' collide.
                                If Not (KE_SelStartTime.ToString("HH:mm:ss") >= vDauertermine(7, i - 1) Or KE_SelEndTime.ToString("HH:mm:ss") <= vDauertermine(5, i - 1)) Then
                                    If Not vDauertermine(1, i - 1).Trim = .T_Neu.Text.Trim AndAlso pDauertermincheck Then
                                        'vDauertermine() = Termindefinition (Name, Behandler, Wochentag, Startzeit, Endzeit)
                                        KE_Parameter(7) = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Occupied slots always abort, in silent mode too, and the user cannot override
                ' this conflict.
                If KE_Parameter(4) <> 1 Then
                    WriteLogging(cTexte(9), loggingText & " - ...Terminkonflikt (belegt)...", 1414, TraceEventType.Warning, False, False)
                    If pMeldungenaktiv Then MessageBox.Show("Termin zu diesem Zeitpunkt nicht verfügbar!" & vbNewLine & KE_Datum, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If gMyConnection Is Nothing Then
                        SQL_editCommand.Dispose()
                        MysqlConn.close()
                        MysqlConn.dispose()
                    End If
                    Return False
                End If
                ' A touched "@FREI" slot only asks for confirmation. With pMeldungenaktiv False,
                ' AndAlso skips the dialog and the entry is saved anyway.
                If KE_Parameter(6) = 1 Then
                    WriteLogging(cTexte(9), loggingText & " - ...Terminkonflikt (Freizeit)...", 1415, TraceEventType.Warning, False, False)
                    If pMeldungenaktiv AndAlso System.Windows.Forms.DialogResult.OK <> MessageBox.Show("Termin zu diesem Zeitpunkt möglich... aber außerhalb der Arbeitszeit!" & vbNewLine & vbNewLine & KE_Datum & vbNewLine & vbNewLine & "Termin trotzdem eintagen?", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) Then
                        If gMyConnection Is Nothing Then
                            SQL_editCommand.Dispose()
                            MysqlConn.close()
                            MysqlConn.dispose()
                        End If
                        Return False
                    End If
                End If
                ' And binds tighter than Or here. The entry proceeds when the user confirms with
                ' OK or when messages are off, and returns False only on Cancel in interactive
                ' mode.
                If KE_Parameter(7) = 1 Then
                    WriteLogging(cTexte(9), loggingText & " - ...Terminkonflikt (Dauertermin)...", 1416, TraceEventType.Warning, False, False)
                    If Not (pMeldungenaktiv AndAlso System.Windows.Forms.DialogResult.OK = MessageBox.Show("Termin zu diesem Zeitpunkt möglich... aber kollidiert mit" & " (bisher) nicht eingetragenen Dauertermin(en)!" & vbNewLine & vbNewLine & KE_SelStartTime & vbNewLine & vbNewLine & "Termin trotzdem eintagen?", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) Or Not pMeldungenaktiv) Then
                        If gMyConnection Is Nothing Then
                            SQL_editCommand.Dispose()
                            MysqlConn.close()
                            MysqlConn.dispose()
                        End If
                        Return False
                    End If
                End If

                'Freie Zelle für den Tageswechselstopp suchen
                '(Thera-Pi-Einstellung startet bei 6.00 Uhr, Kalendertag geht aber bis 22.00 Uhr!)
                If KE_Parameter(0) = -1 And KE_EintragneuSplit(2) < KalenderEdit(2, 0, 2) Then
                    KE_Parameter(0) = 0
                    KE_Parameter(2) = 1
                    KE_Parameter(5) += 1
                    If KE_Parameter(1) = -1 And KE_EintragneuSplit(4) < KalenderEdit(2, 0, 2) Then
                        KE_Parameter(1) = 0
                        KE_EintragneuSplit(4) = KalenderEdit(2, 0, 2)
                    End If
                    ' Both strings parse as times on the current day, so their difference in
                    ' minutes is the duration.
                    KE_EintragneuSplit(3) = (Convert.ToDateTime(KE_EintragneuSplit(4)) - Convert.ToDateTime(KE_EintragneuSplit(2))).TotalMinutes.ToString
                End If
                'neu hinzugefügte Termindaten:
                '1. normaler Eintrag (_Parameter(2) = 0)
                If KE_Parameter(2) <> 1 Then
                    '2. aufsplitten für dazwischen liegende Termine (neue Startzeile kann/muss aus dem Termin erstellt werden)
                    'wenn dazwischen eingetragener Termin kleiner als folgende Original-Endzeit

                    '1. zeitliche Terminmaterial
                    KalenderEdit(2, KE_Parameter(0), 4) = KE_EintragneuSplit(2)
                    ' The duration in minutes comes from the hour (characters 1-2) and minute
                    ' (characters 4-5) parts, and seconds are ignored. A slot cut to
                    ' 08:00:00-09:00:00 gets 9*60 + 0 - 8*60 - 0 = 60.
                    KalenderEdit(2, KE_Parameter(0), 3) = (Val(Mid(KalenderEdit(2, KE_Parameter(0), 4), 1, 2)) * 60 + Val(Mid(KalenderEdit(2, KE_Parameter(0), 4), 4, 2)) - Val(Mid(KalenderEdit(2, KE_Parameter(0), 2), 1, 2)) * 60 - Val(Mid(KalenderEdit(2, KE_Parameter(0), 2), 4, 2))).ToString
                    '2. neues Terminmaterial eintragen
                    KalenderEdit(2, KE_Parameter(0) + 1, 0) = KE_EintragneuSplit(0)
                    KalenderEdit(2, KE_Parameter(0) + 1, 1) = KE_EintragneuSplit(1)
                    KalenderEdit(2, KE_Parameter(0) + 1, 2) = KE_EintragneuSplit(2)
                    KalenderEdit(2, KE_Parameter(0) + 1, 3) = KE_EintragneuSplit(3)
                    KalenderEdit(2, KE_Parameter(0) + 1, 4) = KE_EintragneuSplit(4)
                Else
                    'neu hinzugefügte Termindaten (einzutragen in einen start-/enddatenfreien Zeitraum):
                    '3. dazwischen liegende Termine beginnen "am Anfang" -> kein Unterschied beim Zeiteintrag,
                    'da aufsplitten verhindert wurde!
                    '1. zeitliche Terminmaterial (gleich geblieben da One-Line am Anfang)
                    KalenderEdit(2, KE_Parameter(0), 0) = KE_EintragneuSplit(0)
                    KalenderEdit(2, KE_Parameter(0), 1) = KE_EintragneuSplit(1)
                    KalenderEdit(2, KE_Parameter(0), 2) = KE_EintragneuSplit(2)
                    KalenderEdit(2, KE_Parameter(0), 3) = KE_EintragneuSplit(3)
                    KalenderEdit(2, KE_Parameter(0), 4) = KE_EintragneuSplit(4)
                End If

                ' When the new end falls inside slot KE_Parameter(1), that slot's tail goes into
                ' row KE_Parameter(1) + KE_Parameter(5). The tail takes T, N and the end from the
                ' original slot and starts at the new end; in the 08:00-12:00 example, row 2
                ' becomes 10:00-12:00 with TD 120.
                If KE_Parameter(3) <> 1 Then
                    'evtl. bestehende Terminmaterialien beenden
                    KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 0) = KalenderEdit(1, KE_Parameter(1), 0)
                    KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 1) = KalenderEdit(1, KE_Parameter(1), 1)
                    KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 2) = KE_EintragneuSplit(4)
                    KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 4) = KalenderEdit(1, KE_Parameter(1), 4)
                    KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 3) = (Val(Mid(KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 4), 1, 2)) * 60 + Val(Mid(KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 4), 4, 2)) - Val(Mid(KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 2), 1, 2)) * 60 - Val(Mid(KalenderEdit(2, KE_Parameter(1) + KE_Parameter(5), 2), 4, 2))).ToString
                End If

                'Daten in Terminfelder übertragen
                If KE_Parameter(5) < 0 Then
                    ' With a negative offset the upper bound shrinks so that the source index i -
                    ' KE_Parameter(5) reaches 59 at most. An offset of -2 fills rows up to 57 from
                    ' sources up to 59.
                    intYPosition = 59 + KE_Parameter(5)
                Else
                    intYPosition = 59
                End If
                ' The rows after the edit are copied from plane 1, shifted by KE_Parameter(5). In
                ' the example an offset of 2 fills rows 3 to 59 from the originals 1 to 57.
                For i = KE_Parameter(1) + KE_Parameter(5) + 1 To intYPosition 'gekappt auf 59 Zellen (Zeitrahmen)
                    For ii = 0 To 4
                        KalenderEdit(2, i, ii) = KalenderEdit(1, i - KE_Parameter(5), ii)
                    Next ii
                Next i
                ' BELEGT is recalculated as the 1-based position of the first row ending at
                ' 22:00:00 in the new layout. If no such row is found, the value read earlier is
                ' kept.
                For i = 0 To datenMaxTermine - 1
                    If KalenderEdit(2, i, 4) = "22:00:00" Then
                        KE_Parameter(8) = i + 1
                        Exit For
                    End If
                Next

                strBehandler_SQL = Format(Behandler(.Behandler_Neu.SelectedIndex - 1), "00") & "BEHANDLER"
                strlogging = ""
                ' Every slot column is set from plane 2, with T and N trimmed and each value
                ' passed through parseSQL, and BELEGT is set from KE_Parameter(8). The WHERE key
                ' is the same as in the SELECT.
                strSQLcommand = "UPDATE " & datenTabelle & " SET "
                For i = 0 To datenMaxTermine - 1
                    If i < datenMaxTermine - 1 Then
                        strSQLcommand = strSQLcommand & "T" & (i + 1).ToString & "='" & parseSQL(Trim(KalenderEdit(2, i, 0))) & "', N" & (i + 1).ToString & "='" & parseSQL(Trim(KalenderEdit(2, i, 1))) & "', TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 2)) & "', TD" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 3)) & "', TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 4)) & "', "
                    Else
                        strSQLcommand = strSQLcommand & "T" & (i + 1).ToString & "='" & parseSQL(Trim(KalenderEdit(2, i, 0))) & "', N" & (i + 1).ToString & "='" & parseSQL(Trim(KalenderEdit(2, i, 1))) & "', TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 2)) & "', TD" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 3)) & "', TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 4)) & "', BELEGT='" & KE_Parameter(8).ToString & "' WHERE "
                        If WAZaktiv Then
                            strSQLcommand = strSQLcommand & "ART='" & DatumToIndexTag(KE_Datum, 1).ToString & "' AND BEHANDLER='" & strBehandler_SQL & "'"
                        Else
                            strSQLcommand = strSQLcommand & "DATUM='" & KE_Datum.ToString("yyyy-MM-dd") & "' AND BEHANDLER='" & strBehandler_SQL & "'"
                        End If
                    End If
                    ' strlogging collects one condition per non-blank value read, so the UPDATE
                    ' matches only if the row still holds what the SELECT returned; blank values
                    ' add no condition. TD is compared through COALESCE with '0' because a null TD
                    ' was read as "0".
                    If KalenderEdit(1, i, 0) > " " Then strlogging = strlogging & " AND T" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 0)) & "'"
                    If KalenderEdit(1, i, 1) > " " Then strlogging = strlogging & " AND N" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 1)) & "'"
                    If KalenderEdit(1, i, 2) > " " Then strlogging = strlogging & " AND TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 2)) & "'"
                    If KalenderEdit(1, i, 3) > " " Then strlogging = strlogging & " AND COALESCE(TD" & (i + 1).ToString & ",'0')='" & parseSQL(KalenderEdit(1, i, 3)) & "'"
                    If KalenderEdit(1, i, 4) > " " Then strlogging = strlogging & " AND TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 4)) & "'"
                Next
                strSQLcommand = strSQLcommand & strlogging

                SQL_editCommand.CommandText = strSQLcommand
                WriteLogging(cTexte(9), "sel=" & strSQLcommand, 1420, TraceEventType.Verbose, False, False)

                ' COMMIT is sent whether or not a row matched. No match returns False.
                If SQL_editCommand.ExecuteNonQuery = 0 Then
                    SQL_editCommand.CommandText = "COMMIT"
                    SQL_editCommand.ExecuteNonQuery()
                    SQL_editCommand.Dispose()
                    If gMyConnection Is Nothing Then
                        If Not MysqlConn Is Nothing Then
                            MysqlConn.close()
                            MysqlConn.dispose()
                        End If
                    End If
                    If pMeldungenaktiv Then MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Terminbearbeitung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Else
                    SQL_editCommand.CommandText = "COMMIT"
                    SQL_editCommand.ExecuteNonQuery()
                    SQL_editCommand.Dispose()
                    If gMyConnection Is Nothing Then
                        If Not MysqlConn Is Nothing Then
                            MysqlConn.close()
                            MysqlConn.dispose()
                        End If
                    End If
                End If
                ' Success is reported through the shared flags as well as through the return
                ' value.
                StatusSpeichern = True
                MeinReturnInt = 1
                ' The panel's scroll positions are saved, both bars are set to 0, and then both
                ' are restored to the saved values.
                Dim intArray(1) As Integer
                intArray(1) = KE_Tag.VerticalScroll.Value
                intArray(0) = KE_Tag.HorizontalScroll.Value
                KE_Tag.VerticalScroll.Value = 0
                KE_Tag.HorizontalScroll.Value = 0
                KE_Tag.VerticalScroll.Value = intArray(1)
                KE_Tag.HorizontalScroll.Value = intArray(0)

                ' Passes the values entered in the edit control to EditierfelderSetzen, with TD
                ' converted by Val, together with True.
                EditierfelderSetzen(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Kalenderblatt.UserControl3_Editierfeld1.T_Neu.Text, Kalenderblatt.UserControl3_Editierfeld1.N_Neu.Text, Behandler(Kalenderblatt.UserControl3_Editierfeld1.Behandler_Neu.SelectedIndex - 1), Kalenderblatt.UserControl3_Editierfeld1.Datum_Neu.Value, Kalenderblatt.UserControl3_Editierfeld1.TS_Neu.Value, Val(Kalenderblatt.UserControl3_Editierfeld1.TD_Neu.Text), Kalenderblatt.UserControl3_Editierfeld1.TE_Neu.Value, True)

                ' These values are reloaded from the input fields because an earlier step may have
                ' changed end and TD. The booking record gets the times as entered.
                KE_EintragneuSplit(0) = .T_Neu.Text
                KE_EintragneuSplit(1) = .N_Neu.Text
                KE_EintragneuSplit(2) = KE_SelStartTime.ToString("HH:mm:ss")
                KE_EintragneuSplit(3) = .TD_Neu.Text
                KE_EintragneuSplit(4) = KE_SelEndTime.ToString("HH:mm:ss")
                KE_EintragneuSplit(5) = .T_Org
                KE_EintragneuSplit(6) = .N_Org

                ' A booking record is written only after a successful UPDATE. It carries
                ' pBuchungszweck, the therapist's Matchcode, the date, the entered start and TD,
                ' and the entered T and N.
                frm_Buchungsliste.WriteBuchung(pBuchungszweck, Matchcode(Behandler(.Behandler_Neu.SelectedIndex - 1)), KE_Datum, KE_EintragneuSplit(2), KE_EintragneuSplit(3), KE_EintragneuSplit(0), KE_EintragneuSplit(1))
                WriteLogging(cTexte(9), loggingText & " - ...fertig", 1430, TraceEventType.Information, False, False)
                Return True
            End With
        Catch ex1 As Exception
            ' Any exception from the steps above ends here, including the connection timeout and
            ' open failure thrown earlier. A locally opened connection is closed, the error goes
            ' to ErrorLogging and False is returned.
            If gMyConnection Is Nothing Then
                If Not MysqlConn Is Nothing Then
                    SQL_editCommand.Dispose()
                    MysqlConn.close()
                    MysqlConn.dispose()
                End If
            End If
            ErrorLogging(ex1, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
