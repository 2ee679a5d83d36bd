Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

#Region "Datei-Menü: WAZ, Leeren, Kalenderjahr, Sperren, Buchungsliste, Beenden"

    ''' <summary>
    ''' Marks in the Datei menu which of the two views is on: the template week (WAZ) or the dated
    ''' calendar.
    ''' </summary>
    Private Sub WAZansichtMarkieren()
        WochenarbeitszeitDauertermineToolStripMenuItem.Checked = WAZaktiv
        TerminkalenderToolStripMenuItem.Checked = Not WAZaktiv
    End Sub

    Private Sub Kalenderblatt_WAZansicht_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WAZansichtMarkieren()
    End Sub

    Private Sub WAZuebertragen_Click(sender As Object, e As EventArgs) Handles WAZuebertragen.Click
        Try
            Form_WAZuebertragen.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the template week (pWAZ True: table masken with 45 entries per day, shown as the
    ''' current week whose day columns stand for the weekdays Monday to Sunday, ART 1..7) or back to
    ''' the dated calendar (table flexkc with 60 entries per day), marks the view in the Datei menu
    ''' and redraws.
    ''' </summary>
    Friend Async Function WAZansichtUmschalten(pWAZ As Boolean) As Task
        WAZaktiv = pWAZ
        If pWAZ Then
            datenTabelle = "masken"
            datenMaxTermine = 45
            monDatum = Today.AddDays(-DatumToIndexTag(Today, 0))
            ' No dated day is edited any more: in the template view dbLock releases this station's
            ' locks and sets the edit buttons by the user's rights (the template takes no locks).
            dbLock("", "", 0)
            Await WochenarbeitszeitLesen()
        Else
            datenTabelle = "flexkc"
            datenMaxTermine = 60
        End If
        WAZansichtMarkieren()
        Form1NeuAufbauen()
        Await DatumAnzeigen()
    End Function

    Private Async Sub WochenarbeitszeitDauertermineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WochenarbeitszeitDauertermineToolStripMenuItem.Click
        Try
            Await WAZansichtUmschalten(True)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Async Sub TerminkalenderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerminkalenderToolStripMenuItem.Click
        Try
            Await WAZansichtUmschalten(False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub WAZLeeren_Click(sender As Object, e As EventArgs) Handles WAZLeeren.Click
        Try
            Form_WAZ_Leeren.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub TerminkalenderLeeren_Click(sender As Object, e As EventArgs) Handles TerminkalenderLeeren.Click
        Try
            Form_Terminkalender_Leeren.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub NeuesLeeresKalenderjahrAnlegenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuesLeeresKalenderjahrAnlegenToolStripMenuItem.Click
        Try
            neuesKalenderjahrAnlegen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the locks of all workstations (dbLock asks first) and restarts the program, as the
    ''' question of dbLock announces. The restarted program waits for this one to end (My.Settings.Restart,
    ''' read in Form1_Shown).
    ''' </summary>
    Private Sub SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem.Click
        Dim vMarkierung() As Integer = markierterTermin
        Dim vWAZaktiv As Boolean = WAZaktiv
        Dim vTimer As Boolean = Timer_Aktualisieren.Enabled
        Try
            Timer_Aktualisieren.Stop()
            ' dbLock deletes all locks only outside the template view, and it answers False when a
            ' marked day is locked by another station even though all locks are deleted. Its answer
            ' then means only "confirmed", so neither may apply during the call.
            WAZaktiv = False
            markierterTermin = {-1, -1, -1}
            If dbLock("", "", 1) Then
                If bgw_WocheLesen.IsBusy Then bgw_WocheLesen.CancelAsync()
                My.Settings.Restart = True
                My.Settings.Save()
                Application.Restart()
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        ' Cancelled (or failed): everything stays as it was.
        WAZaktiv = vWAZaktiv
        markierterTermin = vMarkierung
        If vTimer Then Timer_Aktualisieren.Start()
    End Sub

    Private Sub ToolStripMenuItem_Buchungsliste_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Buchungsliste.Click
        Try
            frm_Buchungsliste.Show()
            frm_Buchungsliste.BringToFront()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the program after the locks this workstation holds are released, so no other station
    ''' stays blocked by them.
    ''' </summary>
    Private Sub ProgrammBeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProgrammBeendenToolStripMenuItem.Click
        Try
            Timer_Aktualisieren.Stop()
            If bgw_WocheLesen.IsBusy Then bgw_WocheLesen.CancelAsync()
            dbLock("", "", 0)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Application.Exit()
    End Sub

#End Region

End Class
