' Reads one pat5 record by id, checks a day's KalenderWAZ entries for time overlaps, and loads
' recurring entries from masken into vDauertermine. Record data comes back as a fixed-position
' string array. The overlap check scans only the in-memory grid, sized by BelegteTermineWAZ. The
' recurring entries are dated from monDatum and counted in vDauertermineCount. Database exceptions
' go to ErrorLogging instead of propagating. Option Compare Text makes every string =, < and > in
' this file a case-insensitive text comparison, including the time-string ordering and the "@FREI"
' tests.
Option Compare Text

Partial Module Module_Kalenderbearbeitung

    ''' <summary>
    ''' Returns a 26-slot String array, or the one-element array {-1} after a logged exception. Slot
    ''' 0 stays "-1" when no row matches and holds pID otherwise. Slots 1–20 take the columns in a
    ''' fixed order (GEBOREN lands in 20) and stay Nothing for NULL columns. Slots 21–25 are set to
    ''' empty strings once a row is read.
    ''' </summary>
    Public Function PatStammdatenLesen(pID As Integer)
        Try
            Dim result(25) As String
            result(0) = "-1" 'Pat-ID

            Dim MyConnection = newSQLconnection()
            Dim cmd = newSQLcommand()
            cmd.Connection = MyConnection
            Dim myReader = newSQLdataReader()
            Try
            Dim sql As String = "SELECT TITEL, ANREDE, V_NAME, N_NAME, STRASSE, LAND, PLZ, ORT, TELEFONP, TELEFONG, TELEFONM, anamnese, pat_text, GEBOREN, Akutpat, Akutdat, THERAPEUT, Akutbis, Termine1, Termine2 FROM pat5 WHERE "
            sql &= "id = '" & pID.ToString & "' "
            cmd.CommandText = sql
            myReader = cmd.ExecuteReader()

            While myReader.Read()
                If myReader("TITEL") IsNot DBNull.Value Then result(1) = myReader("TITEL")
                If myReader("ANREDE") IsNot DBNull.Value Then result(2) = myReader("ANREDE")
                If myReader("V_NAME") IsNot DBNull.Value Then result(3) = myReader("V_NAME")
                If myReader("N_NAME") IsNot DBNull.Value Then result(4) = myReader("N_NAME")
                If myReader("STRASSE") IsNot DBNull.Value Then result(5) = myReader("STRASSE")
                If myReader("LAND") IsNot DBNull.Value Then result(6) = myReader("LAND")
                If myReader("PLZ") IsNot DBNull.Value Then result(7) = myReader("PLZ")
                If myReader("ORT") IsNot DBNull.Value Then result(8) = myReader("ORT")
                If myReader("TELEFONP") IsNot DBNull.Value Then result(9) = myReader("TELEFONP")
                If myReader("TELEFONG") IsNot DBNull.Value Then result(10) = myReader("TELEFONG")
                If myReader("TELEFONM") IsNot DBNull.Value Then result(11) = myReader("TELEFONM")
                If myReader("anamnese") IsNot DBNull.Value Then result(12) = myReader("anamnese")
                If myReader("pat_text") IsNot DBNull.Value Then result(13) = myReader("pat_text")
                ' Under Option Compare Text a "t" also counts as "T". Any other non-null value
                ' gives "FALSE", and NULL leaves slot 14 Nothing.
                If myReader("Akutpat") IsNot DBNull.Value Then If myReader("Akutpat").ToString = "T" Then result(14) = "TRUE" Else result(14) = "FALSE"
                If myReader("Akutdat") IsNot DBNull.Value Then result(15) = myReader("Akutdat")
                If myReader("THERAPEUT") IsNot DBNull.Value Then result(16) = myReader("THERAPEUT")
                If myReader("Akutbis") IsNot DBNull.Value Then result(17) = myReader("Akutbis")
                If myReader("Termine1") IsNot DBNull.Value Then result(18) = myReader("Termine1")
                If myReader("Termine2") IsNot DBNull.Value Then result(19) = myReader("Termine2")
                If myReader("GEBOREN") IsNot DBNull.Value Then result(20) = myReader("GEBOREN")
                result(21) = ""
                result(22) = ""
                result(23) = ""
                result(24) = ""
                result(25) = ""

                result(0) = pID.ToString
            End While

            ' The Finally block runs before this value reaches the caller, so the reader and
            ' connection are closed on success as well as on error.
            Return result
            Finally
                If myReader IsNot Nothing Then myReader.Close()
                MyConnection.Close()
                cmd.Dispose()
                MyConnection.Dispose()
            End Try

        Catch ex As Exception
            ErrorLogging(ex)
        End Try
        ' Reached only after an exception, so callers must check both the array length and slot 0.
        Return {-1}
    End Function

    ''' <summary>
    ''' Returns the 1-based numbers of conflicting entries as two-digit tokens, each followed by a
    ''' space, such as "03 07 ", or "" when there is none. In each entry, fields 0 and 1 are matched
    ''' against pT and pN, field 2 is the start time and field 4 is the end time.
    ''' </summary>
    Public Function WAZcheckKollissionTermin(pTag As Integer, pBehandlerIndex As Integer, pTS As String, pTE As String, pT As String, pN As String, pTemptyOK As Boolean)
        Dim strKollTermine As String = ""
        Dim AnzTermine As Integer = BelegteTermineWAZ(pTag, pBehandlerIndex)

        For intK = 1 To AnzTermine
            ' "@FREI" entries never collide. Entries whose fields 0 and 1 are both empty are
            ' skipped only when pTemptyOK is True.
            If (KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 1) <> "@FREI" AndAlso (KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 0) <> "" Or KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 1) <> "" Or Not pTemptyOK)) Then

                Dim firstTypeChar = Left(KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 2), 5)
                Dim firstNameChar = Left(KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 4), 5)

                ' An entry with the same 5-character start and end prefixes and the same fields 0
                ' and 1 is treated as the appointment being checked, so it does not collide with
                ' itself.
                If Not (firstTypeChar = Left(pTS, 5) AndAlso firstNameChar = Left(pTE, 5) AndAlso KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 0) = pT AndAlso KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 1) = pN) Then

                    ' Three overlap cases: the entry starts in [pTS, pTE), ends in (pTS, pTE], or
                    ' encloses the range. Times compare as strings, so all of them need one
                    ' fixed-width format. Example: with pTS "09:00" and pTE "09:30", entry 3 from
                    ' "09:15" to "09:45" hits the first case and adds "03 ". An entry ending
                    ' exactly at "09:00" does not count.
                    If KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 2) >= pTS AndAlso KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 2) < pTE Then
                        strKollTermine &= intK.ToString("00") & " "
                    ElseIf KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 4) > pTS AndAlso KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 4) <= pTE Then
                        strKollTermine &= intK.ToString("00") & " "
                    ElseIf KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 2) < pTS AndAlso KalenderWAZ(pTag, pBehandlerIndex, intK - 1, 4) > pTE Then
                        strKollTermine &= intK.ToString("00") & " "
                    End If

                End If
            End If
        Next
        Return strKollTermine
    End Function

    ''' <summary>
    ''' Rebuilds vDauertermine from masken rows for every Behandler(0..6) value above zero. Uses
    ''' gMyConnection when it is set and closes only a connection it opened itself.
    ''' </summary>
    Friend Sub WAZdauertermineLaden()
        Dim MyConnection As Object = Nothing
        Dim myReader As Object = Nothing
        Try
            If gMyConnection Is Nothing Then
                MyConnection = newSQLconnection()
            Else
                MyConnection = gMyConnection
            End If
            Dim cmd = newSQLcommand()
            cmd.Connection = MyConnection
            myReader = newSQLdataReader()
            Dim sql As String = " ("
            For Tag = 0 To 6
                If Behandler(Tag) > 0 Then
                    ' After the first clause, sql is longer than " (" and compares greater, so
                    ' later clauses are joined with OR. Example: values 5 and 12 give " (
                    ' BEHANDLER='05BEHANDLER' OR BEHANDLER='12BEHANDLER' )".
                    If sql > " (" Then sql &= "OR"
                    sql &= " BEHANDLER='" & Behandler(Tag).ToString("00") & "BEHANDLER' "
                End If
            Next
            sql &= ")"
            ' Reset before the query, so no Behandler or no matching rows leaves the count at 0.
            ' The array still keeps one empty column, so readers must go by vDauertermineCount.
            vDauertermineCount = 0
            ReDim vDauertermine(7, 0)
            cmd.CommandText = "SELECT * FROM masken WHERE" & sql
            ' " ()" means no Behandler value was above zero, so the query is skipped.
            If sql <> " ()" Then
                myReader = cmd.ExecuteReader()
                While myReader.Read()
                    ' BELEGT gives how many numbered column sets (T1, N1, TS1, TD1, TE1, and so
                    ' on) are read from this row.
                    For TIR = 1 To Val(myReader("BELEGT"))
                        If myReader("T" & TIR.ToString) IsNot DBNull.Value Then
                            If myReader("T" & TIR.ToString) > "" Then
                                ' Slots with empty T text, or with N equal to "@FREI", are
                                ' skipped. A NULL N is kept and stored as "".
                                If myReader("N" & TIR.ToString) Is DBNull.Value Or (myReader("N" & TIR.ToString) IsNot DBNull.Value AndAlso myReader("N" & TIR.ToString) <> "@FREI") Then
                                    vDauertermineCount += 1
                                    ' ReDim Preserve can only grow the last dimension, so the
                                    ' field index comes first and the entry index last.
                                    ReDim Preserve vDauertermine(7, vDauertermineCount - 1)
                                    vDauertermine(0, vDauertermineCount - 1) = vDauertermineCount.ToString
                                    vDauertermine(1, vDauertermineCount - 1) = myReader("T" & TIR.ToString)
                                    If myReader("N" & TIR.ToString) Is DBNull.Value Then
                                        vDauertermine(2, vDauertermineCount - 1) = ""
                                    Else
                                        vDauertermine(2, vDauertermineCount - 1) = myReader("N" & TIR.ToString)
                                    End If
                                    ' Val reads only the leading digits, so "05BEHANDLER" becomes
                                    ' "5".
                                    vDauertermine(3, vDauertermineCount - 1) = Val(myReader("BEHANDLER")).ToString
                                    ' ART counts days from monDatum, with 1 meaning monDatum
                                    ' itself; for example, ART 3 gives the date two days later.
                                    vDauertermine(4, vDauertermineCount - 1) = monDatum.AddDays(Val(myReader("ART")) - 1).ToString("dd.MM.yyyy")
                                    vDauertermine(5, vDauertermineCount - 1) = myReader("TS" & TIR.ToString)
                                    vDauertermine(6, vDauertermineCount - 1) = myReader("TD" & TIR.ToString)
                                    vDauertermine(7, vDauertermineCount - 1) = myReader("TE" & TIR.ToString)
                                End If
                            End If
                        End If
                    Next
                End While
                myReader.Close()
            End If
            cmd.Dispose()
            ' A shared gMyConnection is left open for its owner.
            If gMyConnection Is Nothing Then
                MyConnection.close()
                MyConnection.dispose()
            End If

        Catch ex As Exception
            ErrorLogging(ex)
            ' Entries appended before the failure stay in vDauertermine, and vDauertermineCount
            ' still matches them.
            If myReader IsNot Nothing Then myReader.Close()
            If MyConnection IsNot Nothing AndAlso MyConnection IsNot gMyConnection Then
                MyConnection.close()
                MyConnection.dispose()
            End If
        End Try
    End Sub

End Module
