Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

#Region "Terminsuche"
    ''' <summary>
    ''' The nine preset searches of the menu "Terminsuche", as Suchfilter of Form3_Terminsuche
    ''' (from-day;to-day;time;time operator;text;text operator;minutes;duration operator;therapist).
    ''' The menu captions (Kalenderblatt.resx) name the same searches.
    ''' </summary>
    Friend Shared ReadOnly TerminsucheVorgaben() As String = {
        "0;0;;egal;;ist leer;25;egal;alle",             ' 1 verfügbare Zeiten heute
        "1;1;;egal;;ist leer;25;egal;alle",             ' 2 verfügbare Zeiten morgen
        "0;7;;egal;;ist leer;25;egal;alle",             ' 3 verfügbare Zeiten der nächsten 7 Tage
        "0;7;12:00;bis;;ist leer;25;egal;alle",         ' 4 ... vormittags
        "0;7;12:00;ab;;ist leer;25;egal;alle",          ' 5 ... nachmittags
        "0;14;;egal;;ist leer;30;mindestens;alle",      ' 6 ab 30 Minuten, 14 Tage
        "0;28;;egal;;ist leer;60;mindestens;alle",      ' 7 ab 60 Minuten, 28 Tage
        "0;0;;egal;FREI;enthält nicht;25;egal;alle",    ' 8 alle Termine heute
        "1;1;;egal;FREI;enthält nicht;25;egal;alle"}    ' 9 alle Termine morgen

    Private Sub Terminsuche_Click(sender As Object, e As EventArgs) Handles Terminsuche1.Click, Terminsuche2.Click, Terminsuche3.Click,
            Terminsuche4.Click, Terminsuche5.Click, Terminsuche6.Click, Terminsuche7.Click, Terminsuche8.Click, Terminsuche9.Click
        Try
            ' Terminsuche1 ... Terminsuche9: the last character of the name is the preset number.
            Dim vNr As Integer = CInt(Val(sRight(sender.Name, 1)))
            ' An open search window takes the new preset (its Suchfilter searches again at once).
            Form3_Terminsuche.Text = "Terminsuche - " & sender.Text
            Form3_Terminsuche.Suchfilter = TerminsucheVorgaben(vNr - 1)
            Form3_Terminsuche.Show()
            Form3_Terminsuche.BringToFront()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Hidden shortcut: the column search ("Terminliste") of the marked therapist column.
    ''' </summary>
    Private Sub TerminSuchenHotkeyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminSuchenHotkeyToolStripMenuItem.Click
        If markierterTermin(0) > -1 And markierterTermin(0) < 7 And markierterTermin(1) > -1 And markierterTermin(1) < 7 Then
            ' Typed, because the context item is Friend (late binding finds only Public members).
            Dim vTage() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
            Dim vTag As UC_KalenderTag = vTage(markierterTermin(0))
            Dim vSpalten() As UC_BehandlerTag = {vTag.UC_BehandlerTag1, vTag.UC_BehandlerTag2, vTag.UC_BehandlerTag3, vTag.UC_BehandlerTag4, vTag.UC_BehandlerTag5, vTag.UC_BehandlerTag6, vTag.UC_BehandlerTag7}
            vSpalten(markierterTermin(1)).TerminlisteToolStripMenuItem.PerformClick()
        End If
    End Sub
#End Region

End Class
