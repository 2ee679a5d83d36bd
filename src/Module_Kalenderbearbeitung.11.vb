' Writes WAZ calendar data into the flexkc appointment table in two passes. The first pass takes
' each ticked date/row pair in pCheckOK, locks that day for the practitioner and overwrites the
' day's 45 slot columns with one UPDATE. The second pass takes the pCheck entries, which also
' carry a string of conflicting slot numbers, and books each non-conflicting slot on its own
' through EditierfelderSetzen and Termin_neuAnlegen. Days that could not be locked and slots that
' were skipped are gathered into three text sections and shown in a protocol dialog at the end; if
' none were gathered, a success message appears instead.
Option Compare Text
Imports Vadavo.NEscPos
Imports MySqlConnector
Imports MessagingToolkit.QRCode.Codec
Partial Module Module_Kalenderbearbeitung

    ''' <summary>
    ''' pCheckOK has two rows per entry (date, grid row) and pCheck has three (date, grid row,
    ''' string of two-digit slot numbers). The command is bound to the given connection and reused
    ''' for every statement, and the function returns True on every path that reaches the end.
    ''' </summary>
    Friend Async Function WAZwrite(pMyConnection, pMyCommand, pCheckOK, pCheck) As Task(Of Object)

        'Buchungen mit Busy-Check durchführen
        Dim a() As Integer
        Dim DatumListeName() As String
        Dim c, g, k As String
        Dim h, j, y, z As Integer
        Dim i, m As Object
        Dim d As Integer
        Dim l As Boolean

        Await Task.Delay(10)
        pMyCommand.Connection = pMyConnection

        ' a maps a grid row to a practitioner index, so Behandler(a(row)) yields the practitioner
        ' number used in the SQL and for Matchcode.
        ReDim a(Form_WAZuebertragen.wazBehandlerIndex.Length)
        For h = 0 To Form_WAZuebertragen.wazBehandlerIndex.Length - 1
            a(h) = Form_WAZuebertragen.wazBehandlerIndex(h)
        Next
        ' The three report sections are indexed 0 for lock failures, 1 for occupied slots with
        ' text or a note, and 2 for occupied slots with neither. Entries are appended after each
        ' header, and l records that at least one entry was added.
        DatumListeName = {"Folgende Behandlungstage konnten nicht gebucht werden (Datenbanksperre aktiv):" & vbNewLine & vbNewLine, "Folgende Termine konnten nicht gebucht werden (Zeitraum bereits belegt):" & vbNewLine & vbNewLine, "Folgende verfügbare Zeiten konnten nicht gebucht werden (Zeitraum bereits belegt):" & vbNewLine & vbNewLine}
        l = False

        ' Each entry has two rows, so Length \ 2 is the entry count. For example, a 2×3 array has
        ' Length 6, which gives i = 1 to 3, reading columns 0 to 2.
        For i = 1 To pCheckOK.length \ 2
            Form_Progressbar.GroupBox2.Text = pCheckOK(0, i - 1) & " " & Matchcode(Behandler(a(Val(pCheckOK(1, i - 1))))) & " (Termine schreiben (1)...)"
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            ' The short delay yields to the message loop so the progress label and bar can repaint
            ' between days.
            Await Task.Delay(10)
            ' d is both the grid column checked next and the first index into KalenderWAZ and
            ' BelegteTermineWAZ.
            d = DatumToIndexTag(Convert.ToDateTime(pCheckOK(0, i - 1)), 0)
            'ggf. vorhandene Gruppentermine checken
            If Form_WAZuebertragen.DataGridView1.Rows(pCheckOK(1, i - 1)).Cells(d).Value Then
                'hier das SQL-Statement zusammenbauen und ausführen
                'Es muss lediglich die ID auf Gruppentermine gesetzt werden und für jeden Zeitraum der Verweis auf den Text und die Zeitschnittmenge
                If dbLock(a(Val(pCheckOK(1, i - 1))), Convert.ToDateTime(pCheckOK(0, i - 1)).ToString("dd.MM.yyyy"), -1) Then
                    k = "UPDATE flexkc SET "
                    ' Slot columns 1 to 45 are each assigned, so the UPDATE replaces the day's
                    ' slots rather than merging with them. A slot whose note is Nothing ends up
                    ' with N = ''.
                    For j = 1 To 45
                        If KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 1) Is Nothing Then
                            c = Nothing
                        Else
                            ' A note ending in the group status suffix refers to a group record.
                            ' When groups are enabled, that record is copied so this booking gets
                            ' its own copy, and the new id plus the suffix becomes the note.
                            If KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 1).EndsWith(vTerminstatusString(2)) AndAlso vGruppenVerwenden Then
                                'Gruppentermine NICHT in die Tabelle 1 kopieren!!!
                                g = "INSERT INTO flexkcgruppentermine(Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
                                For y = 1 To 60
                                    g &= ", T" & y.ToString
                                    g &= ", N" & y.ToString
                                Next
                                g &= ") SELECT Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
                                For y = 1 To 60
                                    g &= ", T" & y.ToString
                                    g &= ", N" & y.ToString
                                Next
                                g &= " FROM flexkcgruppentermine WHERE id="
                                g &= Val(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 1)).ToString
                                ' COMMIT makes the copy permanent before the id is read.
                                ' ExecuteScalar returns the id from the trailing SELECT, because
                                ' the INSERT and COMMIT return no rows.
                                g &= ";COMMIT;SELECT LAST_INSERT_ID();"
                                pMyCommand.CommandText = g
                                c = parseSQL(pMyCommand.ExecuteScalar.ToString & vTerminstatusString(2))
                            Else
                                c = parseSQL(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 1))
                            End If
                        End If
                        k &= "T" & j.ToString & "='" & parseSQL(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 0)) & "', "
                        k &= "N" & j.ToString & "='" & c & "', "
                        k &= "TS" & j.ToString & "='" & parseSQL(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 2)) & "', "
                        ' TD is numeric and left unquoted, and Val turns an empty value into 0.
                        k &= "TD" & j.ToString & "=" & Val(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 3)) & " , "
                        k &= "TE" & j.ToString & "='" & parseSQL(KalenderWAZ(d, a(Val(pCheckOK(1, i - 1))), j - 1, 4)) & "', "
                    Next j
                    k &= "BELEGT=" & BelegteTermineWAZ(d, a(Val(pCheckOK(1, i - 1)))) & " , "
                    ' ART stores the zero-based day index as one-based. For example, d = 2 gives
                    ' ART=3.
                    k &= "ART=" & (d + 1) & " "
                    ' The practitioner key is the practitioner number padded to two digits
                    ' followed by BEHANDLER, so 7 becomes '07BEHANDLER'.
                    k &= "WHERE (DATUM='" & Convert.ToDateTime(pCheckOK(0, i - 1)).ToString("yyyy-MM-dd") & "' AND BEHANDLER='" & Behandler(Form_WAZuebertragen.wazBehandlerIndex(pCheckOK(1, i - 1))).ToString("00") & "BEHANDLER')"
                    pMyCommand.CommandText = k
                    pMyCommand.ExecuteNonQuery()
                    ' Each executed UPDATE is written to the booking log together with its full
                    ' SQL text.
                    frm_Buchungsliste.WriteBuchung("WAZ schreiben", "SQL-Befehl: " & k, Convert.ToDateTime(pCheckOK(0, i - 1)), "", "", "", "")
                Else
                    ' When the lock is refused, the day is listed in section 0 and nothing is
                    ' written for it.
                    DatumListeName(0) &= pCheckOK(0, i - 1) & vbTab & Matchcode(Behandler(a(Val(pCheckOK(1, i - 1))))) & vbNewLine
                    l = True
                End If
            End If
        Next 'pCheckOK

        ' An empty first date marks pCheck as having no entries, so the second pass is skipped
        ' entirely.
        If pCheck(0, 0) IsNot Nothing Then
            ' There are three rows per entry, and m runs from the last column down to 0. For
            ' example, Length 12 gives m = 3, 2, 1, 0.
            For m = (pCheck.length \ 3) - 1 To 0 Step -1
                'gleichen Tag und Behandler nur einmal buchen
                If Not m = (pCheck.length \ 3) - 1 Then
                    ' Runs backwards and skips an entry when the previously handled one has the
                    ' same weekday/date and the same practitioner. Only adjacent
                    ' duplicates are caught. With Option Compare Text the comparison ignores case.
                    If Convert.ToDateTime(pCheck(0, m + 1)).ToString("ddd,dd.MM.yyyy") & "," & Convert.ToByte(Behandler(a(CInt(pCheck(1, m + 1))))).ToString = Convert.ToDateTime(pCheck(0, m)).ToString("ddd,dd.MM.yyyy") & "," & Convert.ToByte(Behandler(a(CInt(pCheck(1, m))))).ToString Then
                        Continue For
                    End If
                End If
                Form_Progressbar.GroupBox2.Text = pCheck(0, m) & " " & Matchcode(Behandler(a(Val(pCheck(1, m))))) & " (Termine schreiben (2)...)"
                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                d = DatumToIndexTag(Convert.ToDateTime(pCheck(0, m)), 0)
                'prüfen ob vorhanden
                If dbLock(a(Val(pCheck(1, m))), Convert.ToDateTime(pCheck(0, m)).ToString("dd.MM.yyyy"), -1) Then
                    ' Only slots 1 up to the count BelegteTermineWAZ reports for that day and
                    ' practitioner are considered.
                    For z = 1 To BelegteTermineWAZ(d, a(Val(pCheck(1, m))))
                        ' A slot is booked only when its two-digit number is absent from the slot
                        ' string. For "03 07 ", slots 3 and 7 go to the report instead.
                        If InStr(pCheck(2, m), z.ToString("00")) = 0 Then
                            If KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1) Is Nothing Then
                                c = Nothing
                            ElseIf KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1).EndsWith(vTerminstatusString(2)) AndAlso vGruppenVerwenden Then
                                g = "INSERT INTO flexkcgruppentermine(Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
                                For y = 1 To 60
                                    g &= ", T" & y.ToString
                                    g &= ", N" & y.ToString
                                Next
                                g &= ") SELECT Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
                                For y = 1 To 60
                                    g &= ", T" & y.ToString
                                    g &= ", N" & y.ToString
                                Next
                                g &= " FROM flexkcgruppentermine WHERE id="
                                g &= Val(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1)).ToString
                                g &= ";COMMIT;SELECT LAST_INSERT_ID();"
                                pMyCommand.CommandText = g
                                c = parseSQL(pMyCommand.ExecuteScalar.ToString & vTerminstatusString(2))
                            Else
                                c = parseSQL(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1))
                            End If
                            ' This fills the edit fields with the slot's text, note, practitioner,
                            ' date, start, duration and end. The appointment is then created
                            ' through the regular new-appointment routine.
                            EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 0), c, Convert.ToByte(Behandler(a(Val(pCheck(1, m))))), Convert.ToDateTime(pCheck(0, m)), KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 2), CShort(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 3)), CDate(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 4)), True)
                            ' Termin_neuAnlegen runs with WAZaktiv off and the globals set to
                            ' flexkc with 60 slots. Afterwards they are restored to WAZaktiv on,
                            ' masken and 45.
                            WAZaktiv = False
                            datenTabelle = "flexkc"
                            datenMaxTermine = 60
                            Await Termin_neuAnlegen("WAZ Einzeltermin anlegen", False, True)
                            WAZaktiv = True
                            datenTabelle = "masken"
                            datenMaxTermine = 45
                        Else
                            l = True
                            ' A conflicting slot with neither text nor note counts as a free time
                            ' and goes to section 2, while one with content goes to section 1.
                            ' Each line gives the date, start-end as the first five characters of
                            ' TS and TE, the matchcode, the text and the note.
                            If KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 0) = "" And KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1) = "" Then
                                DatumListeName(2) &= pCheck(0, m) & vbTab & Left(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 2), 5) & "-" & Left(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 4), 5) & vbTab & Matchcode(Behandler(a(Val(pCheck(1, m))))) & vbTab & KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 0) & vbTab & KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1) & vbNewLine
                            Else
                                DatumListeName(1) &= pCheck(0, m) & vbTab & Left(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 2), 5) & "-" & Left(KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 4), 5) & vbTab & Matchcode(Behandler(a(Val(pCheck(1, m))))) & vbTab & KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 0) & vbTab & KalenderWAZ(d, a(Val(pCheck(1, m))), z - 1, 1) & vbNewLine
                            End If
                        End If
                    Next z
                Else
                    DatumListeName(0) &= pCheck(0, m) & vbTab & Matchcode(Behandler(a(Val(pCheck(1, m))))) & vbNewLine
                    l = True
                End If
            Next 'pCheck
        End If
        ' The bar is forced to its maximum because skipped duplicate entries never stepped it.
        Form_Progressbar.ProgressBar_Gesamtstatus.Value = Form_Progressbar.ProgressBar_Gesamtstatus.Maximum

        ' The protocol shows all three sections with their headers, including sections that
        ' received no entries.
        If l Then
            'Eingabeprotokoll ausgeben
            Form_WAZprotokoll.TextBox1.Text = DatumListeName(0) & vbNewLine & vbNewLine & DatumListeName(1) & vbNewLine & vbNewLine & DatumListeName(2)
            Form_WAZprotokoll.ShowDialog()
        Else
            MessageBox.Show("Alle Termine wurden gebucht.", Application.ProductName & " - WAZ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return True

    End Function
End Module
