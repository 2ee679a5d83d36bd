' Handles the context-menu command that confirms a marked appointment directly as a treatment. The
' click handler reads the marked slot from markierterTermin, checks the database lock, fills
' Form_TerminBestaetigen from the calendar array and shows it as a dialog. Only when the dialog
' returns OK does it load the edit fields, await Termin_neuAnlegen and refresh the calendar sheet
' by clicking its refresh menu item.
Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl


    Private Async Sub ToolStripMenuItem_BehandlungDirekt_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_BehandlungDirekt.Click


        '## Vorsorglich als Termin neu anlegen
        Dim _Kalender As Object, _BelegteTermine As Object
        If WAZaktiv Then
            _Kalender = KalenderWAZ : _BelegteTermine = BelegteTermineWAZ
        Else
            _Kalender = Kalender : _BelegteTermine = BelegteTermine
        End If
        ' In work-time mode the command returns here, so everything below only works with Kalender
        ' and BelegteTermine.
        If WAZaktiv Then Exit Sub
        ' A value of -1 in the selection means no appointment is chosen, and the command ends
        ' before the lock check.
        If markierterTermin(0) = -1 Or markierterTermin(2) = -1 Or markierterTermin(2) = -1 Then Exit Sub

        Dim _Tag = markierterTermin(0)
        Dim _Zeile = markierterTermin(1)

        ' When dbLock returns false, the user sees which day is blocked; the date is monDatum plus
        ' the day offset, e.g. _Tag 2 gives the date two days after monDatum.
        If Not dbLock("", "", -1) Then
            MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren." & vbNewLine & vbNewLine &
                            Kalenderblatt.lblStatus_Termin.Text & vbNewLine &
                            "Datum, Behandler: " & monDatum.AddDays(_Tag).ToString("ddd dd.MM.yyyy"),
                            "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        '## Formular "Behandlung bestätgen aufrufen und Daten übergeben"
        Dim _Index = CInt(KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)))
        Form_TerminBestaetigen.Rezept = _Kalender(_Tag, _Zeile, _Index, 1)
        Form_TerminBestaetigen.Behandlungsdatum = monDatum.AddDays(_Tag)
        Form_TerminBestaetigen.Behandlerindex = _Zeile
        Form_TerminBestaetigen.Patient = _Kalender(_Tag, _Zeile, _Index, 0)
        Form_TerminBestaetigen.Sichtbarkeit = False
        ' If the dialog is cancelled, nothing is written and the calendar stays as it was.
        If Form_TerminBestaetigen.ShowDialog <> DialogResult.OK Then Exit Sub

        ' The stored values are passed twice, and the second group differs from the first only in
        ' the patient taken back from the dialog.
        EditierfelderSetzen(_Kalender(_Tag, _Zeile, _Index, 0), _Kalender(_Tag, _Zeile, _Index, 1),
                            Behandler(_Zeile), monDatum.AddDays(_Tag), Convert.ToDateTime(_Kalender(_Tag, _Zeile, _Index, 2)), Val(_Kalender(_Tag, _Zeile, _Index, 3)),
                            Convert.ToDateTime(_Kalender(_Tag, _Zeile, _Index, 4)),
                            Form_TerminBestaetigen.Patient, _Kalender(_Tag, _Zeile, _Index, 1),
                            Behandler(_Zeile), monDatum.AddDays(_Tag), Convert.ToDateTime(_Kalender(_Tag, _Zeile, _Index, 2)), Val(_Kalender(_Tag, _Zeile, _Index, 3)),
                            Convert.ToDateTime(_Kalender(_Tag, _Zeile, _Index, 4)), False)


        '## Terminübertragung via _Datenbank

        Await Termin_neuAnlegen("Behandlung bestätigen (per Context und Dialog)", False, False)

        '## Aktualysoerung
        Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()

    End Sub
End Class
