' Merges the appointments listed in the move dialog's grid into one new appointment. First it
' works out the target day from the first grid row and refreshes the display. Then it cuts out
' each listed appointment and adds up their lengths. Only when every cut reports 1 in
' MeinReturnInt does it fill the edit fields with the combined span and create the new
' appointment.
Option Compare Text

Partial Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    Private Async Function TerminMoveDelete() As Task
        Dim sek_differenz As Integer
        Dim naechstesDatum As Date

        ' An empty grid leaves nothing to move, so no date or appointment is touched.
        If Form_TerminblockVerschiebenDialogA.dgv1.Rows.Count <= 0 Then Exit Function

        If WAZaktiv = True Then

            ' Under Option Compare Text this weekday-name match ignores case; any name that
            ' matches none of Monday to Saturday of monDatum's week falls to Sunday.
            Select Case Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(0).Value
                Case monDatum.AddDays(0).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(0) 'Montag
                Case monDatum.AddDays(1).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(1) 'Dienstag
                Case monDatum.AddDays(2).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(2) 'Mittwoch
                Case monDatum.AddDays(3).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(3) 'Donnerstag
                Case monDatum.AddDays(4).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(4) 'Freitag
                Case monDatum.AddDays(5).ToString("dddd")
                    naechstesDatum = monDatum.AddDays(5) 'Samstag
                Case Else
                    naechstesDatum = monDatum.AddDays(6) 'Sonntag
            End Select
        Else
            ' Without WAZaktiv the cell holds a full date, which also becomes the displayed week's
            ' reference date.
            monDatum = Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(0).Value)
            naechstesDatum = Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(0).Value)
        End If

        Await DatumAnzeigen()

        ' Rows are cut from last to first, and the first failed cut stops the loop, leaving the
        ' remaining rows, including row 0, in place.
        For intI As Integer = (Form_TerminblockVerschiebenDialogA.dgv1.Rows.Count - 1) To 0 Step -1
            'Vor dem Kopieren Anfangs und Endzeit der markierten Termine in Array einlesen

            '{Startzeitpunkt, Endzeitpunkt, Durchschnitt Nummer Behandler}
            markierterTermin(0) = Val(Form_TerminblockVerschiebenDialogA.dgv1.Rows(intI).Cells(5).Value)
            markierterTermin(1) = Val(Form_TerminblockVerschiebenDialogA.dgv1.Rows(intI).Cells(6).Value)
            markierterTermin(2) = Val(Form_TerminblockVerschiebenDialogA.dgv1.Rows(intI).Cells(7).Value)
            'Alte Termin Löschen:

            Await Termin_ausschneiden()
            ' Cell 2 values are summed, e.g. 30 + 15 + 45 = 90.
            If MeinReturnInt = 1 Then sek_differenz += Val(Form_TerminblockVerschiebenDialogA.dgv1.Rows(intI).Cells(2).Value) Else Exit For

        Next

        If MeinReturnInt = 1 Then
            ' With a start of 09:00 in row 0 and a sum of 90, the new appointment runs 09:00 to
            ' 10:30, because the sum is added as minutes; the CShort conversion limits it to
            ' 32767.
            EditierfelderSetzen(Nothing, Nothing, 0, Date.MinValue, Date.MinValue, 0, Date.MinValue, "", "", Behandler(Convert.ToInt16(Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(6).Value)), naechstesDatum, Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(1).Value), CShort(sek_differenz), Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv1.Rows(0).Cells(1).Value).AddMinutes(sek_differenz), True)

            Await Termin_neuAnlegen("Termin verschieben/kopieren (löschen)", False, True)
        End If
    End Function

End Class
