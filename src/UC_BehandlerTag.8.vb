' Context-menu handlers and a key handler for one practitioner's day in the appointment grid. They
' confirm early booking, open the appointment search prefiltered to this day and practitioner,
' show master data modally, and move the grid selection upward on Enter. Option Compare Text makes
' InStr below case-insensitive.
Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    ' hat nichts mit der Auswahl zu tun
    Private Sub ToolStripMenuItem_Fruehtermin_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Fruehtermin.Click

        ' Only OK calls FruehterminZulassen; Cancel leaves the day unchanged.
        If MessageBox.Show("Soll die Frühbuchung für diesen Tag aktiviert werden? Das kann nur durch Leeren des gesamten Tages wieder zurückgenommen werden!",
                           "Frühbuchung zulassen - Sicherheitsabfrage", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then

            FruehterminZulassen()

        End If

    End Sub

    Private Sub TerminlisteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminlisteToolStripMenuItem.Click
        ' Day row and practitioner index come from the last digit of the ancestor's and this
        ' control's names, minus one; a name ending "3" gives index 2.
        Dim vRow As Integer = Val(sRight((Me.Parent.Parent.Parent).Parent.Name, 1)) - 1
        Dim vBe As Integer = Val(sRight(Me.Name, 1)) - 1
        ' Day offset from today: if monDatum is two days ahead and vRow is 2, Tagesnummer is 4.
        Dim Tagesnummer As Integer = (monDatum - Today).TotalDays + vRow
        Dim vForm As Boolean

        ' bereits geöffnet?
        vForm = False
        ' Any open form whose name contains the search form's name counts as already open, so it
        ' is only brought forward and keeps its existing filter.
        For i = 1 To Application.OpenForms.Count Step 1
            If InStr(Application.OpenForms.Item(i - 1).Name, "Form3_Terminsuche") <> 0 Then vForm = True
        Next
        If vForm = True Then
            Form3_Terminsuche.BringToFront()
        Else    ' Formular neu öffnen
            ' Start and end day of the filter are both this day, so the search covers exactly one
            ' day.
            Form3_Terminsuche.Suchfilter = Tagesnummer.ToString & ";" & Tagesnummer.ToString & ";;egal;FREI;enthält nicht;25;egal;" &
                Matchcode(Behandler(vBe))
            ' With WAZaktiv the title shows the weekday name instead of a calendar date.
            If WAZaktiv Then
                Form3_Terminsuche.Text = "Terminsuche - " & monDatum.AddDays(vRow).ToString("dddd") & " - " & Matchcode(Behandler(vBe))
            Else
                Form3_Terminsuche.Text = "Terminsuche - " & monDatum.AddDays(vRow).ToString("dd.MM.yyyy") & " - " & Matchcode(Behandler(vBe))
            End If

            Form3_Terminsuche.Show()
        End If
    End Sub

    Private Sub TerminstammdatenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminstammdatenToolStripMenuItem.Click

        Form_Stammdatenansicht.StartPosition = FormStartPosition.CenterParent
        Form_Stammdatenansicht.ShowDialog()

    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

        If e.KeyCode = Keys.Enter Then ' Enter nach unten
            ' Enter moves one row up and records the row it left in vRowEnter; on row 0 the
            ' selection stays there and vRowEnter becomes 0.
            If sender.CurrentRow.Index > 0 Then
                vRowEnter = sender.CurrentRow.Index 'gleich für Wiederholung
                sender.CurrentCell = sender.rows(sender.CurrentRow.Index - 1).Cells(0)
            Else    ' in erste Zeile, auf letzte Zeile springen
                sender.CurrentCell = sender.rows(0).cells(0)
                vRowEnter = 0
            End If
        End If

    End Sub

    Private Sub PatientenIDAnTheraPiSendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PatientenIDAnTheraPiSendenToolStripMenuItem.Click

        SocketTP_patID_setzen(0, False)

    End Sub

End Class
