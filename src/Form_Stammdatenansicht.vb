Option Compare Text

''' <summary>
''' Master data of the patient of the marked appointment: the patient id is the number after
''' the last "\" of its text (T), the prescription is its code (N) without a "\..." suffix.
''' </summary>
Public Class Form_Stammdatenansicht

    ''' <summary>
    ''' The default instance is shown again for every appointment, so the data are read each time
    ''' the window becomes visible.
    ''' </summary>
    Private Sub Form_Stammdatenansicht_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' The handler also runs when the window is hidden, and returning then keeps the grid from
        ' being rebuilt on close.
        If Not Me.Visible Then Exit Sub
        Try
            ' Clearing first means that a missing mark or a missing patient leaves only its one
            ' message row, never rows of an earlier appointment.
            DataGridView1.Rows.Clear()
            Label_Termin.Text = ""
            ' markierterTermin holds day, column and grid row; a day outside 0 to 6 or a negative
            ' column counts as no mark.
            If markierterTermin(0) < 0 Or markierterTermin(0) > 6 Or markierterTermin(1) < 0 Then
                Label_Termin.Text = "Es ist kein Termin markiert."
                Exit Sub
            End If

            Dim vKalender As Object
            ' Both calendars are indexed (day, column, slot, field), with field 0 the text T, 1
            ' the code N, 2 the start and 4 the end.
            If WAZaktiv Then vKalender = KalenderWAZ Else vKalender = Kalender
            Dim vTag As Integer = markierterTermin(0)
            Dim vSpalte As Integer = markierterTermin(1)
            ' The grid row in markierterTermin(2) is mapped to its calendar slot before any field
            ' is read.
            Dim vIndex As Integer = KalenderIndexErmitteln(vTag, vSpalte, markierterTermin(2))
            ' Appending "" turns an empty field into an empty string, so Split and the comparisons
            ' below still work.
            Dim vT As String = vKalender(vTag, vSpalte, vIndex, 0) & ""
            Dim vN As String = vKalender(vTag, vSpalte, vIndex, 1) & ""

            Dim vDatum As String
            ' The template calendar shows only the weekday name; the dated calendar shows weekday
            ' abbreviation and full date.
            If WAZaktiv Then
                vDatum = monDatum.AddDays(vTag).ToString("dddd")
            Else
                vDatum = monDatum.AddDays(vTag).ToString("ddd dd.MM.yyyy")
            End If
            ' sLeft(..., 5) cuts "HH:mm:ss" to "HH:mm"; the second label line shows T and N as
            ' stored.
            Label_Termin.Text = vDatum & "   " & sLeft(vKalender(vTag, vSpalte, vIndex, 2) & "", 5) & " - " & sLeft(vKalender(vTag, vSpalte, vIndex, 4) & "", 5) &
                "   " & Matchcode(Behandler(vSpalte)) & vbNewLine & vT & "   " & vN

            ' Example: T "Name\123" gives two parts and id 123. A text without "\" keeps id 0, and
            ' a non-numeric last part gives 0 through Val.
            Dim vTeile() As String = Split(vT, "\")
            Dim vPatID As Integer = 0
            If vTeile.Length > 1 Then vPatID = CInt(Val(vTeile(vTeile.Length - 1)))
            If vPatID <= 0 Then
                DataGridView1.Rows.Add("Patient", "Diesem Termin ist kein Patient zugeordnet.")
                Exit Sub
            End If

            ' 26 fields, or {-1} when reading failed.
            Dim vStamm As Object = PatStammdatenLesen(vPatID)
            ' OrElse keeps vStamm(0) from being read when the result is short, and a short result
            ' counts as not found.
            If vStamm.Length < 26 OrElse vStamm(0) & "" = "-1" Then
                DataGridView1.Rows.Add("Patient", "Patient Nr. " & vPatID.ToString & " wurde nicht gefunden.")
                Exit Sub
            End If

            ' The order of the rows is not the order of the fields: salutation (2) comes before
            ' title (1), and birth date (20) is moved up.
            DataGridView1.Rows.Add("Patienten-ID", vStamm(0))
            DataGridView1.Rows.Add("Anrede", vStamm(2))
            DataGridView1.Rows.Add("Titel", vStamm(1))
            DataGridView1.Rows.Add("Vorname", vStamm(3))
            DataGridView1.Rows.Add("Nachname", vStamm(4))
            DataGridView1.Rows.Add("Geboren", DatumText(vStamm(20)))
            DataGridView1.Rows.Add("Straße", vStamm(5))
            ' Trim removes the joining blank when postal code or town is empty.
            DataGridView1.Rows.Add("PLZ / Ort", Trim(vStamm(7) & " " & vStamm(8)))
            DataGridView1.Rows.Add("Land", vStamm(6))
            DataGridView1.Rows.Add("Telefon privat", vStamm(9))
            DataGridView1.Rows.Add("Telefon geschäftlich", vStamm(10))
            DataGridView1.Rows.Add("Telefon mobil", vStamm(11))
            DataGridView1.Rows.Add("Therapeut", vStamm(16))
            ' Option Compare Text makes this comparison case-insensitive, so "true" also counts as
            ' acute.
            If vStamm(14) & "" = "TRUE" Then
                DataGridView1.Rows.Add("Akutpatient", "ja, " & DatumText(vStamm(15)) & " - " & DatumText(vStamm(17)))
            Else
                DataGridView1.Rows.Add("Akutpatient", "nein")
            End If
            DataGridView1.Rows.Add("Termine (1)", vStamm(18))
            DataGridView1.Rows.Add("Termine (2)", vStamm(19))
            DataGridView1.Rows.Add("Notizen", vStamm(13))
            DataGridView1.Rows.Add("Anamnese", vStamm(12))

            ' Only the part before the first "\" of N is looked up; for example, "R1234\2" becomes
            ' "R1234".
            RezeptdatenAnzeigen(Trim(Split(vN, "\")(0)))
        Catch ex As Exception
            ' On any failure, including a database error in RezeptdatenAnzeigen, the error is
            ' logged and the rows already added stay visible.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the prescription of the appointment from verordn, or notes that it is already billed
    ''' (faktura). Status codes such as "@FREI" are no prescriptions.
    ''' </summary>
    Private Sub RezeptdatenAnzeigen(pRezept As String)
        ' This return comes before any database access, so these appointments cost no query.
        If pRezept = "" Or sLeft(pRezept, 1) = "@" Then Exit Sub
        DataGridView1.Rows.Add("Rezept", pRezept)

        Dim MyConnection = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = MyConnection
        Dim myReader = newSQLdataReader()
        Dim vGefunden As Boolean = False
        ' Because of LIMIT 1, the While body runs once or not at all.
        cmd.CommandText = "SELECT REZ_DATUM, DRINGLICH, KUERZEL1, KUERZEL2, KUERZEL3, KUERZEL4, ANZAHL1, ANZAHL2, ANZAHL3, ANZAHL4, TERMINE FROM verordn WHERE REZ_NR = @rez LIMIT 1"
        cmd.Parameters.AddWithValue("@rez", pRezept)
        myReader = cmd.ExecuteReader()
        While myReader.Read()
            vGefunden = True
            DataGridView1.Rows.Add("Rezeptdatum", DatumText(myReader("REZ_DATUM")))
            If myReader("DRINGLICH").ToString = "T" Then DataGridView1.Rows.Add("Dringlich", "ja")
            Dim vLeistungen As String = ""
            ' Each non-empty KUERZEL adds "count x code". For example, KG with 6 and MT with an
            ' empty count give "6 x KG, 0 x MT".
            For i = 1 To 4
                If myReader("KUERZEL" & i.ToString).ToString > "" Then
                    If vLeistungen > "" Then vLeistungen &= ", "
                    vLeistungen &= Val(myReader("ANZAHL" & i.ToString).ToString).ToString & " x " & myReader("KUERZEL" & i.ToString).ToString
                End If
            Next
            DataGridView1.Rows.Add("Verordnet", vLeistungen)
            ' TERMINE holds one line per confirmed treatment, "dd.MM.yyyy@Matchcode@@...".
            Dim vTermine As String = ""
            ' Each non-empty line adds its part before the first "@", and the parts are separated
            ' by two blanks.
            For Each vZeile As String In Split(myReader("TERMINE").ToString, vbLf)
                If Trim(vZeile) > "" Then vTermine &= Split(vZeile, "@")(0) & "  "
            Next
            DataGridView1.Rows.Add("Behandelt am", Trim(vTermine))
        End While
        myReader.Close()

        ' A prescription missing from verordn is looked up in faktura; a count above zero shows it
        ' as billed, and zero shows it as not found.
        If Not vGefunden Then
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT COUNT(*) FROM faktura WHERE REZ_NR = @rez"
            cmd.Parameters.AddWithValue("@rez", pRezept)
            If Val(cmd.ExecuteScalar().ToString) > 0 Then
                DataGridView1.Rows.Add("Rezeptstatus", "abgerechnet")
            Else
                DataGridView1.Rows.Add("Rezeptstatus", "nicht gefunden")
            End If
        End If
        MyConnection.Close()
        cmd.Dispose()
        MyConnection.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing and DBNull give "", and values readable as a date give "dd.MM.yyyy" with the time
    ''' dropped; anything else is shown as its text.
    ''' </summary>
    Private Shared Function DatumText(pWert As Object) As String
        If pWert Is Nothing OrElse pWert Is DBNull.Value Then Return ""
        If IsDate(pWert) Then Return CDate(pWert).ToString("dd.MM.yyyy")
        Return pWert.ToString
    End Function

    Private Sub Form_Stammdatenansicht_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Every close sets the shared flag vTastensperre, as the other dialogs do.
        vTastensperre = True
    End Sub

End Class
