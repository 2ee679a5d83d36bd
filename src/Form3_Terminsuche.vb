Option Compare Text

''' <summary>
''' Appointment search (non-modal). Suchfilter holds nine fields separated by ";":
''' 0 from-day and 1 to-day (offsets from today), 2 time "HH:mm" and 3 its operator (egal / ab /
''' bis), 4 text and 5 its operator (egal / enthält / enthält nicht / ist gleich / ist leer),
''' 6 duration in minutes and 7 its operator (egal / mindestens / höchstens / genau),
''' 8 therapist Matchcode ("alle" = the therapists of the seven columns).
''' Example of the context menu "Terminliste": "3;3;;egal;FREI;enthält nicht;25;egal;KG1" lists
''' every entry of that day and column that is not free time.
''' </summary>
Public Class Form3_Terminsuche

    Private pSuchfilter As String = ""
    Private vLoadReady As Boolean = False
    ''' <summary>Longest list shown; the label tells when more entries matched.</summary>
    Private Const cMaxTreffer As Integer = 1000

    Public Property Suchfilter As String
        Get
            Return pSuchfilter
        End Get
        Set(value As String)
            pSuchfilter = value
            ' An open window takes a new filter at once; otherwise Load applies it.
            If vLoadReady Then
                FilterSetzen(pSuchfilter)
                TermineSuchen()
            End If
        End Set
    End Property

    Private Sub Form3_Terminsuche_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FilterSetzen(pSuchfilter)
            vLoadReady = True
            TermineSuchen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the nine filter fields into the controls. Missing fields count as empty, unknown
    ''' operators as "egal".
    ''' </summary>
    Friend Sub FilterSetzen(pFilter As String)
        Dim f() As String = Split(If(pFilter, ""), ";")
        If f.Length < 9 Then ReDim Preserve f(8)
        For i = 0 To 8
            If f(i) Is Nothing Then f(i) = ""
        Next

        DateTimePicker_Von.Value = Today.AddDays(Val(f(0)))
        ' An empty to-day means the same day as the from-day.
        If Trim(f(1)) = "" Then
            DateTimePicker_Bis.Value = DateTimePicker_Von.Value
        Else
            DateTimePicker_Bis.Value = Today.AddDays(Val(f(1)))
        End If

        TextBox_Uhrzeit.Text = Trim(f(2))
        ComboBox_UhrzeitOp.SelectedIndex = Math.Max(0, ComboBox_UhrzeitOp.Items.IndexOf(Trim(f(3))))
        TextBox_Text.Text = f(4)
        ComboBox_TextOp.SelectedIndex = Math.Max(0, ComboBox_TextOp.Items.IndexOf(Trim(f(5))))
        Dim vDauer As Decimal = CDec(Val(f(6)))
        If vDauer < NumericUpDown_Dauer.Minimum Then vDauer = NumericUpDown_Dauer.Minimum
        If vDauer > NumericUpDown_Dauer.Maximum Then vDauer = NumericUpDown_Dauer.Maximum
        NumericUpDown_Dauer.Value = vDauer
        ComboBox_DauerOp.SelectedIndex = Math.Max(0, ComboBox_DauerOp.Items.IndexOf(Trim(f(7))))

        ' Therapists: "alle", the occupied columns, and the filter's therapist if it is another.
        ComboBox_Behandler.Items.Clear()
        ComboBox_Behandler.Items.Add("alle")
        For i = 0 To 6
            If Behandler(i) > 0 AndAlso Not ComboBox_Behandler.Items.Contains(Matchcode(Behandler(i))) Then
                ComboBox_Behandler.Items.Add(Matchcode(Behandler(i)))
            End If
        Next
        If Trim(f(8)) > "" AndAlso Not ComboBox_Behandler.Items.Contains(Trim(f(8))) AndAlso Array.IndexOf(Matchcode, Trim(f(8))) > 0 Then
            ComboBox_Behandler.Items.Add(Trim(f(8)))
        End If
        ComboBox_Behandler.SelectedIndex = Math.Max(0, ComboBox_Behandler.Items.IndexOf(Trim(f(8))))
    End Sub

    Private Sub Button_Suchen_Click(sender As Object, e As EventArgs) Handles Button_Suchen.Click
        Try
            ' Keeps the filter in step with the controls, so a later look at Suchfilter shows
            ' what was searched.
            pSuchfilter = (DateTimePicker_Von.Value.Date - Today).Days.ToString & ";" & (DateTimePicker_Bis.Value.Date - Today).Days.ToString & ";" &
                TextBox_Uhrzeit.Text & ";" & ComboBox_UhrzeitOp.Text & ";" & TextBox_Text.Text & ";" & ComboBox_TextOp.Text & ";" &
                NumericUpDown_Dauer.Value.ToString & ";" & ComboBox_DauerOp.Text & ";" & ComboBox_Behandler.Text
            TermineSuchen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the days of the chosen therapists in the date range (WAZ mode: their weekdays in the
    ''' template table) and lists every slot that passes the time, text and duration filters.
    ''' Returns the number of listed entries.
    ''' </summary>
    Friend Function TermineSuchen() As Integer
        DataGridView1.Rows.Clear()
        Label_Anzahl.Text = ""

        Dim vZeit As String = ""
        If ComboBox_UhrzeitOp.Text <> "egal" Then
            Dim vDatum As Date
            If Not Date.TryParse(Trim(TextBox_Uhrzeit.Text), vDatum) Then
                Label_Anzahl.Text = "Bitte eine Uhrzeit im Format HH:mm eingeben."
                Return 0
            End If
            vZeit = vDatum.ToString("HH:mm")
        End If

        Dim vVon As Date = DateTimePicker_Von.Value.Date
        Dim vBis As Date = DateTimePicker_Bis.Value.Date
        If vBis < vVon Then
            Label_Anzahl.Text = "Das Enddatum liegt vor dem Startdatum."
            Return 0
        End If

        ' Therapist numbers to search.
        Dim vBehandlerNr As New List(Of Integer)
        If ComboBox_Behandler.Text = "alle" Or ComboBox_Behandler.Text = "" Then
            For i = 0 To 6
                If Behandler(i) > 0 AndAlso Not vBehandlerNr.Contains(Behandler(i)) Then vBehandlerNr.Add(Behandler(i))
            Next
        ElseIf Array.IndexOf(Matchcode, ComboBox_Behandler.Text) > 0 Then
            vBehandlerNr.Add(Array.IndexOf(Matchcode, ComboBox_Behandler.Text))
        End If
        If vBehandlerNr.Count = 0 Then
            Label_Anzahl.Text = "Keine Behandler ausgewählt."
            Return 0
        End If

        Dim MyConnection = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = MyConnection
        Dim myReader = newSQLdataReader()
        Dim sql As String
        Dim vBehandlerListe As String = ""
        For i = 0 To vBehandlerNr.Count - 1
            If i > 0 Then vBehandlerListe &= ","
            vBehandlerListe &= "@b" & i.ToString
            cmd.Parameters.AddWithValue("@b" & i.ToString, vBehandlerNr(i).ToString("00") & "BEHANDLER")
        Next
        Dim vMaxTermine As Integer
        If WAZaktiv Then
            ' The template has one row per weekday (ART 1 = Monday ... 7 = Sunday).
            vMaxTermine = 45
            Dim vArtListe As String = ""
            Dim vArt As New List(Of Integer)
            Dim d As Date = vVon
            While d <= vBis And vArt.Count < 7
                Dim a As Integer = WochentagART(d)
                If Not vArt.Contains(a) Then
                    vArt.Add(a)
                    If vArtListe > "" Then vArtListe &= ","
                    vArtListe &= "@a" & a.ToString
                    cmd.Parameters.AddWithValue("@a" & a.ToString, a)
                End If
                d = d.AddDays(1)
            End While
            sql = "SELECT * FROM masken WHERE ART IN (" & vArtListe & ") AND BEHANDLER IN (" & vBehandlerListe & ") ORDER BY ART, BEHANDLER"
        Else
            vMaxTermine = 60
            sql = "SELECT * FROM flexkc WHERE DATUM BETWEEN @von AND @bis AND BEHANDLER IN (" & vBehandlerListe & ") ORDER BY DATUM, BEHANDLER"
            cmd.Parameters.AddWithValue("@von", vVon.ToString("yyyy-MM-dd"))
            cmd.Parameters.AddWithValue("@bis", vBis.ToString("yyyy-MM-dd"))
        End If
        cmd.CommandText = sql
        myReader = cmd.ExecuteReader()

        Dim vAnzahl As Integer = 0
        Dim vMehr As Boolean = False
        While myReader.Read()
            Dim vNr As Integer = CInt(Val(Strings.Left(myReader("BEHANDLER").ToString, 2)))
            Dim vTagText, vTagSchluessel As String
            If WAZaktiv Then
                Dim a As Integer = CInt(Val(myReader("ART").ToString))
                ' The weekday name of that ART in the shown week (monDatum is its Monday).
                vTagText = monDatum.AddDays(a - 1).ToString("dddd")
                vTagSchluessel = a.ToString
            Else
                Dim vTag As Date = Convert.ToDateTime(myReader("DATUM"))
                vTagText = vTag.ToString("ddd dd.MM.yyyy")
                vTagSchluessel = vTag.ToString("yyyy-MM-dd")
            End If
            Dim vBelegt As Integer = CInt(Val(myReader("BELEGT").ToString))
            If vBelegt > vMaxTermine Or vBelegt < 1 Then vBelegt = vMaxTermine
            For k = 1 To vBelegt
                Dim vTS As String = myReader("TS" & k.ToString).ToString
                If Trim(vTS) = "" Then Continue For
                Dim vT As String = myReader("T" & k.ToString).ToString
                Dim vN As String = myReader("N" & k.ToString).ToString
                Dim vTD As String = myReader("TD" & k.ToString).ToString
                Dim vTE As String = myReader("TE" & k.ToString).ToString
                If Not TerminPasst(vT, vN, vTS, vTD, vTE, ComboBox_UhrzeitOp.Text, vZeit, ComboBox_TextOp.Text, TextBox_Text.Text,
                                   ComboBox_DauerOp.Text, CInt(NumericUpDown_Dauer.Value)) Then Continue For
                If vAnzahl >= cMaxTreffer Then
                    vMehr = True
                    Exit For
                End If
                DataGridView1.Rows.Add(vTagText, Strings.Left(vTS, 5), Strings.Left(vTE, 5), Val(vTD).ToString, Matchcode(vNr), vT, vN,
                                       vTagSchluessel, vNr.ToString, (k - 1).ToString)
                vAnzahl += 1
            Next
            If vMehr Then Exit While
        End While
        myReader.Close()
        MyConnection.Close()
        cmd.Dispose()
        MyConnection.Dispose()

        If vMehr Then
            Label_Anzahl.Text = "Mehr als " & cMaxTreffer.ToString & " Treffer, bitte die Suche eingrenzen."
        ElseIf vAnzahl = 0 Then
            Label_Anzahl.Text = "Keine passenden Termine gefunden."
        Else
            Label_Anzahl.Text = vAnzahl.ToString & " Treffer"
        End If
        Return vAnzahl
    End Function

    ''' <summary>
    ''' Filter of one slot. Time: "ab" keeps slots that end after the time, "bis" those that begin
    ''' before it (so a long available block counts for both halves of the day). Text is searched
    ''' in T and N; "ist leer" keeps the available slots (T and N empty). Duration compares TD.
    ''' </summary>
    Friend Shared Function TerminPasst(pT As String, pN As String, pTS As String, pTD As String, pTE As String,
                                       pZeitOp As String, pZeit As String, pTextOp As String, pText As String,
                                       pDauerOp As String, pDauer As Integer) As Boolean
        Select Case pZeitOp
            Case "ab"
                If Strings.Left(pTE, 5) <= pZeit Then Return False
            Case "bis"
                If Strings.Left(pTS, 5) >= pZeit Then Return False
        End Select

        Select Case pTextOp
            Case "enthält"
                If pText > "" AndAlso InStr(pT & " " & pN, pText) = 0 Then Return False
            Case "enthält nicht"
                If pText > "" AndAlso InStr(pT & " " & pN, pText) > 0 Then Return False
            Case "ist gleich"
                If Trim(pT) <> Trim(pText) And Trim(pN) <> Trim(pText) Then Return False
            Case "ist leer"
                If Trim(pT) > "" Or Trim(pN) > "" Then Return False
        End Select

        Select Case pDauerOp
            Case "mindestens"
                If Val(pTD) < pDauer Then Return False
            Case "höchstens"
                If Val(pTD) > pDauer Then Return False
            Case "genau"
                If Val(pTD) <> pDauer Then Return False
        End Select
        Return True
    End Function

    ''' <summary>1 = Monday ... 7 = Sunday, as ART in the calendar tables.</summary>
    Private Shared Function WochentagART(pDatum As Date) As Integer
        If pDatum.DayOfWeek = DayOfWeek.Sunday Then Return 7
        Return CInt(pDatum.DayOfWeek)
    End Function

    Private Sub Button_Anzeigen_Click(sender As Object, e As EventArgs) Handles Button_Anzeigen.Click
        If DataGridView1.CurrentRow IsNot Nothing Then TerminAnzeigen(DataGridView1.CurrentRow.Index)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then TerminAnzeigen(e.RowIndex)
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso DataGridView1.CurrentRow IsNot Nothing Then
            e.SuppressKeyPress = True
            TerminAnzeigen(DataGridView1.CurrentRow.Index)
        End If
    End Sub

    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_Text.KeyDown, TextBox_Uhrzeit.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Button_Suchen.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows the week of the listed entry and marks it in its therapist column, as a click in the
    ''' calendar would (marked appointment, status text, day lock).
    ''' </summary>
    Private Async Sub TerminAnzeigen(pRow As Integer)
        Try
            Dim vTagSchluessel As String = DataGridView1.Rows(pRow).Cells(7).Value.ToString
            Dim vNr As Byte = CByte(Val(DataGridView1.Rows(pRow).Cells(8).Value))
            Dim vSlot As Integer = CInt(Val(DataGridView1.Rows(pRow).Cells(9).Value))
            Dim vTag As Integer

            If WAZaktiv Then
                vTag = CInt(Val(vTagSchluessel)) - 1
            Else
                monDatum = Convert.ToDateTime(vTagSchluessel)
                Await DatumAnzeigen()
                vTag = (Convert.ToDateTime(vTagSchluessel) - monDatum.Date).Days
            End If
            If vTag < 0 Or vTag > 6 Then Exit Sub

            Dim vSpalte As Integer = Array.IndexOf(Behandler, vNr, 0, 7)
            If vSpalte = -1 Then
                MessageBox.Show("Der Behandler " & Matchcode(vNr) & " wird derzeit in keiner Spalte angezeigt." & vbNewLine &
                                "Bitte die Spalten über das Menü 'Behandler' anpassen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim KalenderTage() As UC_KalenderTag = {Kalenderblatt.UC_KalenderTag1, Kalenderblatt.UC_KalenderTag2, Kalenderblatt.UC_KalenderTag3, Kalenderblatt.UC_KalenderTag4,
                                                    Kalenderblatt.UC_KalenderTag5, Kalenderblatt.UC_KalenderTag6, Kalenderblatt.UC_KalenderTag7}
            Dim vKalenderTag As UC_KalenderTag = KalenderTage(vTag)
            Dim BehandlerTage() As UC_BehandlerTag = {vKalenderTag.UC_BehandlerTag1, vKalenderTag.UC_BehandlerTag2, vKalenderTag.UC_BehandlerTag3,
                                                      vKalenderTag.UC_BehandlerTag4, vKalenderTag.UC_BehandlerTag5, vKalenderTag.UC_BehandlerTag6,
                                                      vKalenderTag.UC_BehandlerTag7}
            Dim vGrid As DataGridView = BehandlerTage(vSpalte).DataGridView1

            ' The grid row of the slot (a slot can take more than one row).
            Dim vZeile As Integer = -1
            For r = 0 To vGrid.Rows.Count - 1
                If KalenderIndexErmitteln(vTag, vSpalte, r) = vSlot Then
                    vZeile = r
                    Exit For
                End If
            Next
            If vZeile = -1 Then Exit Sub

            KalenderSelektionReset(vTag, vSpalte)
            vGrid.Rows(vZeile).Cells(0).Selected = True
            vGrid.CurrentCell = vGrid.Rows(vZeile).Cells(0)
            markierterTermin = {vTag, vSpalte, vZeile}
            Kalenderblatt.lblStatus_Termin.Text = "Termindetails: " & DataGridView1.Rows(pRow).Cells(5).Value.ToString & " | " & DataGridView1.Rows(pRow).Cells(6).Value.ToString

            ' Scrolls the calendar panel so that the marked row is visible.
            Dim vPanel As Panel = Kalenderblatt.SplitContainer2.Panel2
            Dim vY As Integer = vPanel.PointToClient(vGrid.PointToScreen(Point.Empty)).Y - vPanel.AutoScrollPosition.Y
            If vGrid.ColumnHeadersVisible Then vY += vGrid.ColumnHeadersHeight
            For r = 0 To vZeile - 1
                vY += vGrid.Rows(r).Height
            Next
            vPanel.AutoScrollPosition = New Point(-vPanel.AutoScrollPosition.X, Math.Max(0, vY - 40))

            dbLock("", "", -1)
            Kalenderblatt.Activate()
            vGrid.Focus()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button_Schliessen_Click(sender As Object, e As EventArgs) Handles Button_Schliessen.Click
        Me.Close()
    End Sub

    Private Sub Form3_Terminsuche_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vLoadReady = False
        vTastensperre = True
    End Sub

End Class
