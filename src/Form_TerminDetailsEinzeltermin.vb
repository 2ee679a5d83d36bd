Option Compare Text

''' <summary>
''' Details of one booked appointment. The caller sets ZeitgrenzenSetzen, Bezeichnung, Rezeptcode,
''' Wochentag and BehandlerIndex and refreshes the calendar afterwards; the dialog writes its
''' changes itself (cut, then write the changed entry, as the edit panel does).
''' </summary>
Public Class Form_TerminDetailsEinzeltermin

    Private pWochentag As Integer
    Public WriteOnly Property Wochentag() As Integer
        Set(ByVal value As Integer)
            pWochentag = value
        End Set
    End Property

    Private pBehandlerIndex As Integer
    Public WriteOnly Property BehandlerIndex() As Integer
        Set(ByVal value As Integer)
            pBehandlerIndex = value
        End Set
    End Property

    ' Zeitgrenzen und Originalwerte
    Private vTSmin, vTEmax As Date
    Private vTS_Org, vTE_Org As Date
    Private vT_Org, vN_Org As String
    Private vSlot As Integer = -1

    ''' <summary>
    ''' pTSmin/pTEmax: earliest start and latest end "HH:mm"; pTS/pTE: the appointment's start and
    ''' end. May be called twice (the first appointment of a day widens the lower limit).
    ''' </summary>
    Friend Sub ZeitgrenzenSetzen(pTSmin As String, pTEmax As String, pTS As String, pTE As String)
        vTSmin = Uhrzeit(pTSmin)
        vTEmax = Uhrzeit(pTEmax)
        vTS_Org = Uhrzeit(pTS)
        vTE_Org = Uhrzeit(pTE)
        PickerSetzen()
    End Sub

    ''' <summary>"HH:mm" or "HH:mm:ss" as a time of today (DateTimePicker needs a real date).</summary>
    Friend Shared Function Uhrzeit(pZeit As Object) As Date
        Return Today.Add(Convert.ToDateTime(pZeit).TimeOfDay)
    End Function

    Private Sub PickerSetzen()
        ' The limits are widened before the values are set, otherwise limits left over from an
        ' earlier call could reject the new values; then they are narrowed to the allowed window.
        Dim vMin As Date = If(vTS_Org < vTSmin, vTS_Org, vTSmin)
        Dim vMax As Date = If(vTE_Org > vTEmax, vTE_Org, vTEmax)
        If vMax < vMin Then vMax = vMin
        For Each vPicker As DateTimePicker In {TS, TE}
            vPicker.MinDate = DateTimePicker.MinimumDateTime
            vPicker.MaxDate = DateTimePicker.MaximumDateTime
        Next
        TS.Value = vTS_Org
        TE.Value = vTE_Org
        TS.MinDate = vMin
        TS.MaxDate = vMax
        TE.MinDate = vMin
        TE.MaxDate = vMax
        HinweisAnzeigen()
    End Sub

    ''' <summary>
    ''' The dialog is one shared instance, so the original values are taken each time it is shown.
    ''' </summary>
    Private Sub Form_TerminDetailsEinzeltermin_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Try
            vT_Org = Bezeichnung.Text
            vN_Org = Rezeptcode.Text
            vSlot = TerminSuchen(pWochentag, pBehandlerIndex, vT_Org, vN_Org, vTS_Org)
            If vSlot > -1 Then
                ' The entry's own times, in case the row clicked was a later row of the entry.
                Dim vKal As Object = If(WAZaktiv, CObj(KalenderWAZ), CObj(Kalender))
                vTS_Org = Uhrzeit(vKal(pWochentag, pBehandlerIndex, vSlot, 2))
                vTE_Org = Uhrzeit(vKal(pWochentag, pBehandlerIndex, vSlot, 4))
                PickerSetzen()
            End If
            Button_Tauschen.Visible = Not WAZaktiv
            Button_OK.Enabled = vSlot > -1
            Bezeichnung.Select()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Slot of the entry with text pT and code pN that contains pZeit in column (pTag, pBehandler);
    ''' -1 when there is none. markierterTermin is pointed at a grid row of that slot, because
    ''' Termin_ausschneiden cuts the marked entry.
    ''' </summary>
    Friend Shared Function TerminSuchen(pTag As Integer, pBehandler As Integer, pT As String, pN As String, pZeit As Date) As Integer
        Dim vKal As Object = If(WAZaktiv, CObj(KalenderWAZ), CObj(Kalender))
        Dim vZeit As String = pZeit.ToString("HH:mm")
        Dim vSlot As Integer = -1
        For i As Integer = 0 To datenMaxTermine - 1
            Dim vTS As String = Trim(vKal(pTag, pBehandler, i, 2))
            Dim vTE As String = Trim(vKal(pTag, pBehandler, i, 4))
            If vTS = "" Then Continue For
            If Trim(vKal(pTag, pBehandler, i, 0)) = Trim(pT) AndAlso Trim(vKal(pTag, pBehandler, i, 1)) = Trim(pN) AndAlso
               Microsoft.VisualBasic.Left(vTS, 5) <= vZeit AndAlso (vTE = "" OrElse vZeit < Microsoft.VisualBasic.Left(vTE, 5) OrElse Microsoft.VisualBasic.Left(vTS, 5) = vZeit) Then
                vSlot = i
                Exit For
            End If
        Next
        If vSlot = -1 Then Return -1

        ' Keep the marked row when it already belongs to this slot.
        If markierterTermin(0) = pTag AndAlso markierterTermin(1) = pBehandler AndAlso markierterTermin(2) > -1 AndAlso
           KalenderIndexErmitteln(pTag, pBehandler, markierterTermin(2)) = vSlot Then
            Return vSlot
        End If
        For vRow As Integer = 0 To 999
            Dim vIndex As Integer = KalenderIndexErmitteln(pTag, pBehandler, vRow)
            If vIndex = vSlot Then
                markierterTermin = {pTag, pBehandler, vRow}
                Return vSlot
            End If
            If vIndex > vSlot Then Exit For
        Next
        Return -1
    End Function

    Private Async Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click

        If TE.Value <= TS.Value OrElse TS.Value < TS.MinDate OrElse TE.Value > TE.MaxDate Then
            MessageBox.Show("Die gewählte Zeit ist ungültig!" & vbNewLine &
                            "Bitte prüfen und korrigieren Sie die Zeiten.",
                            "Zeitbereich fehlerhaft", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Nothing changed: nothing is written.
        If Bezeichnung.Text = vT_Org AndAlso Rezeptcode.Text = vN_Org AndAlso
           TS.Value.ToString("HH:mm") = vTS_Org.ToString("HH:mm") AndAlso TE.Value.ToString("HH:mm") = vTE_Org.ToString("HH:mm") Then
            DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        Button_OK.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Await DetailsSpeichern(pWochentag, pBehandlerIndex, vT_Org, vN_Org, vTS_Org, vTE_Org,
                                   Bezeichnung.Text, Rezeptcode.Text, TS.Value, TE.Value)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
        Button_OK.Enabled = True

        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Writes the changed entry: the marked entry is cut (becomes available), then the new values
    ''' are written with the old ones as _Org. If the new entry cannot be written, the old entry is
    ''' written back. Returns True when the new entry was written.
    ''' </summary>
    Friend Shared Async Function DetailsSpeichern(pTag As Integer, pBehandlerIndex As Integer,
                                                  pT_Org As String, pN_Org As String, pTS_Org As Date, pTE_Org As Date,
                                                  pT_Neu As String, pN_Neu As String, pTS_Neu As Date, pTE_Neu As Date) As Task(Of Boolean)

        Dim vDatum As Date = monDatum.AddDays(pTag).Date
        Dim vMitTimer As Boolean = Kalenderblatt.Timer_Aktualisieren.Enabled
        Dim vErgebnis As Boolean = False

        ' No reload of the week while the entry is cut and written again.
        Kalenderblatt.Timer_Aktualisieren.Stop()
        If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()

        If TerminSuchen(pTag, pBehandlerIndex, pT_Org, pN_Org, pTS_Org) > -1 AndAlso Await Termin_ausschneiden() Then

            EditierfelderSetzen(pT_Org, pN_Org, Behandler(pBehandlerIndex), vDatum, pTS_Org, CShort((pTE_Org - pTS_Org).TotalMinutes), pTE_Org,
                                Trim(pT_Neu), Trim(pN_Neu), Behandler(pBehandlerIndex), vDatum, pTS_Neu, CShort((pTE_Neu - pTS_Neu).TotalMinutes), pTE_Neu, False)
            vErgebnis = Await Termin_neuAnlegen("Termin ändern (Details)", True, True)

            If Not vErgebnis Then
                ' Rückgängig: das ausgeschnittene Original wieder eintragen.
                EditierfelderSetzen(Nothing, Nothing, 0, Date.MinValue, Date.MinValue, 0, Date.MinValue,
                                    pT_Org, pN_Org, Behandler(pBehandlerIndex), vDatum, pTS_Org, CShort((pTE_Org - pTS_Org).TotalMinutes), pTE_Org, True)
                Await Termin_neuAnlegen("Termin ändern rückgängig", False, True)
            ElseIf vAutoZusammenfassen Then
                Try
                    Await BlockbildungVerfuegbar(pTag, pBehandlerIndex)
                Catch ex As Exception
                    ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        Await DatumAnzeigen()
        If vMitTimer Then Kalenderblatt.Timer_Aktualisieren.Start()
        Return vErgebnis

    End Function

    Private Sub ButtonNamenSuchen_Click(sender As Object, e As EventArgs) Handles ButtonNamenSuchen.Click
        Dim NameersetzungForm As New Form_Patientenauswahl
        NameersetzungForm.defaultPatName = Bezeichnung.Text
        NameersetzungForm.defaultRezeptcode = Rezeptcode.Text
        If NameersetzungForm.ShowDialog = DialogResult.OK Then
            Bezeichnung.Text = NameersetzungForm.ReturnT
            Rezeptcode.Text = NameersetzungForm.ReturnN
        End If
    End Sub

    ''' <summary>
    ''' Hands this appointment to the swap dialog as appointment 1; the second one is picked by
    ''' clicking it in the calendar while that dialog is open.
    ''' </summary>
    Private Sub Button_Tauschen_Click(sender As Object, e As EventArgs) Handles Button_Tauschen.Click
        Form_TerminTauschenEinzeltermin.BehandlerIndex = pBehandlerIndex
        Form_TerminTauschenEinzeltermin.Wochentag = pWochentag
        Form_TerminTauschenEinzeltermin.TS = vTS_Org
        Form_TerminTauschenEinzeltermin.TE = vTE_Org
        Form_TerminTauschenEinzeltermin.T = vT_Org
        Form_TerminTauschenEinzeltermin.N = vN_Org
        DialogResult = DialogResult.Cancel
        Me.Close()
        Form_TerminTauschenEinzeltermin.Show()
    End Sub

    Private Sub TS_ValueChanged(sender As Object, e As EventArgs) Handles TS.ValueChanged, TE.ValueChanged
        HinweisAnzeigen()
    End Sub

    Private Sub HinweisAnzeigen()
        Label_Hinweis.Text = "Dauer: " & (TE.Value - TS.Value).TotalMinutes.ToString & " Minuten" & vbNewLine &
                             "(" & TS.MinDate.ToString("HH:mm") & " - " & TE.MaxDate.ToString("HH:mm") & ")"
    End Sub

    Private Sub Form_TerminDetailsEinzeltermin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        vTastensperre = True
    End Sub

End Class
