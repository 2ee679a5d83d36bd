Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the program's one Terminfolge window. Switching TopMost on and straight off brings it
    ''' to the front once without keeping it above other windows.
    ''' </summary>
    Private Sub TerminfolgeAnlegenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminfolgeAnlegenToolStripMenuItem.Click
        Try
            frm_TerminfolgeAktiv = True
            frm_Terminfolge.Show()
            ' Load makes the proposals only at the first Show; a later Show makes them for the marked slot.
            If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then frm_Terminfolge.Terminfolge_Vorschlagslisten_initialisieren()
            frm_Terminfolge.TopMost = True
            frm_Terminfolge.TopMost = False
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the marked appointment as the only row into the appointment list and shows the slip,
    ''' as the "Terminzettel" button of Form_ZeitbereichTextFestlegen does.
    ''' </summary>
    Private Sub TerminzettelAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminzettelAnzeigenToolStripMenuItem.Click
        Try
            If markierterTermin(0) < 0 OrElse markierterTermin(1) < 0 OrElse markierterTermin(2) < 0 Then
                MessageBox.Show("Bitte zuerst einen Termin im Kalenderblatt markieren.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim vKalender As Object
            If WAZaktiv Then
                vKalender = KalenderWAZ
            Else
                vKalender = Kalender
            End If
            Dim vIndex As Integer = KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2))
            ' Datum
            Terminlistenfeld(0, 1) = monDatum.AddDays(markierterTermin(0)).ToString("dd.MM.yyyy")
            ' Start
            Terminlistenfeld(1, 1) = Convert.ToDateTime(vKalender(markierterTermin(0), markierterTermin(1), vIndex, 2)).ToString("HH:mm")
            ' Dauer
            Terminlistenfeld(4, 1) = Val(vKalender(markierterTermin(0), markierterTermin(1), vIndex, 3)).ToString
            ' Ende
            Terminlistenfeld(5, 1) = Convert.ToDateTime(vKalender(markierterTermin(0), markierterTermin(1), vIndex, 4)).ToString("HH:mm")
            ' Behandler
            Terminlistenfeld(6, 1) = Matchcode(CInt(Behandler(markierterTermin(1))))
            ' PatName
            Terminlistenfeld(2, 1) = vKalender(markierterTermin(0), markierterTermin(1), vIndex, 0)
            ' Rezeptcode
            Terminlistenfeld(3, 1) = vKalender(markierterTermin(0), markierterTermin(1), vIndex, 1)
            TerminlisteCount = 1
            Terminliste.Show()
            Terminliste.Select()
            Terminliste.Button2_Reload.PerformClick()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

End Class
