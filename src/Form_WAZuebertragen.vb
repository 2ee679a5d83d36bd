Option Compare Text

''' <summary>
''' Copies the weekly template (WAZ, table masken) of the shown therapists into the dated calendar
''' (flexkc) for a period. Free days are overwritten as a whole, on days with bookings only the
''' template entries that do not collide with a booking are added (WAZcheckOK, WAZcheckKollissionTermin,
''' WAZwrite); what could not be written is listed in Form_WAZprotokoll.
''' </summary>
Public Class Form_WAZuebertragen

    ''' <summary>
    ''' Column indices (0..6 into Behandler) of the therapists listed in DataGridView1, one per grid
    ''' row and in the same order. WAZwrite reads both: row r belongs to wazBehandlerIndex(r), cell d
    ''' of the row is weekday d (0 Monday .. 6 Sunday).
    ''' </summary>
    Friend wazBehandlerIndex() As Integer = New Integer() {}

    Private Async Sub Form_WAZuebertragen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Button_OK.Enabled = False
            DatumStart.Value = Today
            DatumZiel.Value = New Date(Today.Year, 12, 31)
            ' The template of the shown therapists is read anew; a weekday starts checked where the
            ' template has entries for it.
            Await WochenarbeitszeitLesen()
            WAZauswahlAufbauen()
            Button_OK.Enabled = wazBehandlerIndex.Length > 0
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One grid row per shown therapist column (Behandler(i) > 0), named by its Matchcode.
    ''' </summary>
    Friend Sub WAZauswahlAufbauen()
        Dim vListe As New List(Of Integer)
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To 6
            If Behandler(i) > 0 Then
                vListe.Add(i)
                Dim vZeile As Integer = DataGridView1.Rows.Add()
                DataGridView1.Rows(vZeile).HeaderCell.Value = Matchcode(Behandler(i))
                For d As Integer = 0 To 6
                    DataGridView1.Rows(vZeile).Cells(d).Value = BelegteTermineWAZ(d, i) > 0
                Next d
            End If
        Next i
        wazBehandlerIndex = vListe.ToArray
    End Sub

    Private Sub Form_WAZuebertragen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        vTastensperre = True
    End Sub

    Private Async Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ' A checkbox clicked last is still in edit mode; WAZwrite reads the committed cell values.
        DataGridView1.EndEdit()
        If MessageBox.Show("Die WAZ / Dauertermine werden vom" & vbCrLf &
                           DatumStart.Value.ToString("dd.MM.yyyy") & " bis zum " & DatumZiel.Value.ToString("dd.MM.yyyy") & vbCrLf & vbCrLf &
                           "in den Terminkalender übertragen. Freie Tage werden dabei überschrieben, auf Tagen mit gebuchten Terminen werden nur die nicht kollidierenden Einträge ergänzt." & vbCrLf &
                           "Sind Sie sicher?",
                           "WAZ übertragen - Sicherheitsabfrage",
                           MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then Exit Sub

        UseWaitCursor = True
        Button_OK.Enabled = False
        Dim vErgebnis As Boolean = Await WAZuebertragen(DatumStart.Value.Date, DatumZiel.Value.Date, CheckBox_Feiertage.Checked)
        UseWaitCursor = False
        Button_OK.Enabled = True
        ' The calendar is shown again with what was written.
        Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        If vErgebnis Then DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Transfers the template for the checked therapists and weekdays into the period. Runs on one
    ''' shared connection (gMyConnection) and in the WAZ state that WAZwrite expects; the previous
    ''' state, the connection and the refresh timer are restored afterwards. True when the transfer ran
    ''' to its end (the report of WAZwrite has been shown).
    ''' </summary>
    Friend Async Function WAZuebertragen(pDatumStart As Date, pDatumZiel As Date, pFeiertage As Boolean) As Task(Of Boolean)
        Dim vWAZaktiv As Boolean = WAZaktiv
        Dim vDatenTabelle As String = datenTabelle
        Dim vDatenMaxTermine As Integer = datenMaxTermine
        Dim vTimer As Boolean = Kalenderblatt.Timer_Aktualisieren.Enabled
        Dim vVerbindungEigen As Boolean = False
        Dim vCmd As Object = Nothing
        Dim vErgebnis As Boolean = False

        ' No refresh may read the week while the template state is switched on.
        Kalenderblatt.Timer_Aktualisieren.Stop()
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        Try
            ' WAZwrite books single entries in the calendar state and switches back to the template
            ' state after each of them, so it has to start in the template state.
            WAZaktiv = True
            datenTabelle = "masken"
            datenMaxTermine = 45

            ' One connection for the whole transfer; Termin_neuAnlegen inside WAZwrite uses it too.
            If gMyConnection Is Nothing Then
                If Await newSQLconnectionGlobal(False) Is Nothing Then
                    Throw New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!")
                End If
                vVerbindungEigen = True
            End If
            vCmd = newSQLcommand()

            Await WochenarbeitszeitLesen()

            With Form_Progressbar
                .ProgressBar_Gesamtstatus.Value = 0
                .ProgressBar_Gesamtstatus.Maximum = Math.Max(1, 2 * (DateDiff(DateInterval.Day, pDatumStart, pDatumZiel) + 1) * wazBehandlerIndex.Length)
                .ProgressBar_Gesamtstatus.Step = 1
                .Show()
            End With

            Dim pCheckOK As Object = Await WAZcheckOK(gMyConnection, vCmd, wazBehandlerIndex, pDatumStart, pDatumZiel, pFeiertage)
            ' With no free day WAZcheckOK hands back one empty column; WAZwrite would treat it as a
            ' day, so an array without columns is passed instead.
            If pCheckOK(0, 0) Is Nothing Then pCheckOK = New String(1, -1) {}
            Dim pCheck As String(,) = WAZkollisionenErmitteln(gMyConnection, vCmd, pCheckOK, pDatumStart, pDatumZiel, pFeiertage)

            Await WAZwrite(gMyConnection, vCmd, pCheckOK, pCheck)

            vErgebnis = True

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        If vCmd IsNot Nothing Then vCmd.Dispose()
        If vVerbindungEigen AndAlso gMyConnection IsNot Nothing Then
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing
        End If
        WAZaktiv = vWAZaktiv
        datenTabelle = vDatenTabelle
        datenMaxTermine = vDatenMaxTermine
        Form_Progressbar.Close()
        If vTimer Then Kalenderblatt.Timer_Aktualisieren.Start()

        Return vErgebnis
    End Function

    ''' <summary>
    ''' The days WAZwrite books entry by entry: every calendar day of the period that WAZcheckOK did
    ''' not pass (it holds bookings), for a checked therapist and weekday, with the numbers of the
    ''' template entries that collide with those bookings ("NN NN "). Row 0 date yyyy-MM-dd, row 1
    ''' position in wazBehandlerIndex, row 2 the colliding entries. Without such a day the single
    ''' column stays Nothing, which WAZwrite skips.
    ''' </summary>
    Private Function WAZkollisionenErmitteln(pMyConnection As Object, pMyCommand As Object, pCheckOK As Object,
                                             pDatumStart As Date, pDatumZiel As Date, pFeiertage As Boolean) As String(,)
        Dim vCheck As String(,) = New String(2, 0) {}
        Dim vAnzahl As Integer = 0

        Dim vFreieTage As New HashSet(Of String)
        For i As Integer = 0 To (pCheckOK.Length \ 2) - 1
            vFreieTage.Add(pCheckOK(0, i) & "|" & pCheckOK(1, i))
        Next i

        If wazBehandlerIndex.Length = 0 Then Return vCheck

        pMyCommand.Connection = pMyConnection
        pMyCommand.Parameters.Clear()
        Dim vSQL As String = "SELECT * FROM flexkc WHERE DATUM>=@von AND DATUM<=@bis AND BEHANDLER IN ("
        For i As Integer = 0 To wazBehandlerIndex.Length - 1
            If i > 0 Then vSQL &= ", "
            vSQL &= "@b" & i.ToString
            pMyCommand.Parameters.AddWithValue("@b" & i.ToString, Behandler(wazBehandlerIndex(i)).ToString("00") & "BEHANDLER")
        Next i
        ' Sorted by therapist and day, so WAZwrite never finds the same day of two therapists next to
        ' each other (it books only one of two neighbours with the same day and Matchcode start).
        vSQL &= ") ORDER BY BEHANDLER, DATUM"
        pMyCommand.Parameters.AddWithValue("@von", pDatumStart.ToString("yyyy-MM-dd"))
        pMyCommand.Parameters.AddWithValue("@bis", pDatumZiel.ToString("yyyy-MM-dd"))
        pMyCommand.CommandText = vSQL

        Dim vReader As Object = pMyCommand.ExecuteReader
        Do While vReader.Read
            ' Rows without BELEGT are left alone, as in WAZcheckOK.
            If vReader.Item("BELEGT") Is DBNull.Value Then Continue Do
            Dim vDatum As Date = Convert.ToDateTime(vReader.Item("DATUM"))
            Dim vPosition As Integer = -1
            For li As Integer = 0 To wazBehandlerIndex.Length - 1
                If Behandler(wazBehandlerIndex(li)) = Val(vReader.Item("BEHANDLER").ToString) Then vPosition = li
            Next li
            If vPosition < 0 Then Continue Do
            Dim vTag As Integer = DatumToIndexTag(vDatum, 0)
            If Not CBool(DataGridView1.Rows(vPosition).Cells(vTag).Value) Then Continue Do
            If vFreieTage.Contains(vDatum.ToString("yyyy-MM-dd") & "|" & vPosition.ToString) Then Continue Do
            If pFeiertage AndAlso checkFeiertag(vDatum) Then Continue Do

            ' A calendar entry counts as booked by the same rule as in WAZcheckOK: neither @FREI
            ' nor an entry with empty N and T.
            Dim vKollision As String = ""
            For spalte As Integer = 1 To Math.Min(60, CInt(Val(vReader.Item("BELEGT"))))
                Dim vN As String = If(vReader.Item("N" & spalte) Is DBNull.Value, "", vReader.Item("N" & spalte).ToString)
                Dim vT As String = If(vReader.Item("T" & spalte) Is DBNull.Value, "", vReader.Item("T" & spalte).ToString)
                If vN <> "@FREI" AndAlso Not (vN = "" AndAlso vT = "") Then
                    Dim vTS As String = If(vReader.Item("TS" & spalte) Is DBNull.Value, "", vReader.Item("TS" & spalte).ToString)
                    Dim vTE As String = If(vReader.Item("TE" & spalte) Is DBNull.Value, "", vReader.Item("TE" & spalte).ToString)
                    vKollision &= WAZcheckKollissionTermin(vTag, wazBehandlerIndex(vPosition), vTS, vTE, vT, vN, False)
                End If
            Next spalte

            ReDim Preserve vCheck(2, vAnzahl)
            vCheck(0, vAnzahl) = vDatum.ToString("yyyy-MM-dd")
            vCheck(1, vAnzahl) = vPosition.ToString
            vCheck(2, vAnzahl) = vKollision
            vAnzahl += 1
        Loop
        vReader.Close()
        pMyCommand.Parameters.Clear()

        Return vCheck
    End Function

End Class
