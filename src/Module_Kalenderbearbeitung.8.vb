' Merges runs of empty appointment slots (no T or N value) in one day's calendar row for the
' Behandler entry at pBehandlerINDEX, and writes the merged layout back. The row is read slot by
' slot into layer 1 of the shared KalenderEdit array and merged into layer 2. It is then written
' with an UPDATE whose WHERE clause repeats every non-blank value read, so the write only lands if
' the row is unchanged. The connection comes from gMyConnection or is opened through the
' background worker; only one opened here is closed again. Option Compare Text makes the string
' comparisons below case-insensitive.
Option Compare Text

Imports MySqlConnector
Imports System.Threading.Thread

Partial Module Module_Kalenderbearbeitung


    ''' <summary>
    ''' Returns True after a successful update. Returns False when the first slot has no start time
    ''' or the update matched no row, and throws when no connection could be opened.
    ''' </summary>
    Friend Async Function BlockbildungVerfuegbar(pWochentag As Integer, pBehandlerINDEX As Integer) As Task(Of Boolean)


        Dim sqlcommand1, sqlreader1, xMyConnection As Object
        Dim verbindungOK As Boolean
        Dim myDatum As Date
        Dim g As String
        Dim tmpText As String
        Dim NameH As String

        Dim hVergleichElemente As Integer
        Dim hWertKumulieren As Integer

        Dim MaxElements As Byte


        Await Task.Delay(10)

        sqlcommand1 = newSQLcommand()

        ' The target day is the week's base date plus the weekday offset, e.g. pWochentag 2 gives
        ' monDatum + 2 days.
        myDatum = (monDatum).AddDays(pWochentag)

        ' Without a shared connection, the background worker opens one; the wait is bounded by a
        ' value taken from the ConnectionWait setting, and both a timeout and an open failure
        ' abort with an exception.
        If gMyConnection Is Nothing Then
            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
            verbindungOK = Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500))

            If verbindungOK = False Then
                Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!")
            End If

            If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
                Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
            End If

            xMyConnection = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection

        Else
            xMyConnection = gMyConnection
        End If

        sqlcommand1.Connection = xMyConnection

        sqlreader1 = newSQLdataReader()

        ' Clears both layers so slots that are never read or merged stay Nothing instead of
        ' keeping data from an earlier call.
        Array.Clear(KalenderEdit, 0, KalenderEdit.Length)


        ' Suchvorgang initiieren...
        g = "SELECT "

        ' For datenMaxTermine 2 this yields "SELECT T1, N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2,
        ' "; the trailing comma is consumed by the " BEHANDLER, BELEGT" appended next.
        For i As Integer = 1 To datenMaxTermine
            tmpText = i.ToString & ", "
            g = g & "T" & tmpText & "N" & tmpText & "TS" & tmpText & "TD" & tmpText & "TE" & tmpText
        Next

        ' Pads the Behandler number to two digits, e.g. 7 becomes "07BEHANDLER".
        NameH = Format(Behandler(pBehandlerINDEX), "00") & "BEHANDLER"

        g = g & " BEHANDLER, BELEGT FROM " & datenTabelle & " WHERE "

        ' In WAZ mode the row is keyed by the weekday index from DatumToIndexTag instead of the
        ' calendar date.
        If WAZaktiv Then
            g = g & "(ART='" & DatumToIndexTag(myDatum, 1).ToString & "' AND BEHANDLER='" & NameH & "')"
        Else
            g = g & "(DATUM='" & myDatum.ToString("yyyy-MM-dd") & "' AND BEHANDLER='" & NameH & "')"
        End If

        sqlcommand1.CommandText = g

        sqlreader1 = sqlcommand1.ExecuteReader

        ' If several rows match, each overwrites layer 1, so only the last one read is merged.
        While sqlreader1.Read

            If sqlreader1("BELEGT") IsNot DBNull.Value Then
                ' BELEGT limits how many slots the merge loop visits; if it is null, MaxElements
                ' stays 0 and no slot after the first is merged.
                MaxElements = Val(sqlreader1("BELEGT"))
            End If

            For x As Integer = 0 To datenMaxTermine - 1


                If Not (sqlreader1("T" & x + 1) Is DBNull.Value) Then
                    KalenderEdit(1, x, 0) = sqlreader1("T" & (x + 1).ToString)
                Else
                    KalenderEdit(1, x, 0) = " "
                End If

                If Not (sqlreader1("N" & x + 1) Is DBNull.Value) Then
                    KalenderEdit(1, x, 1) = sqlreader1("N" & (x + 1).ToString)
                Else
                    KalenderEdit(1, x, 1) = " "
                End If

                If Not (sqlreader1("TS" & x + 1) Is DBNull.Value) Then
                    KalenderEdit(1, x, 2) = sqlreader1("TS" & (x + 1).ToString)
                Else
                    KalenderEdit(1, x, 2) = " "
                End If

                If Not (sqlreader1("TD" & x + 1) Is DBNull.Value) Then
                    KalenderEdit(1, x, 3) = sqlreader1("TD" & (x + 1).ToString)
                Else
                    ' A null duration becomes "0" so Val can add it, and so it matches the
                    ' COALESCE(…,'0') test in the later WHERE clause.
                    KalenderEdit(1, x, 3) = "0"
                End If

                If Not (sqlreader1("TE" & x + 1) Is DBNull.Value) Then
                    KalenderEdit(1, x, 4) = sqlreader1("TE" & (x + 1).ToString)
                Else
                    KalenderEdit(1, x, 4) = " "
                End If

                ' A slot ending at 22:00:00 is treated as the last one of the day; it overrides
                ' BELEGT and stops reading further slots.
                If KalenderEdit(1, x, 4) = "22:00:00" Then
                    MaxElements = x + 1
                    Exit For
                End If

            Next

        End While

        sqlreader1.Close()

        ' Nothing to merge when the first slot has no start time, e.g. when no row matched.
        If KalenderEdit(1, 0, 2) <= " " Then
            If (gMyConnection Is Nothing) AndAlso (Not xMyConnection Is Nothing) Then
                sqlcommand1.Dispose()
                xMyConnection.close()
                xMyConnection.dispose()
            End If
            Return False
        End If


        ' Slot 0 always becomes merged element 1, and the accumulator starts with its duration.
        hVergleichElemente = 1 ' erstes Eingetragenes Element
        hWertKumulieren = Val(KalenderEdit(1, 0, 3))

        KalenderEdit(2, 0, 0) = KalenderEdit(1, 0, 0)
        KalenderEdit(2, 0, 1) = KalenderEdit(1, 0, 1)
        KalenderEdit(2, 0, 2) = KalenderEdit(1, 0, 2)
        KalenderEdit(2, 0, 3) = KalenderEdit(1, 0, 3)
        KalenderEdit(2, 0, 4) = KalenderEdit(1, 0, 4)

        For x As Integer = 1 To MaxElements - 1

            ' A slot joins the previous block only when it and its predecessor are both empty. For
            ' empty slots with TD 15, 15, 15 and TE 08:15, 08:30, 08:45, one element remains with
            ' TD 45 and TE 08:45. An empty slot after a booked one opens a new block.
            If Trim(KalenderEdit(1, x, 0) & KalenderEdit(1, x, 1) & KalenderEdit(1, x - 1, 0) & KalenderEdit(1, x - 1, 1)) = "" Then

                ' Leerzeile oder Ende erreicht: kumuliere aufgelaufenen Termin
                hWertKumulieren = hWertKumulieren + Val(KalenderEdit(1, x, 3))
                KalenderEdit(2, hVergleichElemente - 1, 3) = hWertKumulieren.ToString()
                KalenderEdit(2, hVergleichElemente - 1, 4) = KalenderEdit(1, x, 4)

            Else

                ' Daten der NEUEN Entität fortführen
                KalenderEdit(2, hVergleichElemente, 0) = KalenderEdit(1, x, 0)
                KalenderEdit(2, hVergleichElemente, 1) = KalenderEdit(1, x, 1)
                KalenderEdit(2, hVergleichElemente, 2) = KalenderEdit(1, x, 2)
                KalenderEdit(2, hVergleichElemente, 3) = KalenderEdit(1, x, 3)
                KalenderEdit(2, hVergleichElemente, 4) = KalenderEdit(1, x, 4)
                hWertKumulieren = Val(KalenderEdit(1, x, 3))
                ' hVergleichElemente counts merged elements and becomes BELEGT in the update.
                hVergleichElemente += 1

            End If
        Next

        ' Suchvorgang beenden...

        ' Tabelle updaten
        tmpText = Format(Behandler(pBehandlerINDEX), "00") & "BEHANDLER"
        ' Where-String dynamisch erzeugen...
        Dim where As String = ""

        ' Every slot column is written from layer 2, including those past the merged count, which
        ' still hold what Array.Clear left.
        g = "UPDATE " & datenTabelle & " SET "
        For i As Integer = 0 To datenMaxTermine - 1
            If i < datenMaxTermine - 1 Then
                g = g & "T" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 0)) & "', " &
                        "N" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 1)) & "', " &
                        "TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 2)) & "', " &
                        "TD" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 3)) & "', " &
                        "TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 4)) & "', "
            Else
                g = g & "T" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 0)) & "', " &
                        "N" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 1)) & "', " &
                        "TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 2)) & "', " &
                        "TD" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 3)) & "', " &
                        "TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(2, i, 4)) & "', " &
                        "BELEGT='" & hVergleichElemente.ToString & "' WHERE "

                ' The row key must match the one used in the SELECT above so the same row is
                ' updated.
                If WAZaktiv Then
                    g = g & "(ART='" & DatumToIndexTag(myDatum, 1).ToString & "' AND " &
                             "BEHANDLER='" & tmpText & "')"
                Else
                    g = g & "(DATUM='" & myDatum.ToString("yyyy-MM-dd") & "' AND " &
                             "BEHANDLER='" & tmpText & "')"
                End If

            End If

            ' Each non-blank value read is added as a condition, so the update fails if another
            ' writer changed the row in the meantime.
            If KalenderEdit(1, i, 0) > " " Then
                where = where & " AND " & "T" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 0)) & "'"
            End If

            If KalenderEdit(1, i, 1) > " " Then
                where = where & " AND " & "N" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 1)) & "'"
            End If

            If KalenderEdit(1, i, 2) > " " Then
                where = where & " AND " & "TS" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 2)) & "'"
            End If

            If KalenderEdit(1, i, 3) > " " Then
                ' COALESCE maps a null duration to '0', matching the "0" substituted while
                ' reading.
                where = where & " AND " & "COALESCE(TD" & (i + 1).ToString & ",'0')='" & parseSQL(KalenderEdit(1, i, 3)) & "'"
            End If

            If KalenderEdit(1, i, 4) > " " Then
                where = where & " AND " & "TE" & (i + 1).ToString & "='" & parseSQL(KalenderEdit(1, i, 4)) & "'"
            End If

        Next

        ' Where-String anfügen
        g = g & where
        sqlcommand1.CommandText = g

        ' Zero affected rows means the row changed or vanished since it was read; the transaction
        ' is still committed and the connection released before the warning.
        If sqlcommand1.ExecuteNonQuery = 0 Then
            sqlcommand1.CommandText = "COMMIT"
            sqlcommand1.ExecuteNonQuery()

            sqlcommand1.Dispose()
            If (gMyConnection Is Nothing) AndAlso (Not xMyConnection Is Nothing) Then
                xMyConnection.close()
                xMyConnection.dispose()
            End If

            MessageBox.Show("Terminbearbeitung ist fehlgeschlagen (Datenbansatz wurde nicht korrekt geschrieben)!", Application.ProductName & " - Blockbildung Verfügbare Termine", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        sqlcommand1.CommandText = "COMMIT"
        sqlcommand1.ExecuteNonQuery()
        sqlcommand1.Dispose()

        ' Only a connection opened by this call is closed; the shared gMyConnection stays open for
        ' other callers.
        If (gMyConnection Is Nothing) AndAlso (Not xMyConnection Is Nothing) Then
            xMyConnection.close()
            xMyConnection.dispose()
        End If

        ' Records the block merge in the booking log with the Behandler's Matchcode and the
        ' affected day.
        frm_Buchungsliste.WriteBuchung("Blockbildung Verfügbar...", Matchcode(Behandler(pBehandlerINDEX)), myDatum, "...", "", "", "")

        Return True

    End Function
End Module
