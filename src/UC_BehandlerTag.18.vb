Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Attached and detached only with AddHandler/RemoveHandler (EreignisEin/EreignisStop,
    ''' TerminBlockBildenDragDrop). Writes the selection to Kalenderblatt.lblStatus1 as
    ''' "Uhrzeit / Intervall / Wochentag-Datum / Behandler / Spalte / Spaltenindex / Blockindex /
    ''' Fortsatz" (first and last selected row, read back by the merge) and puts the selected entry
    ''' into the edit panel: a booked entry with its values as _Org, available time as a new entry
    ''' over the selected rows.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs)
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim NI As Integer = CInt(Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1))) - 1
            Dim MI As Integer = CInt(Val(sRight(Me.Name, 1))) - 1
            If NI < 0 OrElse NI > 6 OrElse MI < 0 OrElse MI > 6 Then Exit Sub

            Dim vErste As Integer = Integer.MaxValue
            Dim vLetzte As Integer = -1
            For Each vZeile As DataGridViewRow In DataGridView1.SelectedRows
                vErste = Math.Min(vErste, vZeile.Index)
                vLetzte = Math.Max(vLetzte, vZeile.Index)
            Next

            Dim vStatusErste() As String = CType(TerminStatusErmitteln(CShort(NI), CShort(MI), CShort(vErste)), String())
            Dim vStatusLetzte() As String = CType(TerminStatusErmitteln(CShort(NI), CShort(MI), CShort(vLetzte)), String())
            Dim vVon As Integer = Math.Max(ZeitInMinuten(vStatusErste(2)), 0)
            Dim vBis As Integer = Math.Max(ZeitInMinuten(vStatusLetzte(2)), 0) + CInt(Val(vStatusLetzte(12)))
            If vBis < vVon Then vBis = vVon
            Dim vDatum As Date = monDatum.AddDays(NI).Date
            Dim vDatumText As String = If(WAZaktiv, vDatum.ToString("dddd"), vDatum.ToString("ddd dd.MM.yyyy"))
            ' Marking a slot takes the lock of its therapist day; the context menu and the edit
            ' panel read the result (vSperreRechteAktiv, "neu anlegen").
            dbLock(MI.ToString, vDatum.ToString("dd.MM.yyyy"), -1)

            Kalenderblatt.lblStatus1.Text = MinutenZuZeit(vVon, False) & " - " & MinutenZuZeit(vBis, False) & " / " &
                                            (vBis - vVon).ToString & " Minuten / " &
                                            vDatumText & " / " &
                                            Matchcode(Behandler(MI)) & " / " &
                                            "Spalte " & (MI + 1).ToString & " / " &
                                            vErste.ToString & " / " &
                                            vLetzte.ToString & " / " &
                                            (vLetzte - vErste + 1).ToString & " Zeilen"

            ' Edit panel
            Dim vKalender As Object = If(WAZaktiv, CObj(KalenderWAZ), CObj(Kalender))
            Dim vSlot As Integer = CInt(Val(vStatusErste(1)))
            If vStatusErste(0) = "" Then Exit Sub
            ' The series window (Terminfolge) starts from the marked therapist and day.
            Behandler(7) = Behandler(MI)
            If vStatusErste(0) = "1" Then
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(MI), vDatum,
                                    vDatum.AddMinutes(vVon), CShort(vBis - vVon), vDatum.AddMinutes(vBis), True)
                Kalenderblatt.UserControl3_Editierfeld1.Datum_Org = vDatum.ToString("dd.MM.yyyy")
            Else
                Dim vT As String = Trim(vKalender(NI, MI, vSlot, 0) & "")
                Dim vN As String = Trim(vKalender(NI, MI, vSlot, 1) & "")
                Dim vTS As Date = vDatum.AddMinutes(Math.Max(ZeitInMinuten(vStatusErste(15)), 0))
                Dim vTD As Short = CShort(Val(vStatusErste(3)))
                EditierfelderSetzen(vT, vN, Behandler(MI), vDatum, vTS, vTD, vTS.AddMinutes(vTD),
                                    vT, vN, Behandler(MI), vDatum, vTS, vTD, vTS.AddMinutes(vTD), False)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
