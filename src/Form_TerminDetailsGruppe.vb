Option Compare Text

Imports MySqlConnector

''' <summary>
''' Details of a group appointment: time, label, description, preparation, follow-up, maximum
''' number of persons and the participants (table flexkcgruppentermine, row KursID). Saving goes
''' through TerminDetailsGruppe_DetailsSpeichern, which reads NumericUpDown3 and dgv_Teilnehmer
''' (60 rows, cell 1 patient, cell 2 prescription code).
''' </summary>
Public Class Form_TerminDetailsGruppe

    ''' <summary>
    ''' The caller sets this before showing the dialog; it serves both as the calendar day index and
    ''' as the day offset added to monDatum when saving.
    ''' </summary>
    Private pWochentag As Integer
    Public WriteOnly Property Wochentag() As Integer
        Set(ByVal value As Integer)
            pWochentag = value
        End Set
    End Property

    ''' <summary>
    ''' This is the id of the flexkcgruppentermine row that GruppeLesen loads and that
    ''' Button_Nachbuchen passes on for the copy.
    ''' </summary>
    Private pKursID As Integer
    Public WriteOnly Property KursID() As Integer
        Set(ByVal value As Integer)
            pKursID = value
        End Set
    End Property

    Private pBehandlerIndex As Integer
    Public WriteOnly Property BehandlerIndex() As Integer
        Set(ByVal value As Integer)
            pBehandlerIndex = value
        End Set
    End Property

    ''' <summary>
    ''' vMin and vMax hold the allowed window from PickerSetzen, and Button_OK checks the picker
    ''' values against them.
    ''' </summary>
    Private vTSmin, vTEmax, vMin, vMax As Date
    Private vTS_Org, vTE_Org As Date
    Private vT_Org, vN_Org As String
    ''' <summary>
    ''' These hold the values as read; they fill row 0 of the record that Button_OK passes to the
    ''' save.
    ''' </summary>
    Private vBeschreibung_Org, vVorbereitung_Org, vNachbereitung_Org As String
    Private vSlot As Integer = -1

    ''' <summary>
    ''' Earliest start, latest end, start and end of the group appointment ("HH:mm"). May be called
    ''' twice (the first appointment of a day widens the lower limit).
    ''' </summary>
    Friend Sub ZeitgrenzenSetzen(pTSmin As String, pTEmax As String, pTS As String, pTE As String)
        ' Uhrzeit puts every time on today's date, so all four values and the picker values
        ' compare by time of day only.
        vTSmin = Form_TerminDetailsEinzeltermin.Uhrzeit(pTSmin)
        vTEmax = Form_TerminDetailsEinzeltermin.Uhrzeit(pTEmax)
        vTS_Org = Form_TerminDetailsEinzeltermin.Uhrzeit(pTS)
        vTE_Org = Form_TerminDetailsEinzeltermin.Uhrzeit(pTE)
        PickerSetzen()
    End Sub

    ''' <summary>
    ''' The allowed window goes to vMin/vMax, which OK checks; the pickers keep their full range, as
    ''' Mono's arrow keys throw past MinDate/MaxDate.
    ''' </summary>
    Private Sub PickerSetzen()
        ' The window is widened to include the appointment itself. Example: window 08:00–12:00 and
        ' appointment 07:30–08:30 give vMin 07:30 and vMax 12:00, so the unchanged times pass OK.
        vMin = If(vTS_Org < vTSmin, vTS_Org, vTSmin)
        vMax = If(vTE_Org > vTEmax, vTE_Org, vTEmax)
        ' When the end lies before the start, the window shrinks to one point, and any end after
        ' the start then fails the OK check.
        If vMax < vMin Then vMax = vMin
        ' The pickers' MinDate and MaxDate are never narrowed here, so these assignments cannot be
        ' rejected.
        TS.Value = vTS_Org
        TE.Value = vTE_Org
    End Sub

    Private Sub Form_TerminDetailsGruppe_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Try
            ' The caller fills Bezeichnung and Rezeptcode before showing the dialog, so their text
            ' at this moment is the original label and code.
            vT_Org = Bezeichnung.Text
            vN_Org = Rezeptcode.Text

            ' TerminSuchen also points markierterTermin at a grid row of the slot. With -1, the
            ' times from ZeitgrenzenSetzen stay in place.
            vSlot = Form_TerminDetailsEinzeltermin.TerminSuchen(pWochentag, pBehandlerIndex, vT_Org, vN_Org, vTS_Org)
            If vSlot > -1 Then
                Dim vKal As Object = If(WAZaktiv, CObj(KalenderWAZ), CObj(Kalender))
                ' These are the slot's own start and end, which differ from the passed times when
                ' a later row of the entry was clicked.
                vTS_Org = Form_TerminDetailsEinzeltermin.Uhrzeit(vKal(pWochentag, pBehandlerIndex, vSlot, 2))
                vTE_Org = Form_TerminDetailsEinzeltermin.Uhrzeit(vKal(pWochentag, pBehandlerIndex, vSlot, 4))
                PickerSetzen()
            End If

            ' OK needs both the database row and the calendar slot; copying needs only the row and
            ' is off in the template calendar.
            Dim vGefunden As Boolean = GruppeLesen(pKursID)
            Button_OK.Enabled = vGefunden AndAlso vSlot > -1
            Button_Nachbuchen.Enabled = vGefunden AndAlso Not WAZaktiv
            If vGefunden Then
                ' Example: 10:00 to 11:30 shows "90 Minuten".
                Label_Hinweis.Text = "Gruppe " & pKursID.ToString("000") & " - " & (TE.Value - TS.Value).TotalMinutes.ToString & " Minuten"
            Else
                Label_Hinweis.Text = "Die Gruppe " & pKursID.ToString("000") & " ist in der Datenbank nicht vorhanden."
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads description, preparation, follow-up, number of persons and the 60 participants of the
    ''' group pID. False when there is no such row.
    ''' </summary>
    Friend Function GruppeLesen(pID As Integer) As Boolean

        ' The grid always has 60 numbered rows, even when the group is missing, so every
        ' participant row exists for reading and saving.
        dgv_Teilnehmer.Rows.Clear()
        For i As Integer = 1 To 60
            dgv_Teilnehmer.Rows.Add(i.ToString, "", "")
        Next
        TextBox_Beschreibung.Text = ""
        NumericUpDown1.Value = 0
        NumericUpDown2.Value = 0
        NumericUpDown3.Value = 0
        vBeschreibung_Org = ""
        ' The defaults "0" equal what Val(...).ToString gives for an empty column, so a missing
        ' row and an empty row give the same originals.
        vVorbereitung_Org = "0"
        vNachbereitung_Org = "0"

        Dim vGefunden As Boolean = False
        Dim vConnection = newSQLconnection()
        Dim vCommand = newSQLcommand()
        vCommand.Connection = vConnection
        vCommand.CommandText = "SELECT * FROM flexkcgruppentermine WHERE id=@id"
        vCommand.Parameters.AddWithValue("@id", pID)
        Dim vReader = vCommand.ExecuteReader()
        If vReader.Read() Then
            vGefunden = True
            vBeschreibung_Org = vReader("Beschreibung").ToString
            ' Val followed by ToString normalises the stored text; for example, "15 min" gives
            ' "15" and an empty column gives "0".
            vVorbereitung_Org = Val(vReader("Vorbereitung").ToString).ToString
            vNachbereitung_Org = Val(vReader("Nachbereitung").ToString).ToString
            TextBox_Beschreibung.Text = vBeschreibung_Org
            ' The value is capped at the control's Maximum, because NumericUpDown throws when
            ' Value is set above it.
            NumericUpDown1.Value = Math.Min(NumericUpDown1.Maximum, CDec(Val(vVorbereitung_Org)))
            NumericUpDown2.Value = Math.Min(NumericUpDown2.Maximum, CDec(Val(vNachbereitung_Org)))
            NumericUpDown3.Value = Math.Min(NumericUpDown3.Maximum, CDec(Val(vReader("Personenanzahl").ToString)))
            For i As Integer = 1 To 60
                ' Columns T1..T60 and N1..N60 fill cells 1 and 2 of rows 0..59.
                dgv_Teilnehmer.Rows(i - 1).Cells(1).Value = vReader("T" & i.ToString).ToString
                dgv_Teilnehmer.Rows(i - 1).Cells(2).Value = vReader("N" & i.ToString).ToString
            Next
        End If
        vReader.Close()
        vCommand.Dispose()
        vConnection.Close()
        vConnection.Dispose()
        Return vGefunden

    End Function

    Private Async Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click

        ' The end must lie strictly after the start and within vMin..vMax. Example: in window
        ' 08:00–12:00, the times 11:00–12:15 are rejected.
        If TE.Value <= TS.Value OrElse TS.Value < vMin OrElse TE.Value > vMax Then
            MessageBox.Show("Die gewählte Zeit ist ungültig!" & vbNewLine &
                            "Bitte prüfen und korrigieren Sie die Zeiten.",
                            "Zeitbereich fehlerhaft", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' EndEdit commits a cell still being edited, so the save reads the text the user just
        ' typed.
        dgv_Teilnehmer.EndEdit()

        ' Row 0: the appointment as read, row 1: as edited.
        ' 0 label, 1 code, 2 start, 3 minutes, 4 end, 5 description, 6 preparation, 7 follow-up.
        Dim vKalenderSatz(1, 7) As String
        vKalenderSatz(0, 0) = vT_Org
        vKalenderSatz(0, 1) = vN_Org
        vKalenderSatz(0, 2) = vTS_Org.ToString("HH:mm")
        ' The duration is whole minutes between end and start; row 1 below computes it the same
        ' way from the pickers.
        vKalenderSatz(0, 3) = CInt((vTE_Org - vTS_Org).TotalMinutes).ToString
        vKalenderSatz(0, 4) = vTE_Org.ToString("HH:mm")
        vKalenderSatz(0, 5) = vBeschreibung_Org
        vKalenderSatz(0, 6) = vVorbereitung_Org
        vKalenderSatz(0, 7) = vNachbereitung_Org
        vKalenderSatz(1, 0) = Trim(Bezeichnung.Text)
        vKalenderSatz(1, 1) = Trim(Rezeptcode.Text)
        vKalenderSatz(1, 2) = TS.Value.ToString("HH:mm")
        vKalenderSatz(1, 3) = CInt((TE.Value - TS.Value).TotalMinutes).ToString
        vKalenderSatz(1, 4) = TE.Value.ToString("HH:mm")
        vKalenderSatz(1, 5) = TextBox_Beschreibung.Text
        vKalenderSatz(1, 6) = NumericUpDown1.Value.ToString
        vKalenderSatz(1, 7) = NumericUpDown2.Value.ToString

        Button_OK.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' The save cuts the marked entry, so the mark must point at this group appointment.
        If Form_TerminDetailsEinzeltermin.TerminSuchen(pWochentag, pBehandlerIndex, vT_Org, vN_Org, vTS_Org) > -1 Then
            ' The date passed is monDatum plus the weekday index, and a False result only shows a
            ' warning.
            If Not Await TerminDetailsGruppe_DetailsSpeichern(monDatum.AddDays(pWochentag).Date, pBehandlerIndex, vKalenderSatz) Then
                MessageBox.Show("Der Gruppentermin konnte nicht gespeichert werden.", Application.ProductName & " - Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show("Der Gruppentermin wurde im Kalender nicht gefunden (zwischenzeitlich geändert?).", Application.ProductName & " - Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Me.Cursor = Cursors.Default
        Button_OK.Enabled = True

        ' The dialog closes with OK after a failed save or a missing slot as well.
        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Books a copy of this group (with its participants) at the date, time and duration that the
    ''' edit panel holds, for the therapist of the marked appointment.
    ''' </summary>
    Private Async Sub Button_Nachbuchen_Click(sender As Object, e As EventArgs) Handles Button_Nachbuchen.Click

        ' Date, time and duration come from the edit panel, not from this dialog's pickers; the
        ' panel's label gets the group label only when it is empty.
        With Kalenderblatt.UserControl3_Editierfeld1
            If MessageBox.Show("Eine Kopie der Gruppe '" & Bezeichnung.Text & "' (mit den Teilnehmenden) wird am " & .Datum_Neu.Value.ToString("dd.MM.yyyy") & " um " & .TS_Neu.Value.ToString("HH:mm") &
                               " (" & .TD_Neu.Text & " Minuten, Einstellung im Editierfeld) gebucht." & vbNewLine & vbNewLine & "Fortfahren?",
                               Application.ProductName & " - Gruppe nachbuchen", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
            If Trim(.T_Neu.Text) = "" Then .T_Neu.Text = Bezeichnung.Text
        End With

        Me.Cursor = Cursors.WaitCursor
        ' Only the group id is passed; the time is taken from the edit panel checked above.
        Await GruppeNachbuchen(pKursID)
        Me.Cursor = Cursors.Default

        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Form_TerminDetailsGruppe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' As in the other dialogs, every close sets vTastensperre.
        vTastensperre = True
    End Sub

End Class
