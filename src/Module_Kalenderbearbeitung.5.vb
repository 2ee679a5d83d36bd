' Loads each treater's weekly working-time template from the masken table into the module arrays
' KalenderWAZ and BelegteTermineWAZ. One query runs per weekday (ART 1 to 7) and matches rows
' whose BEHANDLER starts with any of the first seven two-digit codes in Behandler. Each row's
' slots are copied field by field, and the day's last slot is stretched to end at 22:00:00. A
' shared gMyConnection is reused and left open; otherwise a private connection is created here and
' closed at the end.
Option Compare Text

Partial Module Module_Kalenderbearbeitung

    Public Async Function WochenarbeitszeitLesen() As Task

        Await Task.Delay(10)

        Dim My_Con As Object
        Dim My_Com As Object
        Dim My_Read As Object
        Dim mySQL As String

        Dim myVal As Object

        Dim Behandler_Nr As Object

        Dim i As Integer
        Dim J As Integer

        Try
            ' Ownership rule: only a connection created here is closed later, so the shared one
            ' stays usable for other callers.
            If gMyConnection Is Nothing Then
                My_Con = newSQLconnection()
            Else
                My_Con = gMyConnection
            End If

            My_Com = newSQLcommand()
            My_Com.Connection = My_Con

            My_Read = newSQLdataReader()

            ' Wipes all slot data so fields from earlier loads cannot survive where the new rows
            ' have fewer slots.
            Array.Clear(KalenderWAZ, 0, KalenderWAZ.Length)

            For i = 0 To 6

                mySQL = "SELECT *"
                mySQL = mySQL & " FROM masken" & " WHERE "
                mySQL = mySQL & "((ART = " & CStr(i + 1) & ") AND  ("
                For J = 0 To 6
                    ' Puts OR between LIKE terms but not after the opening bracket. For example,
                    ' codes 3 and 12 give "BEHANDLER LIKE '03%' OR BEHANDLER LIKE '12%'".
                    If Right(mySQL, 2) = "%'" Then
                        mySQL = mySQL & " OR "
                    End If
                    mySQL = mySQL & "BEHANDLER LIKE '" & Format(Behandler(J), "00") & "%'"
                Next
                mySQL = mySQL & ")"
                mySQL = mySQL & ")"

                My_Com.CommandText = mySQL

                Await Task.Delay(10)

                My_Read = My_Com.ExecuteReader

                Do While My_Read.Read
                    If My_Read.Item("BEHANDLER") IsNot DBNull.Value Then
                        ' The first two characters of BEHANDLER are looked up in Behandler. Their
                        ' position becomes the second array index, and -1 means no match, so the
                        ' row is skipped.
                        Behandler_Nr = Array.IndexOf(Behandler, Convert.ToByte(sLeft((My_Read.Item("BEHANDLER")), 2)))
                        If Behandler_Nr > -1 Then
                            myVal = Format(Behandler(Convert.ToByte(Behandler_Nr)), "00") & "BEHANDLER"
                            'testen, ob es den Nachmittag betrifft
                            If Behandler_Nr > 7 Then
                                Behandler_Nr = Behandler_Nr - 1
                            End If
                            BelegteTermineWAZ(i, Behandler_Nr) = Val(My_Read.Item("BELEGT"))
                            ' Caps the slot count at 45, so at most the columns T1..T45 and their
                            ' N, TS, TD, TE partners are read.
                            If BelegteTermineWAZ(i, Behandler_Nr) > 45 Then BelegteTermineWAZ(i, Behandler_Nr) = 45

                            'falls Schleife nicht über alle termine durchläuft
                            For J = 0 To BelegteTermineWAZ(i, Behandler_Nr) - 1

                                'Kalenderwochentage belegen
                                If My_Read.Item("T" & (J + 1)) IsNot DBNull.Value Then
                                    ' Field layout per slot: 0 is T, 1 is N, 2 is start TS, 3 is
                                    ' duration TD in minutes, and 4 is end TE. Missing values
                                    ' become a blank, or "0" for the duration.
                                    KalenderWAZ(i, Behandler_Nr, J, 0) = My_Read.Item("T" & (J + 1).ToString)
                                Else
                                    KalenderWAZ(i, Behandler_Nr, J, 0) = " "
                                End If
                                If My_Read.Item("N" & (J + 1)) IsNot DBNull.Value Then
                                    KalenderWAZ(i, Behandler_Nr, J, 1) = My_Read.Item("N" & (J + 1).ToString)
                                Else
                                    KalenderWAZ(i, Behandler_Nr, J, 1) = " "
                                End If
                                If My_Read.Item("TS" & (J + 1)) IsNot DBNull.Value Then
                                    KalenderWAZ(i, Behandler_Nr, J, 2) = My_Read.Item("TS" & (J + 1).ToString)
                                Else
                                    KalenderWAZ(i, Behandler_Nr, J, 2) = " "
                                End If
                                If My_Read.Item("TD" & (J + 1)) IsNot DBNull.Value Then
                                    KalenderWAZ(i, Behandler_Nr, J, 3) = My_Read.Item("TD" & (J + 1).ToString)
                                Else
                                    KalenderWAZ(i, Behandler_Nr, J, 3) = "0"
                                End If
                                If My_Read.Item("TE" & (J + 1)) IsNot DBNull.Value Then
                                    KalenderWAZ(i, Behandler_Nr, J, 4) = My_Read.Item("TE" & (J + 1).ToString)
                                    If KalenderWAZ(i, Behandler_Nr, J, 4) = "22:00:00" Then
                                        ' A slot ending at 22:00:00 closes the day. The count is
                                        ' cut to J+1 and any later slots in the row are ignored.
                                        BelegteTermineWAZ(i, Behandler_Nr) = J + 1
                                        Exit For
                                    End If
                                Else
                                    KalenderWAZ(i, Behandler_Nr, J, 4) = " "
                                End If
                                'ggf. Endzeit von Eintägen oder letztem Tag anpassen (generell 22:00:00)
                                If J = BelegteTermineWAZ(i, Behandler_Nr) - 1 Then
                                    If KalenderWAZ(i, Behandler_Nr, J, 4) <> "22:00:00" Then
                                        ' Forces the last slot to end at 22:00 and recomputes its
                                        ' length from the start. For example, TS 18:30 gives 210
                                        ' minutes. A blank TS cannot be parsed and ends up in the
                                        ' Catch block.
                                        KalenderWAZ(i, Behandler_Nr, J, 4) = "22:00:00"
                                        'Terminlänge ergänzen!
                                        KalenderWAZ(i, Behandler_Nr, J, 3) = (Convert.ToDateTime(KalenderWAZ(i, Behandler_Nr, J, 4)) - Convert.ToDateTime(KalenderWAZ(i, Behandler_Nr, J, 2))).TotalMinutes.ToString
                                    End If
                                End If
                            Next J
                        End If
                    End If
                Loop

                ' Each day's reader is closed before the next iteration runs ExecuteReader on the
                ' same command.
                My_Read.Close()
            Next i

            My_Com.Dispose()

            If gMyConnection Is Nothing Then
                My_Con.close()
                My_Con.dispose()
            End If

        Catch ex As Exception
            Dim po As Integer = 0
            ' Logs the error and shows it to the user, then releases the reader, the command and
            ' only a privately created connection, as on the normal path.
            ErrorLogging(ex, po, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(ex.StackTrace & vbNewLine & vbNewLine & ex.Message, "Fehlermeldung")
            If My_Read IsNot Nothing Then My_Read.Close()
            If My_Com IsNot Nothing Then My_Com.Dispose()
            If gMyConnection Is Nothing AndAlso My_Con IsNot Nothing Then
                My_Con.close()
                My_Con.dispose()
            End If
        End Try


    End Function

End Module
