' Context-menu and triangle-menu handlers for a day view, all acting on the entry held in
' markierterTermin. Element 0 is a day offset added to monDatum, element 1 a row, and element 2
' goes with both into KalenderIndexErmitteln to find the entry's slot. Each handler does its
' operation, redraws through DatumAnzeigen and sets vTastensperre to True. vStatusMarkierung
' carries the paste state between clicks, and WAZaktiv switches between the two calendar arrays
' and between weekday and date labels.
Imports System.Runtime.CompilerServices
Imports Wochenplan.SQLiteLibrary

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

#Region "Kontextmenu im DGV"
    Private Async Sub ContextMenu2_TerminEinfuegen_Click(sender As Object, e As EventArgs) Handles ContextMenu2_TerminEinfuegen.Click
        ' In mode 2 the block is pasted with False, and the Yes/No answer decides whether mode 2
        ' stays so the same marked block can be pasted again elsewhere. Mode 3 pastes once with
        ' True and always resets to 0. Any other mode pastes nothing.
        If vStatusMarkierung = 2 Then
            Await TerminBlockEinfuegen(markierterTermin(0), markierterTermin(1), vRowDGV, False)
            If MessageBox.Show("Wollen Sie die kopierten Daten noch weiter kopieren (Ja) " & "oder ist das kopieren abgeschlossen (Nein)?", "Termin(e) kopieren abschließen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) =
                DialogResult.Yes Then
                vStatusMarkierung = 2
            Else
                vStatusMarkierung = 0
            End If
        ElseIf vStatusMarkierung = 3 Then
            Await TerminBlockEinfuegen(markierterTermin(0), markierterTermin(1), vRowDGV, True)
            vStatusMarkierung = 0
        End If
        ' Set on every path, even when no paste mode matched.
        vTastensperre = True
    End Sub

    Private Async Sub ContextMenu_TerminAusschneiden_Click(sender As Object, e As EventArgs) Handles ContextMenu_TerminAusschneiden.Click
        Try
            Dim vKalender, vBelegteTermine As Object
            ' vKalender is indexed late-bound with four indices: day offset, row, slot from
            ' KalenderIndexErmitteln, and field. Field 0 is shown as the entry's text and field 2
            ' as the time after "um".
            If WAZaktiv = True Then
                vKalender = KalenderWAZ
                vBelegteTermine = BelegteTermineWAZ
            Else
                vKalender = Kalender
                vBelegteTermine = BelegteTermine
            End If

            Dim vTag As String
            ' With WAZaktiv only the weekday name is shown; otherwise the full date. For example,
            ' markierterTermin(0) = 2 gives the day two days after monDatum, such as "Mittwoch" or
            ' "dd.MM.yyyy".
            If WAZaktiv = True Then
                vTag = DateAdd("d", markierterTermin(0), monDatum).ToString("dddd")
            Else
                vTag = DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy")
            End If

            If MessageBox.Show("Der Kalendereintrag '" & vKalender(markierterTermin(0), markierterTermin(1),
                                      KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " &
                                      vTag & " um " & vKalender(markierterTermin(0), markierterTermin(1),
                                      KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird gelöscht." & vbNewLine & vbNewLine & "Sind Sie sicher?",
                    "Sicherheitsabfrage - Termin ausschneiden", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) =
                DialogResult.OK Then
                ' Termin_ausschneiden is awaited before DatumAnzeigen so the redraw reads the
                ' calendar after the entry is removed.
                Cursor = Cursors.WaitCursor
                Await Termin_ausschneiden()
                Await DatumAnzeigen()
                Cursor = Cursors.Default
            End If

            ' Set whether the user chose OK or Cancel, but not reached when an exception is
            ' logged.
            vTastensperre = True

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Async Sub ContextMenu_TerminFreizeit_Click(sender As Object, e As EventArgs) Handles ContextMenu_TerminFreizeit.Click
        Try
            Dim vKalender, vBelegteTermine As Object
            If WAZaktiv = True Then
                vKalender = KalenderWAZ
                vBelegteTermine = BelegteTermineWAZ
            Else
                vKalender = Kalender
                vBelegteTermine = BelegteTermine
            End If

            Dim vTag As String
            If WAZaktiv = True Then
                vTag = DateAdd("d", markierterTermin(0), monDatum).ToString("dddd")
            Else
                vTag = DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy")
            End If

            ' Same confirmation as cutting, except the message says the entry becomes leisure time
            ' instead of being deleted.
            If MessageBox.Show("Der Kalendereintrag '" & vKalender(markierterTermin(0), markierterTermin(1),
                                      KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " &
                                      vTag & " um " & vKalender(markierterTermin(0), markierterTermin(1),
                                      KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird zu Freizeit." & vbNewLine & vbNewLine & "Sind Sie sicher?",
                    "Sicherheitsabfrage - Termin Freizeit", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) =
                DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Termin_Freizeit()
                Await DatumAnzeigen()
                Cursor = Cursors.Default
            End If
            vTastensperre = True

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

#Region "Klickevents der rechts haengenden Dreiecke"
    ''' <summary>
    ''' Shifts the marked entry, then redraws; unlike the context-menu handlers, there is no Try
    ''' block here.
    ''' </summary>
    Private Async Sub NachObenSchiebenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NachObenSchiebenToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Termin_nachObenSchieben()
        Await DatumAnzeigen()
        Cursor = Cursors.Default
        vTastensperre = True
    End Sub

    Private Async Sub NachUntenSchiebentauschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NachUntenSchiebentauschenToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Termin_nachUntenSchiebenTauschen()
        Await DatumAnzeigen()
        Cursor = Cursors.Default
        vTastensperre = True
    End Sub
#End Region

End Class
