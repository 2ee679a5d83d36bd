' Runs the main calendar form's menu actions and its startup sequence. Startup checks for another
' running instance, sets up logging, reads the institution, client and user from the registry,
' loads settings and the database, then builds and shows the calendar. After that it signs the
' user in, either from a "-U:" command-line argument or through the login dialog. Option Compare
' Text makes the string comparisons here with = and > case-insensitive.
Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

#Region "Angepasste Allgemeine Funktionen der Form"

#Region "MENÜ, Symbolleisten und globale Einstellungen, Programmart, alles was global die Symbolleisten angeht"
    ''' <summary>
    ''' Shows the login dialog modally, then rebuilds the form and redraws the date for whoever is
    ''' now signed in. Any exception is passed to ErrorLogging instead of being raised.
    ''' </summary>
    Private Async Sub AnmeldenAbmeldenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnmeldenAbmeldenToolStripMenuItem.Click
        Try
            Form5_Anmelden.ShowDialog()
            Form1NeuAufbauen()
            Await DatumAnzeigen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Async Sub BehandlerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BehandlerToolStripMenuItem.Click
        ' Nothing is refreshed unless the dialog returns OK. On OK, global values are reread
        ' before the form is rebuilt, so the calendar and the appointment-sequence lists see the
        ' changed data.
        If Form6_Behandler_bearbeiten.ShowDialog() = DialogResult.OK Then
            GlobaleVariablenLesen(Nothing)
            Form1NeuAufbauen()
            Await KalenderAnzeigen(-100, True, False)
            frm_Terminfolge.VerfuegbarkeitslisteAktualisieren()
            frm_Terminfolge.Terminfolge_Vorschlagslisten_initialisieren()
            frm_Terminfolge.Liste_SortierenUndSichern()
        End If
    End Sub


    Private Async Sub AktualisierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AktualisierenToolStripMenuItem.Click
        ' Startup also runs this handler through PerformClick after a user has been resolved.
        Form1NeuAufbauen()
        KalenderAnzeigen(-100, True, False)
    End Sub
#End Region

    Public Async Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' After a restart, waits 2.5 seconds before going on, then clears and saves the flag so
        ' the next normal start does not wait.
        If My.Settings.Restart = True Then
            Await Task.Delay(2500)
            My.Settings.Restart = False
            My.Settings.Save()
        End If

        ' A True result closes the application before logging or settings are touched.
        If AppPrevInstance(False, Not My.Application.CommandLineArgs.Contains("-multistart"), My.Application.CommandLineArgs.Contains("-multistart")) Then
            Application.Exit()
            Exit Sub
        End If

        InitLogging()

        ArchiveLogging()

        '===============================================================
        '================Suche nach Sonderpfaden========================
        '===============================================================
        If My.Application.CommandLineArgs.Count = 0 Then
            ' Registry values are read only when there are no command-line arguments, and they are
            ' taken only if exactly three are returned.
            Dim RegistryRückgabe As String() = CType(sucheTPwindow(), String())
            If RegistryRückgabe.Length = 3 Then
                vIKbezeichnung = RegistryRückgabe(0)
                vMandant = RegistryRückgabe(1)
                UserAktiv = RegistryRückgabe(2)
            End If
        End If
        '---Tritt hier dann ein, um immer die aktuellste Funktion zu haben---
        checkUpdate(False)
        '-Wenn mit Konfig-File gestartet, dann Pfade anpassen und nicht die im Klinik-"Mandant"-Modus-------------------------
        Call MandantBestimmen(True)
        ' Settings must be loaded and global values read before the database version check and the
        ' defaults that depend on them.
        SQLloadSettings()
        GlobaleVariablenLesen(Nothing)
        Call checkDBversion()
        Call SQLdefault()
        Call Form1NeuAufbauen()
        Call UserControl3_Editierfeld1.Anpassung()
        monDatum = Now
        Await DatumAnzeigen()
        UserControl3_Editierfeld1.Datum_Neu.Value = Today
        ' The wait indicator is hidden and the startup flag cleared only after the first date
        ' display has finished.
        Me.bitte_warten.Visible = False
        ProgrammstartAktiv = False

        '-START---Ablauf objektorientiert---
        If UserAktiv > "" AndAlso Not UserAktiv = "SYSTEM" Then
            UserLevelAktiv = sucheTPuser(UserAktiv)
            My.Forms.Kalenderblatt.Text = Application.ProductName.ToString & " --> [" & vIKbezeichnung & "] --> [" & UserAktiv & "]"
        End If
        If UserLevelAktiv Is Nothing Then
            For i As Integer = 1 To My.Application.CommandLineArgs.Count
                ' The quoted form takes the text after "-U:'" and drops the closing quote. For
                ' example, -U:'abc' is 8 characters long and gives "abc". It is tested before the
                ' plain "-U:" branch, which would also match.
                If sLeft(My.Application.CommandLineArgs.Item(i - 1), 4) = "-U:'" Then
                    Form5_Anmelden.Show()
                    Form5_Anmelden.TextBox1.Text = sLeft(sRight(My.Application.CommandLineArgs.Item(i - 1), Len(My.Application.CommandLineArgs.Item(i - 1)) - 4), Len(My.Application.CommandLineArgs.Item(i - 1)) - 5)
                    Form5_Anmelden.Button1.PerformClick()
                    AktualisierenToolStripMenuItem.PerformClick()

                ElseIf sLeft(My.Application.CommandLineArgs.Item(i - 1), 3) = "-U:" Then
                    Form5_Anmelden.Show()
                    Form5_Anmelden.TextBox1.Text = tpEntschluesseln(sRight(My.Application.CommandLineArgs.Item(i - 1), Len(My.Application.CommandLineArgs.Item(i - 1)) - 3), False)
                    Form5_Anmelden.Button1.PerformClick()
                    AktualisierenToolStripMenuItem.PerformClick()
                End If
            Next
            ' If no argument gave a valid login, the login dialog opens.
            If Not Form5_Anmelden.Userlevel(0) Then AnmeldenAbmeldenToolStripMenuItem.PerformClick()
        Else
            AktualisierenToolStripMenuItem.PerformClick()
        End If
        '-ENDE---Ablauf objektorientiert---
    End Sub

#End Region
End Class
