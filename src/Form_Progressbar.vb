' Copies a stored group appointment sequence to a new database row on a background worker and lets
' the caller await the outcome. DoWork reads the row with the given id from flexkcgruppentermine,
' inserts a copy with vorlage 0, commits and returns the new id. RunWorkerCompleted stores that
' result in bgwReturn and vPasst. warteTerminfolgeBuchungGruppe then polls the worker until it is
' no longer busy and returns vPasst, so the worker must already be running when it is awaited.
' Option Compare Text makes the "TRUE" comparison case-insensitive.
Option Compare Text

Public Class Form_Progressbar
    ''' <summary>
    ''' Set only by the completed handler: True when the last worker run reported "TRUE".
    ''' </summary>
    Friend vPasst As Boolean

    ''' <summary>
    ''' Index 0 holds the status "TRUE", "FALSE" or "ERROR". Index 1 holds the new id, the passed id
    ''' when WAZaktiv is set, an empty string, or the exception message.
    ''' </summary>
    Friend bgwReturn(1) As String

    Private Sub Form_Progressbar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = Application.ProductName & " - Fortschritt"

    End Sub

    Private Sub bgw_GruppenteilnehmerBuchen_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_GruppenteilnehmerBuchen.DoWork

        ' -------------------------------------------------------------
        ' eine theoretisch noch nicht gesicherte Gruppenbuchung in die
        ' Datenbank schreiben

        ' Parameter:
        '
        ' ID der Terminfolge in flexkcgruppentermine


        ' Rückgabe:
        '
        ' Boolean, String  (String für evt. Fehlermeldung)


        Dim lokUebergabe As Object              ' uebergabe e.argument

        Dim lokKeyID As Integer                 ' keyvalue (id) der Vorlage
        Dim lokWdhVorlage As Boolean            ' sollen BELEGTE TAGE der Vorlage übertragen werden

        Dim strSQL As String                    ' sql statement

        Dim dbconnection As Object
        Dim dbcommand As Object
        Dim dbreader As Object


        ' Werte entpacken
        lokUebergabe = e.Argument
        ' The argument must be indexable, with the key id first and a Boolean second. These
        ' late-bound conversions run before the Try, so a wrong shape ends the worker with an
        ' error instead of a result.
        lokKeyID = lokUebergabe(0)
        lokWdhVorlage = lokUebergabe(1)

        Try

            ' With WAZaktiv nothing is written, and the passed id is returned as the result.
            If WAZaktiv Then
                e.Result = {"TRUE", lokKeyID.ToString}
                Exit Try
            End If

            ' DB-Verbindung aufbauen

            If gMyConnection Is Nothing Then

                ' standalone connection
                dbconnection = Module_SQL.newSQLconnection

            Else

                ' common connection
                dbconnection = gMyConnection

            End If

            ' new command
            dbcommand = newSQLcommand()
            dbcommand.Connection = dbconnection

            ' new datareader
            dbreader = newSQLdataReader

            ' ---------------------------------------------------------------
            ' Werte des reservierten Datensatzes eruiueren

            strSQL = "SELECT * FROM flexkcgruppentermine WHERE id="
            strSQL = strSQL & lokKeyID.ToString

            dbcommand.CommandText = strSQL
            dbreader = dbcommand.ExecuteReader

            ' --------------------------------------
            ' hier werden immer übertragen

            strSQL = ""

            ' strSQL is rebuilt from scratch for each row, so only the last row read is inserted.
            ' With no row it stays empty and the FALSE branch below is taken.
            Do While dbreader.Read

                ' The column list runs T1,N1,T2,N2 up to T60,N60, and the value loop below must
                ' produce the values in exactly that order.
                strSQL = "INSERT INTO flexkcgruppentermine(vorlage,Bezeichnung,Beschreibung,Vorbereitung,Nachbereitung,Personenanzahl"

                For i As Integer = 1 To 60
                    strSQL = strSQL & ",T" & i.ToString & ",N" & i.ToString
                Next

                strSQL = strSQL & ") VALUES("
                strSQL = strSQL & "0,'"
                strSQL = strSQL & parseSQL(dbreader("Bezeichnung").ToString) & "','"
                strSQL = strSQL & parseSQL(dbreader("Beschreibung").ToString) & "',"
                strSQL = strSQL & Val(dbreader("Vorbereitung")) & ","
                strSQL = strSQL & Val(dbreader("Nachbereitung")) & ","
                strSQL = strSQL & Val(dbreader("Personenanzahl"))

                For i As Integer = 1 To 60

                    ' NULL cells stay NULL, and other values are copied as quoted text after
                    ' parseSQL.
                    If dbreader("T" & i.ToString) Is DBNull.Value Then
                        strSQL = strSQL & "," & "NULL"
                    Else
                        strSQL = strSQL & "," & "'" & parseSQL(dbreader("T" & i.ToString).ToString) & "'"
                    End If

                    If dbreader("N" & i.ToString) Is DBNull.Value Then
                        strSQL = strSQL & "," & "NULL"
                    Else
                        strSQL = strSQL & "," & "'" & parseSQL(dbreader("N" & i.ToString).ToString) & "'"
                    End If

                Next


                strSQL = strSQL & ")"

            Loop
            dbreader.Close()

            ' ------------------------------------------------
            ' und nun das neue Terminstatement ausführen

            If strSQL = "" Then
                ' hier ist was faul
                e.Result = {"FALSE", ""}
            Else

                dbcommand.CommandText = strSQL
                ' The insert, COMMIT and LAST_INSERT_ID share one command and connection. In
                ' MySQL, LAST_INSERT_ID returns the id generated on that same connection.
                dbcommand.ExecuteNonQuery()

                ' transaktion sichern
                dbcommand.CommandText = "COMMIT"
                dbcommand.ExecuteNonQuery()

                ' neurn Keyvalue abholen
                dbcommand.CommandText = "SELECT LAST_INSERT_ID()"
                Dim intNewIDTerminfolge As Object = dbcommand.ExecuteScalar

                ' Ergebnis
                e.Result = {"TRUE", intNewIDTerminfolge.ToString}
            End If

            ' ------------------------------------
            ' Verbindungen schließen

            ' falls standalone connection
            If gMyConnection Is Nothing Then
                ' Only a standalone connection is closed here; the shared gMyConnection stays
                ' open.
                dbcommand.Dispose()
                dbconnection.close()
                dbconnection.dispose()
            End If

        Catch ex As Exception

            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' ERROR carries the exception text in index 1.
            e.Result = {"ERROR", ex.Message}

            ' Leser und standalone connection auch im Fehlerfall schließen
            Try
                ' Cleanup failures are swallowed, so the ERROR result set above is kept.
                If dbreader IsNot Nothing AndAlso Not dbreader.IsClosed Then dbreader.Close()
                If gMyConnection Is Nothing AndAlso dbconnection IsNot Nothing Then
                    If dbcommand IsNot Nothing Then dbcommand.Dispose()
                    dbconnection.close()
                    dbconnection.dispose()
                End If
            Catch
            End Try

        End Try

    End Sub

    Private Sub bgw_GruppenteilnehmerBuchen_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_GruppenteilnehmerBuchen.RunWorkerCompleted

        ' bgw fertig
        bgwReturn(0) = e.Result(0)
        ' e.Result is read as a two-element array, which matches every result DoWork assigns.
        bgwReturn(1) = e.Result(1)

        ' Anything other than TRUE, including FALSE and ERROR, leaves vPasst False.
        If bgwReturn(0) = "TRUE" Then

            vPasst = True
        Else

            vPasst = False

        End If


    End Sub

    Private Async Sub ProgressTicker()

        ' --------------------------------------------------------
        ' Wartezeit aus der Verbindungseinstellung in 101 Schritten ablaufen lassen

        Dim dblWarten As Double = Val(vConnectionWait.Replace("WAIT ", ""))

        ' Each of the 101 steps waits dblWarten*10 ms. For example, "WAIT 5" gives Val("5") = 5,
        ' so each step is 50 ms and the total is 5050 ms. Without a number, Val gives 0 and the
        ' loop ends at once.
        For iT As Integer = 0 To 100

            Await Task.Delay(CInt(dblWarten * 10))

        Next

    End Sub

    Friend Async Function warteTerminfolgeBuchungGruppe(maxWait As Integer) As Task(Of Boolean)

        ' --------------------------------------------------------
        ' warten bis terminfolge in Datenbank gebucht is

        For iT As Integer = 0 To 100

            ' The worker is polled at most 101 times, every maxWait \ 100 ms. For example, maxWait
            ' 3000 gives 30 ms steps and about 3030 ms before timeout. A maxWait below 100 gives 0
            ' ms steps, so the loop finishes almost immediately.
            Await Task.Delay(maxWait \ 100)

            ' normales Ende?
            If Not Me.bgw_GruppenteilnehmerBuchen.IsBusy Then
                ' Once the worker is no longer busy, its completed handler has set vPasst, and
                ' that value is the outcome.
                Return vPasst
            End If


        Next

        ' timeout
        Me.bgw_GruppenteilnehmerBuchen.CancelAsync()
        ' CancelAsync only requests cancellation. False is returned even though the worker may
        ' still finish later and set vPasst.
        Return False

    End Function

End Class
