' Clears calendar slot data and duplicates group appointments by building SQL text and running it
' against the calendar database. The two clearing functions use gMyConnection when it is set.
' Otherwise they start the global background worker to open a connection, wait for it, and close
' that temporary connection in their Finally blocks. Both reset slot 1 to one free block from
' 07:00 to 22:00 and null every other slot: one works on flexkc by date range, the other on masken
' by the weekday value in ART. GruppeNachbuchen copies a group row, then books an appointment from
' the editor fields and refreshes the displayed date.
Partial Module Module_Kalenderbearbeitung

#Region "Termin leeren"
    ''' <summary>
    ''' Errors are not caught here, so timeouts, open failures and SQL errors reach the caller as
    ''' exceptions; on success the result is always True.
    ''' </summary>
    Friend Async Function SQL_TerminkalenderLeeren(pDatumStart As Date, pDatumEnde As Date, pBehandler As Integer) As Task(Of Object)

        ' The await makes the method yield to its caller before any database work starts.
        Await Task.Delay(10)

        Dim vSQLcmd = newSQLcommand()
        Dim vMyTempConnection As Object
        ' With no shared connection, this call opens its own through the worker and is responsible
        ' for closing it afterwards.
        If gMyConnection Is Nothing Then
            'Datenbankverbindung neu aufbauen
            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
            'Warten, bis Worker fertig ist
            If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) = False Then
                Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!"))
            End If
            If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
                Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!"))
            End If
            ' The worker only hands over a connection after its result flag was checked above.
            vMyTempConnection = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
        Else
            'bestehende Datenbankverbindung nutzen
            vMyTempConnection = gMyConnection
        End If
        ' From here on, the command uses either the shared connection or the temporary one.
        vSQLcmd.Connection = vMyTempConnection

        Dim vKalenderzeilen As Integer
        Dim vBehandlername As String = ""

        Dim SQLBefehl As String
        'Neue SQL-Anweisung
        SQLBefehl = "UPDATE flexkc SET "
        SQLBefehl += "T1='', "
        SQLBefehl += "N1='@FREI', "
        ' Slot 1 becomes a single free entry; 07:00 to 22:00 is 15 hours, which matches TD1=900 if
        ' the duration is counted in minutes.
        SQLBefehl += "TS1='07:00:00', "
        SQLBefehl += "TD1=900 , "
        SQLBefehl += "TE1='22:00:00', "
        ' Slots 2 to 60 are emptied; every pair ends with ", " because the BELEGT assignment
        ' always follows.
        For vKalenderzeilen = 2 To 60
            SQLBefehl += "T" & vKalenderzeilen.ToString & "= NULL , "
            SQLBefehl += "N" & vKalenderzeilen.ToString & "= NULL , "
            SQLBefehl += "TS" & vKalenderzeilen.ToString & "= NULL , "
            SQLBefehl += "TD" & vKalenderzeilen.ToString & "= NULL , "
            SQLBefehl += "TE" & vKalenderzeilen.ToString & "= NULL , "
        Next vKalenderzeilen
        SQLBefehl += "BELEGT=1 , "
        SQLBefehl += "ART= NULL , "
        SQLBefehl += "TAGTEXT= NULL "
        ' Both bounds are inclusive, with dates written as yyyy-MM-dd; for example, 3 to 5 March
        ' clears three days.
        SQLBefehl += "WHERE (DATUM>='" & pDatumStart.ToString("yyyy-MM-dd")
        SQLBefehl += "' AND DATUM<='" & pDatumEnde.ToString("yyyy-MM-dd")
        SQLBefehl += "'"
        If pBehandler > 0 Then
            ' For example, pBehandler 7 gives BEHANDLER='07BEHANDLER'; zero or a negative value
            ' adds no filter and clears all rows in the range.
            SQLBefehl += " AND BEHANDLER='" & pBehandler.ToString("00") & "BEHANDLER'"
            vBehandlername += Matchcode(pBehandler)
        Else
            vBehandlername += "ALLE"
        End If
        ' Closes the parenthesis opened by WHERE, after the optional BEHANDLER filter.
        SQLBefehl += ")"

        Try
        vSQLcmd.CommandText = SQLBefehl
        vSQLcmd.ExecuteNonQuery()

        'Buchung anlegen
        frm_Buchungsliste.WriteBuchung("Terminkalender leeren", vBehandlername, pDatumStart, "bis " & pDatumEnde.ToString("dd.MM.yyyy"), "", "", "")
        Finally
        ' Only a connection opened by this call is closed; the shared gMyConnection stays open for
        ' other callers.
        If gMyConnection Is Nothing Then
            If vMyTempConnection IsNot Nothing Then
                vSQLcmd.Dispose()
                vMyTempConnection.close()
                vMyTempConnection.dispose()
            End If
        End If
        End Try


        Return True
    End Function
#End Region


    ''' <summary>
    ''' Returns False when any step fails, after logging the error, instead of throwing.
    ''' </summary>
    Friend Async Function GruppeNachbuchen(pID As Integer) As Task(Of Boolean)

        Await Task.Delay(10)


        Try

            Dim vMyTempConnection As Object
            If gMyConnection Is Nothing Then
                vMyTempConnection = newSQLconnection()
            Else
                vMyTempConnection = gMyConnection
            End If

            Dim vSQLcmd = newSQLcommand()
            vSQLcmd.Connection = vMyTempConnection
            Dim vSQLdtr As Object = newSQLdataReader()

            Dim vSQLAnweisung As String
            ' Copies the five descriptive columns and the T/N pairs 1 to 60 from row pID into a
            ' new row.
            vSQLAnweisung = "INSERT INTO flexkcgruppentermine(Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
            For i = 1 To 60
                vSQLAnweisung += ", T" & i.ToString
                vSQLAnweisung += ", N" & i.ToString
            Next
            vSQLAnweisung += ") SELECT Bezeichnung, Beschreibung, Vorbereitung, Nachbereitung, Personenanzahl"
            For i = 1 To 60
                vSQLAnweisung += ", T" & i.ToString
                vSQLAnweisung += ", N" & i.ToString
            Next
            vSQLAnweisung += " FROM flexkcgruppentermine WHERE id="
            vSQLAnweisung += pID.ToString
            vSQLAnweisung += ";COMMIT;SELECT LAST_INSERT_ID();"

            vSQLcmd.CommandText = vSQLAnweisung
            Dim vNewID As String = ""
            Try
            ' The id string is concatenated with vTerminstatusString(2); Val later reads only its
            ' leading numeric part.
            vNewID = vSQLcmd.ExecuteScalar.ToString & vTerminstatusString(2)
            Finally
            ' When no shared connection exists, the connection from newSQLconnection is closed
            ' right after the insert.
            If gMyConnection Is Nothing Then
                vSQLcmd.Dispose()
                vMyTempConnection.close()
                vMyTempConnection.dispose()
            End If
            End Try

            'Einen Termin setzen
            If Val(vNewID) > 0 Then
                ' Runs only when a positive id came back; the editor's current values plus the new
                ' id feed the booking, and the marked appointment's Behandler entry appears twice.
                EditierfelderSetzen(Kalenderblatt.UserControl3_Editierfeld1.T_Neu.Text, Kalenderblatt.UserControl3_Editierfeld1.N_Neu.Text, Behandler(markierterTermin(1)), Kalenderblatt.UserControl3_Editierfeld1.Datum_Neu.Value, Kalenderblatt.UserControl3_Editierfeld1.TS_Neu.Value, Val(Kalenderblatt.UserControl3_Editierfeld1.TD_Neu.Text), Kalenderblatt.UserControl3_Editierfeld1.TE_Neu.Value, Kalenderblatt.UserControl3_Editierfeld1.T_Neu.Text, vNewID, Behandler(markierterTermin(1)), Kalenderblatt.UserControl3_Editierfeld1.Datum_Neu.Value, Kalenderblatt.UserControl3_Editierfeld1.TS_Neu.Value, Val(Kalenderblatt.UserControl3_Editierfeld1.TD_Neu.Text), Kalenderblatt.UserControl3_Editierfeld1.TE_Neu.Value, False)

                'Termin neu anlegen
                If Await Termin_neuAnlegen("GRUPPE nachbuchen", True, True) = False Then
                    ' A failed booking is turned into an exception, which the Catch below logs as
                    ' a False result.
                    Throw (New Exception("Die Kalenderdatenbank - Gruppentermin - konnte nicht aktualisiert werden (Zeitüberschreitung)!"))
                End If

                'Termin anzeigen
                Await DatumAnzeigen()

            End If

            ' Also reached when no positive id came back; no appointment is booked then.
            Return True

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try


    End Function

#Region "WAZ leeren"
    ''' <summary>
    ''' Same connection handling and result as SQL_TerminkalenderLeeren, but rows are chosen by
    ''' weekday flags instead of dates.
    ''' </summary>
    Friend Async Function SQL_WAZLeeren(pMontag As Boolean, pDienstag As Boolean, pMittwoch As Boolean, pDonnerstag As Boolean, pFreitag As Boolean, pSamstag As Boolean, pSonntag As Boolean, pBehandler As Integer) As Task(Of Object)

        Await Task.Delay(10)

        Dim vSQLcmd = newSQLcommand()
        Dim vMyTempConnection As Object
        If gMyConnection Is Nothing Then
            'Datenbankverbindung neu aufbauen
            Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {True, 2})
            'Warten, bis Worker fertig ist
            If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) = False Then
                Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!"))
            End If
            If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
                Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!"))
            End If
            vMyTempConnection = Form_Backgroundworker.bgw_SQLheaderGlobalMyConnection
        Else
            'bestehende Datenbankverbindung nutzen
            vMyTempConnection = gMyConnection
        End If
        vSQLcmd.Connection = vMyTempConnection

        Dim vKalenderzeilen As Integer
        Dim SQLBefehl As String
        'Neue SQL-Anweisung
        SQLBefehl = "UPDATE masken SET "
        SQLBefehl += "T1='', "
        SQLBefehl += "N1='@FREI', "
        SQLBefehl += "TS1='07:00:00', "
        SQLBefehl += "TD1=900 , "
        SQLBefehl += "TE1='22:00:00', "
        ' masken has only slots 2 to 45 to empty here.
        For vKalenderzeilen = 2 To 45
            SQLBefehl += "T" & vKalenderzeilen.ToString & "=NULL, "
            SQLBefehl += "N" & vKalenderzeilen.ToString & "=NULL, "
            SQLBefehl += "TS" & vKalenderzeilen.ToString & "=NULL, "
            SQLBefehl += "TD" & vKalenderzeilen.ToString & "=NULL, "
            SQLBefehl += "TE" & vKalenderzeilen.ToString & "=NULL, "
        Next vKalenderzeilen
        SQLBefehl += "BELEGT=1, "
        SQLBefehl += "TAGTEXT=NULL "
        SQLBefehl += "WHERE ("

        ' Each true flag adds an OR term, so Monday and Friday give ( ART=1 OR  ART=5 OR
        ' '0'='1').
        If pMontag Then SQLBefehl += " ART=1 OR "
        If pDienstag Then SQLBefehl += " ART=2 OR "
        If pMittwoch Then SQLBefehl += " ART=3 OR "
        If pDonnerstag Then SQLBefehl += " ART=4 OR "
        If pFreitag Then SQLBefehl += " ART=5 OR "
        If pSamstag Then SQLBefehl += " ART=6 OR "
        If pSonntag Then SQLBefehl += " ART=7 OR "
        ' This always-false term closes the trailing OR; if no day is selected, WHERE ('0'='1')
        ' matches no rows.
        SQLBefehl += " '0'='1'"

        SQLBefehl += ")"
        ' The Behandler filter is added outside the parentheses, so it limits every selected
        ' weekday.
        If pBehandler > 0 Then SQLBefehl += " AND BEHANDLER='" & pBehandler.ToString("00") & "BEHANDLER'"

        Try
        vSQLcmd.CommandText = SQLBefehl
        vSQLcmd.ExecuteNonQuery()
        Finally
        ' As above, only a connection that this call obtained from the worker is closed.
        If gMyConnection Is Nothing Then
            If vMyTempConnection IsNot Nothing Then
                vSQLcmd.Dispose()
                vMyTempConnection.close()
                vMyTempConnection.dispose()
            End If
        End If
        End Try


        Return True
    End Function
#End Region

End Module
