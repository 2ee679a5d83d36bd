' Handles week navigation and the context-menu actions for a selected calendar entry on this form.
' The week buttons move monDatum by seven days and redraw the calendar through DatumAnzeigen. The
' cut and free-time handlers read the selection from markierterTermin (day offset, column, row)
' and ask the user to confirm. They then run Termin_ausschneiden or Termin_Freizeit and redraw.
' The paste handler passes the selection to the matching day-column control and clicks that
' control's own paste menu item.
Imports System.Data.SqlClient
Imports Vadavo.NEscPos
Imports FastColoredTextBoxNS
Imports INIFileParser
Imports System.Drawing.Printing
Imports System.Diagnostics.Eventing

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    Private Async Sub Button_Woche_left_Click(sender As Object, e As EventArgs) Handles Button_Woche_left.Click
        ' Going back seven days keeps the same weekday position, and the view only changes once
        ' DatumAnzeigen runs.
        monDatum = DateAdd("d", -7, monDatum)
        Await DatumAnzeigen()
    End Sub

    Private Async Sub TerminAusschneidenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminAusschneidenToolStripMenuItem.Click
        Try
            ' markierterTermin holds the day offset from monDatum, the column index and the row
            ' index; -1 in the day slot means nothing is selected, so the handler does nothing.
            If Not markierterTermin(0) = -1 Then
                Dim TerminDatum As String = Nothing
                If WAZaktiv = True Then
                    ' With WAZaktiv the entry comes from KalenderWAZ instead of Kalender, and the
                    ' prompt shows only the weekday name, not a full date.
                    TerminDatum = DateAdd("d", markierterTermin(0), monDatum).ToString("dddd")

                    ' KalenderIndexErmitteln turns day, column and row into the entry index; field
                    ' 0 is shown as the entry text and field 2 as its time. Nothing is removed
                    ' unless the user presses OK.
                    If MessageBox.Show("Der Kalendereintrag '" & KalenderWAZ(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & TerminDatum & " um " & KalenderWAZ(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird gelöscht." & Environment.NewLine &
                        Environment.NewLine &
                        "Sind Sie sicher?", "Sicherheitsabfrage - Termin ausschneiden", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor

                        ' The redraw waits until the cut has finished, so the refreshed view no
                        ' longer shows the entry.
                        Await Termin_ausschneiden()

                        Await DatumAnzeigen()
                        Cursor = Cursors.Default
                    End If

                Else
                    ' The offset is added in days: an offset of 2 gives the date two days after
                    ' monDatum, formatted as day.month.year.
                    TerminDatum = DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy")

                    If MessageBox.Show("Der Kalendereintrag '" & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & TerminDatum & " um " & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird gelöscht." & Environment.NewLine &
                        Environment.NewLine &
                        "Sind Sie sicher?", "Sicherheitsabfrage - Termin ausschneiden", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor

                        Await Termin_ausschneiden()

                        Await DatumAnzeigen()
                        Cursor = Cursors.Default
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any failure while reading the entry or cutting it is logged and shown as an error
            ' box instead of escaping the event handler.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Async Sub TerminLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminLöschenToolStripMenuItem.Click
        Try
            ' Same selection check and confirmation flow as the cut handler, but the confirmed
            ' action turns the entry into free time.
            If Not markierterTermin(0) = -1 Then
                Dim TerminDatum As String = Nothing
                If WAZaktiv = True Then
                    TerminDatum = DateAdd("d", markierterTermin(0), monDatum).ToString("dddd")

                    If MessageBox.Show("Der Kalendereintrag '" & KalenderWAZ(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & TerminDatum & " um " & KalenderWAZ(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird zu Freizeit." & Environment.NewLine &
                        Environment.NewLine &
                        "Sind Sie sicher?", "Sicherheitsabfrage - Termin Freizeit", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor

                        Termin_Freizeit()

                        Await DatumAnzeigen()
                        Cursor = Cursors.Default
                    End If

                Else
                    TerminDatum = DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy")

                    If MessageBox.Show("Der Kalendereintrag '" & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & TerminDatum & " um " & Kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 2) & " wird zu Freizeit." & Environment.NewLine &
                        Environment.NewLine &
                        "Sind Sie sicher?", "Sicherheitsabfrage - Termin Freizeit", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor

                        Termin_Freizeit()

                        Await DatumAnzeigen()
                        Cursor = Cursors.Default
                    End If

                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Async Sub TerminEinfügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminEinfügenToolStripMenuItem.Click
        If Not markierterTermin(0) = -1 Then
            ' Pasting goes ahead only when vStatusMarkierung is at least 2 and vSperreRechteAktiv
            ' is True; otherwise the click is ignored.
            If vStatusMarkierung >= 2 And vSperreRechteAktiv = True Then
                ' This also rejects negative offsets other than -1, so only values from 0 upward
                ' reach the seven-element control array below.
                If markierterTermin(0) > -1 Then
                    Dim [CDate] = markierterTermin(0)
                    Dim CBehandler = markierterTermin(1)

                    ' The seven day controls are listed in display order, so the day offset
                    ' indexes them directly; because the array is typed Object, the members used
                    ' below are resolved at run time.
                    Dim Controls() As Object = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
                    ' The seven column controls of the chosen day, indexed by markierterTermin(1).
                    Dim CDataGridView() As Object = {Controls(markierterTermin(0)).UC_BehandlerTag1, Controls(markierterTermin(0)).UC_BehandlerTag2, Controls(markierterTermin(0)).UC_BehandlerTag3, Controls(markierterTermin(0)).UC_BehandlerTag4, Controls(markierterTermin(0)).UC_BehandlerTag5, Controls(markierterTermin(0)).UC_BehandlerTag6, Controls(markierterTermin(0)).UC_BehandlerTag7}

                    ' The row is selected and vRowDGV is set before the click, so the column
                    ' control's paste item finds the target row already chosen.
                    CDataGridView(CBehandler).DataGridView1.Rows(markierterTermin(2)).Selected = True
                    CDataGridView(CBehandler).vRowDGV = markierterTermin(2)
                    ' The paste itself runs inside the column control; this handler only routes
                    ' the click to it.
                    CDataGridView(CBehandler).ContextMenu2_TerminEinfuegen.PerformClick()
                End If
            End If
        End If
    End Sub

    Private Async Sub Button_Woche_right_Click(sender As Object, e As EventArgs) Handles Button_Woche_right.Click
        ' Moves forward one week, mirroring the left button.
        monDatum = DateAdd("d", 7, monDatum)
        Await DatumAnzeigen()
    End Sub

End Class
