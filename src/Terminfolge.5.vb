' Checks a prescription's appointment plan against configured deadlines and colours the duration
' field. The check button asks for the prescription date, then walks the appointment list in
' order, using TagesZaehler to count calendar, Monday–Saturday and Monday–Friday days. It fills
' the check form's grid with the measured values and one row per configured deadline, coloured red
' or green. The duration and travel-time handlers rebuild the suggestion lists only while all
' three entries of markierterTermin are at least 0. Text comparison makes the empty-string test
' below ignore case.
Option Compare Text

Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    Private Sub Button_Fristencheck_Click(sender As Object, e As EventArgs) Handles Button_Fristencheck.Click
        Dim vFrist(2, 2) As Integer 'I/II, KT/MoSa/MoFr
        Dim vRezeptdatum As Date        ' Ausstelldatum des Rezeptes
        Dim vErsterTermin As Date = Today ' erster Termin im Terminplan
        Dim vErstterminDatum As Date    ' voraussichtlicher Termintag
        Dim vLetzterTermin As Date      ' letzter Termin im Terminplan
        Dim vFristcheck(0) As Integer   ' Array mit Fristencheck-Werten
        ' The prescription date is read from column 13 of the first row only; if it is empty, the
        ' dialog opens with the default date.
        If ListView1.Items.Count > 0 AndAlso Trim(ListView1.Items(0).SubItems(13).Text) > "" Then
            vRezeptdatum = Convert.ToDateTime(ListView1.Items(0).SubItems(13).Text)
        End If
        Form_DatumInput.Termin = vRezeptdatum
        Form_DatumInput.Text = "Bitte Rezeptdatum wählen bzw. bestätigen"
        Form_DatumInput.ShowDialog()
        vRezeptdatum = Form_DatumInput.Termin
        ' vFrist row 0 holds the gap from prescription to first appointment, row 1 the largest gap
        ' between consecutive appointments, and row 2 the running month count (only column 0
        ' used).
        For i = 0 To ListView1.Items.Count - 1  ' ermittle letzten möglichen Termin nach Frist 1
            vErstterminDatum = Convert.ToDateTime(ListView1.Items(i).SubItems(2).Text)
            If i = 0 Then ' 1. Termin
                vErsterTermin = vErstterminDatum
                vFristcheck = TagesZaehler(vRezeptdatum, vErstterminDatum)
                vFrist(0, 0) = vFristcheck(0)
                vFrist(0, 1) = vFristcheck(1)
                vFrist(0, 2) = vFristcheck(2)
            Else    ' weitere Termine
                vFristcheck = TagesZaehler(vLetzterTermin, vErstterminDatum)
                ' The gap between neighbours is reduced by 1 and only the maximum is kept; e.g.
                ' appointments on Monday and the following Monday give [7,6,5] from TagesZaehler,
                ' stored as 6/5/4.
                If vFristcheck(0) - 1 > vFrist(1, 0) Then vFrist(1, 0) = vFristcheck(0) - 1
                If vFristcheck(1) - 1 > vFrist(1, 1) Then vFrist(1, 1) = vFristcheck(1) - 1
                If vFristcheck(2) - 1 > vFrist(1, 2) Then vFrist(1, 2) = vFristcheck(2) - 1
            End If
            vLetzterTermin = vErstterminDatum
            ' Recomputed for every row, so the value left after the loop belongs to the last
            ' appointment. Example: first on 1 Jan, this one on 15 Mar gives offsets 0,1,2 below
            ' it, so 3; at most 13.
            vFrist(2, 0) = 0
            For ii = 0 To 12
                If vErsterTermin.AddMonths(ii) >= vErstterminDatum Then Exit For
                vFrist(2, 0) = ii + 1
            Next
        Next

        ' Rows 0–2 are a blank row, the measured values and another blank row, so deadline number
        ' ii lands at row ii+2.
        Form_Fristencheck.DataGridView1.Rows.Clear()
        Form_Fristencheck.DataGridView1.Rows.Add("")
        Form_Fristencheck.DataGridView1.Rows.Add("Vormerkte Termine", vFrist(0, 0) & " Tage (Kalender)" & ControlChars.NewLine &
                vFrist(0, 1) & " Tage (Mo-Sa)" & ControlChars.NewLine & vFrist(0, 2) & " Tage (Mo-Fr)",
                vFrist(1, 0) & " Tage (Kalender)" & ControlChars.NewLine & vFrist(1, 1) & " Tage (Mo-Sa)" & ControlChars.NewLine &
                vFrist(1, 2) & " Tage (Mo-Fr)", vFrist(2, 0) & " lfd.Monate")
        Form_Fristencheck.DataGridView1.Rows.Add("")
        Dim vFristTeile(0) As String       ' Eingabe-Fristen
        ' vFristen has two rows, name and slash-separated limits, so Length \ 2 is the number of
        ' entries; the loop stops at the first entry that does not have exactly nine parts.
        For ii = 1 To vFristen.Length \ 2
            vFristTeile = Split(vFristen(1, ii - 1), "/")
            If vFristTeile.Length <> 9 Then Exit For
            If Val(vFristTeile(0)) > 0 Then vFristTeile(0) = vFristTeile(0) & " Kalendertage"
            If Val(vFristTeile(1)) > 0 Then vFristTeile(1) = vFristTeile(1) & " Werktage Mo-Sa"
            If Val(vFristTeile(2)) > 0 Then vFristTeile(2) = vFristTeile(2) & " Werktage Mo-Fr"
            If Val(vFristTeile(3)) > 0 Then vFristTeile(3) = vFristTeile(3) & " Kalendertage"
            If Val(vFristTeile(4)) > 0 Then vFristTeile(4) = vFristTeile(4) & " Werktage Mo-Sa"
            If Val(vFristTeile(5)) > 0 Then vFristTeile(5) = vFristTeile(5) & " Werktage Mo-Fr"
            ' Parts 0–2 limit the first-appointment gap, 3–5 the largest gap, and 6–8 the month
            ' limits and the days-since-discharge limit; a value of 0 or non-numeric means no
            ' limit and gets no unit text.
            If Val(vFristTeile(6)) > 0 Then vFristTeile(6) = vFristTeile(6) & " lfd.Monate (1...6 Termine)" & ControlChars.NewLine
            If Val(vFristTeile(7)) > 0 Then vFristTeile(7) = vFristTeile(7) & " lfd.Monate (>6 Termine)"
            If Val(vFristTeile(8)) > 0 Then vFristTeile(8) = vFristTeile(8) & " Tage seit Entlassung"

            Form_Fristencheck.DataGridView1.Rows.Add(vFristen(0, ii - 1), vFristTeile(0) & vFristTeile(1) & vFristTeile(2), vFristTeile(3) & vFristTeile(4) & vFristTeile(5), vFristTeile(6) & vFristTeile(7) & vFristTeile(8))
            ' A negative gap means the first appointment lies before the prescription date and is
            ' always red; otherwise red if any positive limit is exceeded.
            If vFrist(0, 0) < 0 Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(1).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(0)) > 0 And vFrist(0, 0) > Val(vFristTeile(0)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(1).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(1)) > 0 And vFrist(0, 1) > Val(vFristTeile(1)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(1).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(2)) > 0 And vFrist(0, 2) > Val(vFristTeile(2)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(1).Style.ForeColor = Color.Red
            Else
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(1).Style.ForeColor = Color.Green
            End If
            If Val(vFristTeile(3)) > 0 And vFrist(1, 0) > Val(vFristTeile(3)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(2).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(4)) > 0 And vFrist(1, 1) > Val(vFristTeile(4)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(2).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(5)) > 0 And vFrist(1, 2) > Val(vFristTeile(5)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(2).Style.ForeColor = Color.Red
            Else
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(2).Style.ForeColor = Color.Green
            End If
            ' The limit for 1–6 appointments applies when the list has at most six entries or no
            ' limit for more than six exists.
            If Val(vFristTeile(6)) > 0 And vFrist(2, 0) > Val(vFristTeile(6)) And (ListView1.Items.Count <= 6 Or Val(vFristTeile(7)) <= 0) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(3).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(7)) > 0 And vFrist(2, 0) > Val(vFristTeile(7)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(3).Style.ForeColor = Color.Red
            ElseIf Val(vFristTeile(8)) > 0 And (vErstterminDatum - vRezeptdatum).TotalDays > Val(vFristTeile(8)) Then
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(3).Style.ForeColor = Color.Red
            Else
                Form_Fristencheck.DataGridView1.Rows(ii + 2).Cells(3).Style.ForeColor = Color.Green
            End If
        Next
        Form_Fristencheck.DataGridView1.ClearSelection()
        Form_Fristencheck.Text = "Fristencheck - Rezept vom " & vRezeptdatum.ToString("ddd dd.MM.yyyy")
        Form_Fristencheck.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns three Integers: the calendar-day difference, that minus Sundays and holidays, and
    ''' that minus Saturdays too. Only the days strictly between both dates are inspected. A
    ''' negative span skips the loop and yields three equal values.
    ''' </summary>
    Private Function TagesZaehler(ByVal pFirstDay As Date, ByVal pLastDay As Date)
        Dim vWerktage(2) As Integer
        Dim vSonn As Integer
        Dim vSams As Integer
        Dim vFeiert As Integer
        Dim vFeiertagListe As String = ""

        ' Holiday dates from the first row of vFeiertage are joined with tabs so each day can be
        ' found by substring search in yyyy-MM-dd form.
        For i = 1 To vFeiertage.Length \ 2
            vFeiertagListe = vFeiertagListe & vFeiertage(0, i - 1) & ControlChars.Tab
        Next

        vWerktage(0) = (pLastDay - pFirstDay).TotalDays
        For ii = 1 To vWerktage(0) - 1
            ' Sunday is tested first, so a holiday on a Sunday is counted once; a holiday on a
            ' Saturday counts as a holiday and is removed from both working-day counts.
            If pFirstDay.AddDays(ii).DayOfWeek = 0 Then
                '' Sonntag
                vSonn = vSonn + 1
            ElseIf vFeiertagListe.IndexOf(pFirstDay.AddDays(ii).ToString("yyyy-MM-dd")) > -1 Then
                '' Feiertag
                vFeiert = vFeiert + 1
            ElseIf pFirstDay.AddDays(ii).DayOfWeek = DayOfWeek.Saturday Then
                '' Samstag
                vSams = vSams + 1
            End If
        Next
        vWerktage(1) = vWerktage(0) - vSonn - vFeiert
        vWerktage(2) = vWerktage(1) - vSams
        Return vWerktage
    End Function


#Region "Name: HinweisAnzeigen, type: Sub"
    ''' <summary>
    ''' Red when the value is below a positive vRezeptDauer or below 15, green when above a positive
    ''' vRezeptDauer, otherwise the default colour (e.g. equal to vRezeptDauer, or vRezeptDauer 0
    ''' with value 20).
    ''' </summary>
    Private Sub HinweisAnzeigen()
        If NumericUpDown_TD.Value < vRezeptDauer AndAlso vRezeptDauer > 0 Then
            NumericUpDown_TD.ForeColor = Color.Red
        ElseIf NumericUpDown_TD.Value < 15 Then
            NumericUpDown_TD.ForeColor = Color.Red
        ElseIf NumericUpDown_TD.Value > vRezeptDauer AndAlso vRezeptDauer > 0 Then
            NumericUpDown_TD.ForeColor = Color.Green
        Else
            NumericUpDown_TD.ForeColor = Terminfolge.DefaultForeColor
        End If
    End Sub
#End Region

    Private Sub NumericUpDown_TD_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown_TD.ValueChanged
        ' Setting Value to 1 raises this event again, which then runs the checks with the
        ' corrected value.
        If NumericUpDown_TD.Value = 0 Then NumericUpDown_TD.Value = 1
        HinweisAnzeigen()
        ' The suggestion lists are rebuilt only while an appointment is marked, i.e. all three
        ' indices are at least 0.
        If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
            Terminfolge_Vorschlagslisten_initialisieren()
        End If
    End Sub

    Private Sub NumericUpDown_AnfahrtDauer_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown_AbfahrtDauer.ValueChanged, NumericUpDown_AnfahrtDauer.ValueChanged
        If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
            Terminfolge_Vorschlagslisten_initialisieren()
        End If
    End Sub

End Class
