' Context-menu actions for one practitioner's day in the calendar grid. Each action reads an
' appointment from a four-dimensional calendar array indexed by day, practitioner, slot and field.
' It picks the WAZ array when WAZaktiv is set and the regular array otherwise. It then passes the
' old and new values to EditierfelderSetzen, saves them with Termin_neuAnlegen, and refreshes the
' calendar sheet.
Partial Public Class UC_BehandlerTag
    Inherits UserControl

    ''' <summary>
    ''' Einstellungen so setzen, dass der Frühtermin ausgeweitet wird (es fehlt eine Tagesscheibe am Anfang).
    ''' Damit wird ein WAZ-Termin technisch zum Frühtermin 
    ''' </summary>
    Public Async Sub FruehterminZulassen()

        ' The day index comes from the last character of the name of the fourth ancestor control,
        ' minus one, so a name ending in "3" gives day 2; a non-digit character gives -1.
        Dim T As Int32 = Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1
        ' The practitioner index is read from this control's own name in the same one-character
        ' way.
        Dim Beh As Int32 = Val(sRight(Me.Name, 1)) - 1
        Dim objKal As Object, objKalZeit As Object

        If WAZaktiv Then
            objKal = KalenderWAZ
            objKalZeit = BelegteTermineWAZ
        Else
            objKal = Kalender
            objKalZeit = BelegteTermine
        End If

        Dim anfangszeit As String
        ' The first set flag wins, and the day starts at 07:00 when neither flag is set.
        If vTagesbeginn(0) Then
            anfangszeit = "05:00"
        ElseIf vTagesbeginn(1) Then
            anfangszeit = "06:00"
        Else
            anfangszeit = "07:00"
        End If

        ' The start of slot 0 is kept before the first save, so the free block added afterwards
        ' ends where the first appointment began.
        Dim parentStartzeit As String = objKal(T, Beh, 0, 2)
        ' Slot 0 keeps its end and is stretched back to the day start: with a start of 06:00 and
        ' an end of 09:30, the new duration is 210 minutes.
        EditierfelderSetzen(objKal(T, Beh, 0, 0), objKal(T, Beh, 0, 1), Behandler(Beh), monDatum.AddDays(T), Convert.ToDateTime(objKal(T, Beh, 0, 2)), Val(objKal(T, Beh, 0, 3)), Convert.ToDateTime(objKal(T, Beh, 0, 4)), objKal(T, Beh, 0, 0), objKal(T, Beh, 0, 1), Behandler(Beh), monDatum.AddDays(T), Convert.ToDateTime(anfangszeit), (Convert.ToDateTime(objKal(T, Beh, 0, 4)) - Convert.ToDateTime(anfangszeit)).TotalMinutes, Convert.ToDateTime(objKal(T, Beh, 0, 4)), False)
        Await Termin_neuAnlegen("Frühtermin zulassen (Ersttermin ausweiten)", True, True)

        ' The gap is marked "@FREI" with an empty first field: with a day start of 06:00 and a
        ' former start of 08:00, it runs 120 minutes, from 06:00 to 08:00.
        EditierfelderSetzen(objKal(T, Beh, 0, 0), objKal(T, Beh, 0, 1), Behandler(Beh), monDatum.AddDays(T), Convert.ToDateTime(objKal(T, Beh, 0, 2)), Val(objKal(T, Beh, 0, 3)), Convert.ToDateTime(objKal(T, Beh, 0, 4)), "", "@FREI", Behandler(Beh), monDatum.AddDays(T), Convert.ToDateTime(anfangszeit), (Convert.ToDateTime(parentStartzeit) - Convert.ToDateTime(anfangszeit)).TotalMinutes, Convert.ToDateTime(parentStartzeit), False)
        Await Termin_neuAnlegen("Frühtermin zulassen (@FREI setzen)", False, True)
        ' Refreshes the view by triggering the calendar sheet's own refresh menu item.
        Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
    End Sub

    Private Async Sub GesamtenTagLöschenWirdFreizeitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GesamtenTagLöschenWirdFreizeitToolStripMenuItem.Click

        Try
            Dim ZeitspannenName As String
            If WAZaktiv Then
                ' The label shows the weekday when WAZ is active and the full date otherwise;
                ' markierterTermin(0) is the day offset from monDatum.
                ZeitspannenName = DateAdd("d", markierterTermin(0), monDatum).ToString("dddd")
            Else
                ZeitspannenName = DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy")
            End If

            ' Any answer other than OK leaves the day unchanged.
            If MessageBox.Show("Alle Kalendereinträge am " & ZeitspannenName & " von " & Matchcode(Behandler(markierterTermin(1))) & " werden zu Freizeit." & vbNewLine & vbNewLine & "Sind Sie sicher?", "Sicherheitsabfrage - Termin Freizeit", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Behandlertag_Freizeit()
            Await DatumAnzeigen()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Async Sub ToolStripMenuItem_BehandeltDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_BehandeltDialog.Click

        Dim objKal As Object
        Dim BelegteTermineWAZTemp As Object
        If WAZaktiv Then
            objKal = KalenderWAZ
            BelegteTermineWAZTemp = BelegteTermineWAZ
        Else
            objKal = Kalender
            BelegteTermineWAZTemp = BelegteTermine
        End If

        Dim T As Int32, ET As Int32, KET As Int32
        If WAZaktiv Then Exit Sub
        ' A value of -1 in any of the three selection indices means nothing is selected, so the
        ' action does nothing.
        If (markierterTermin(0) = -1) Or (markierterTermin(1) = -1) Or (markierterTermin(2) = -1) Then Exit Sub

        T = markierterTermin(0)
        ET = markierterTermin(1)

        ' When dbLock reports the day as locked, the user is told why and nothing is edited.
        If Not WAZaktiv AndAlso Not dbLock("", "", -1) Then
            MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren." & vbNewLine & vbNewLine & Kalenderblatt.lblStatus_Termin.Text & vbNewLine & "Datum, Behandler: " & monDatum.AddDays(T).ToString("ddd dd.MM.yyyy"), "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Turns the selected position into the slot index used in the calendar array.
        KET = KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2))

        Form_TerminBestaetigen.Rezept = objKal(T, ET, KET, 1)
        Form_TerminBestaetigen.Behandlungsdatum = monDatum.AddDays(T)
        Form_TerminBestaetigen.Behandlerindex = ET
        Form_TerminBestaetigen.Patient = objKal(T, ET, KET, 0)
        Form_TerminBestaetigen.Sichtbarkeit = True
        ' Cancelling the dialog ends the action without saving anything.
        If Form_TerminBestaetigen.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Old and new values are the same except the first field, which takes the patient value
        ' returned by the dialog.
        EditierfelderSetzen(objKal(T, ET, KET, 0),
                            objKal(T, ET, KET, 1),
                            Behandler(ET),
                            monDatum.AddDays(T),
                            Convert.ToDateTime(objKal(T, ET, KET, 2)),
                            Val(objKal(T, ET, KET, 3)),
                            Convert.ToDateTime(objKal(T, ET, KET, 4)),
                            Form_TerminBestaetigen.Patient,
                            objKal(T, ET, KET, 1),
                            Behandler(ET),
                            monDatum.AddDays(T),
                            Convert.ToDateTime(objKal(T, ET, KET, 2)),
                            Val(objKal(T, ET, KET, 3)),
                            Convert.ToDateTime(objKal(T, ET, KET, 4)),
                            False)

        Await Termin_neuAnlegen("Behandlung bestätigen (per Context und Dialog)", False, False)
        Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
    End Sub

End Class
