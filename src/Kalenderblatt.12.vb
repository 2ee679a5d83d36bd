Option Compare Text

''' <summary>
''' Menü ⚙ (Ansicht, Schriftarten, Farbe, Datenbank, Logdaten, Update, Thera-Pi, Rezeptcodes,
''' Einrichtungsassistent) sowie Info und Hilfe.
''' </summary>
Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of day columns shown from the first day on (⚙ › Fensterbreite), kept in
    ''' wochenplan_lokal.ini [ANSICHT] SichtbareSpalten; 0 = not read yet.
    ''' </summary>
    Friend vSichtbareSpalten As Integer = 0
    ' True while the menu marks and combo texts are set from the current values, so the
    ' SelectedIndexChanged handlers neither save nor redraw.
    Private vEinstellungenAnzeigen As Boolean = False

    ''' <summary>
    ''' The marks of the ⚙ menu follow the globals that GlobaleVariablenLesen loaded.
    ''' </summary>
    Private Sub ToolStripMenuItem1_DropDownOpening(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.DropDownOpening
        ' The flag is set before any mark or combo index changes, so the SelectedIndexChanged
        ' handlers that fire from these assignments return at once. It is cleared after the Try
        ' block, so it is cleared even when an error was logged.
        vEinstellungenAnzeigen = True
        Try
            DarstellungTabellenansichtToolStripMenuItem.Checked = vTabellenasicht
            DarstellungVerfügbareZeitenToolStripMenuItem.Checked = My.Settings.Kalender_AutoansichtAnfuegend
            ' The three items stand for a day start at 5, 6 and 7 o'clock and mirror the three
            ' entries of vTagesbeginn by index.
            UhrToolStripMenuItem_5.Checked = vTagesbeginn(0)
            UhrToolStripMenuItem_6.Checked = vTagesbeginn(1)
            UhrToolStripMenuItem_7.Checked = vTagesbeginn(2)
            ' Item i stands for i + 1 columns, so a stored 5 selects index 4. A value of 0 (not
            ' read yet) or one beyond the item count leaves the combo as it is.
            If vSichtbareSpalten > 0 AndAlso SichtbareSpalten.Items.Count >= vSichtbareSpalten Then SichtbareSpalten.SelectedIndex = vSichtbareSpalten - 1
            ' The index is set only when the combo holds that many items; otherwise the combo
            ' keeps its previous selection.
            If ToolStripComboBox_LogLevel.Items.Count > LogLevelIndex() Then ToolStripComboBox_LogLevel.SelectedIndex = LogLevelIndex()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        vEinstellungenAnzeigen = False
    End Sub

#Region "Ansicht"
    Private Async Sub DarstellungTabellenansichtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DarstellungTabellenansichtToolStripMenuItem.Click
        Try
            ' The global is toggled and the mark follows it by hand. The value is stored as "1" or
            ' "0" under the key Tabellenansicht for the next start.
            vTabellenasicht = Not vTabellenasicht
            DarstellungTabellenansichtToolStripMenuItem.Checked = vTabellenasicht
            AnsichtSpeichern("Tabellenansicht", If(vTabellenasicht, "1", "0"))
            ' -100 keeps the vertical scroll position, True reads the week from the database
            ' again, and False hides the panel while the grids are refilled.
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Async Sub DarstellungVerfügbareZeitenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DarstellungVerfügbareZeitenToolStripMenuItem.Click
        Try
            ' CheckOnClick has already flipped the mark.
            My.Settings.Kalender_AutoansichtAnfuegend = DarstellungVerfügbareZeitenToolStripMenuItem.Checked
            ' The setting is saved before the redraw, because KalenderAnzeigen reads
            ' Kalender_AutoansichtAnfuegend to decide whether available slots are split into rows
            ' of the booking raster.
            My.Settings.Save()
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub SichtbareSpalten_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SichtbareSpalten.SelectedIndexChanged
        ' The handler does nothing during startup, while the current values are being shown, or
        ' when no item is selected (index -1).
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen OrElse SichtbareSpalten.SelectedIndex < 0 Then Exit Sub
        Try
            ' Item i shows i + 1 day columns.
            vSichtbareSpalten = SichtbareSpalten.SelectedIndex + 1
            ' vSichtbareSpalten is set before SichtbareSpaltenAnwenden runs. That method reads the
            ' ini only when the value is 0, so the new choice is applied directly.
            AnsichtSpeichern("SichtbareSpalten", vSichtbareSpalten.ToString)
            SichtbareSpaltenAnwenden()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the first vSichtbareSpalten day columns and gives the others no width, then aligns
    ''' the day grids with the header columns.
    ''' </summary>
    Friend Sub SichtbareSpaltenAnwenden()
        If vSichtbareSpalten = 0 Then
            ' The ini value is read with the default "7". Val turns non-numeric text into 0, which
            ' the next line replaces with 7.
            vSichtbareSpalten = CInt(Val(iniLesen("wochenplan_lokal.ini", "ANSICHT", "SichtbareSpalten", False, "7")))
            ' Only 1 to 7 is accepted. For example, a stored "3" stays 3, while "9" or "0" becomes
            ' 7.
            If vSichtbareSpalten < 1 Or vSichtbareSpalten > 7 Then vSichtbareSpalten = 7
        End If
        Dim vKoepfe() As UC_KalenderHeader = {UC_KalenderHeader1, UC_KalenderHeader2, UC_KalenderHeader3, UC_KalenderHeader4, UC_KalenderHeader5, UC_KalenderHeader6, UC_KalenderHeader7}
        Dim vTage() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
        ' Panel2 is hidden while the column widths and visibilities change. It is shown again only
        ' after the day grids are aligned.
        SplitContainer2.Panel2.Visible = False
        ' A widened day (header click) is reset, as its width refers to all seven columns.
        vWochentagDetailansicht = -1
        ' ColumnStyles are addressed from 1 to 7, while the header and day arrays are 0-based,
        ' hence i - 1. With 5 shown columns, ColumnStyles 1 to 5 get vSpaltenbreite(0), and 6 and
        ' 7 get width 0 and are hidden.
        For i As Integer = 1 To 7
            vKoepfe(i - 1).Visible = (i <= vSichtbareSpalten)
            vTage(i - 1).Visible = (i <= vSichtbareSpalten)
            If i <= vSichtbareSpalten Then
                ' Every shown day gets the same width, vSpaltenbreite(0).
                TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(0)
            Else
                TableLayoutPanel1.ColumnStyles(i).Width = 0
            End If
        Next
        KalenderSpaltenAngleichen()
        SplitContainer2.Panel2.Visible = True
    End Sub

    Private Async Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' The designer sets the text from the setting while the program starts.
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen Then Exit Sub
        Try
            ' The combo text is stored as it stands. KalenderAnzeigen converts it with Val and
            ' uses 20 for anything below 2, so text such as "abc" gives rows 20 pixels high.
            My.Settings.Tabellenansicht_ZeilenHeight = ToolStripComboBox1.Text
            My.Settings.Save()
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Async Sub ToolStripComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen Then Exit Sub
        Try
            ' KalenderAnzeigen divides this value by 60 to get pixels per minute. "60" gives 1
            ' pixel per minute, so an hour is 60 pixels high. A value of 0 or non-numeric text
            ' falls back to 40 pixels per hour.
            My.Settings.Pixel_je_Stunde = ToolStripComboBox2.Text
            My.Settings.Save()
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' All three items share this handler; the sender decides which day start becomes the only one
    ''' set.
    ''' </summary>
    Private Async Sub UhrToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UhrToolStripMenuItem_5.Click, UhrToolStripMenuItem_6.Click, UhrToolStripMenuItem_7.Click
        Try
            ' Index 0, 1, 2 = day start at 5, 6, 7 o'clock; exactly one is set.
            Dim vUhr() As ToolStripMenuItem = {UhrToolStripMenuItem_5, UhrToolStripMenuItem_6, UhrToolStripMenuItem_7}
            For i As Integer = 0 To 2
                ' Only the entry whose item raised the click becomes True, and the others become
                ' False. This keeps the three choices exclusive, like a radio group.
                vTagesbeginn(i) = (vUhr(i) Is sender)
                vUhr(i).Checked = vTagesbeginn(i)
            Next
            ' The stored value is the hour. For example, clicking item _6 gives index 1, so "6" is
            ' saved, and KalenderAnzeigen then starts the axis at minute 6 × 60 = 360.
            AnsichtSpeichern("Tagesbeginn", (Array.IndexOf(vTagesbeginn, True) + 5).ToString)
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

#End Region

#Region "Schriftarten und Farbe"
    ''' <summary>Fonts of the appointments (Schriftart) and of the lists and headers (Schriftart_Merkliste).</summary>
    Private Async Sub SchriftartTermineListen_Click(sender As Object, e As EventArgs) Handles SchriftartTermineToolStripMenuItem.Click, SchriftartListenToolStripMenuItem.Click
        Try
            ' One handler serves both font items. The sender decides whether Schriftart or
            ' Schriftart_Merkliste is edited.
            Dim vTermine As Boolean = sender Is SchriftartTermineToolStripMenuItem
            FontDialog1.Font = If(vTermine, My.Settings.Schriftart, My.Settings.Schriftart_Merkliste)
            ' Cancel leaves the setting and the display unchanged.
            If FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            If vTermine Then My.Settings.Schriftart = FontDialog1.Font Else My.Settings.Schriftart_Merkliste = FontDialog1.Font
            My.Settings.Save()
            ' The clicked menu item itself shows the chosen font.
            CType(sender, ToolStripMenuItem).Font = FontDialog1.Font
            ' The fonts are pushed into the grids already loaded, the frame is rebuilt, and then
            ' the week is redrawn. TagZeichnen also sets Schriftart on each grid every time it
            ' draws.
            SchriftartenZuweisen(Me)
            Form1NeuAufbauen()
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub SchriftartDialogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SchriftartDialogToolStripMenuItem.Click
        Try
            FontDialog1.Font = My.Settings.Schriftart_Dialog
            If FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Dialogs bind their font to the setting or read it when they are created.
            My.Settings.Schriftart_Dialog = FontDialog1.Font
            My.Settings.Save()
            ' Only the menu item shows the new font here; the calendar grids are not redrawn,
            ' because they do not use this font.
            SchriftartDialogToolStripMenuItem.Font = My.Settings.Schriftart_Dialog
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub HintergrundfarbeToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles HintergrundfarbeToolStripMenuItem3.Click
        Try
            ' The dialog opens on the current setting. Cancel keeps it.
            ColorDialog1.Color = My.Settings.ColorDialog
            If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Dialogs bind their BackColor to the setting or read it when they are created.
            My.Settings.ColorDialog = ColorDialog1.Color
            My.Settings.Save()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' The grids take the fonts only in their Load handlers, so a changed font is assigned to
    ''' them again here: appointments (Schriftart), headers and time axis (Schriftart_Merkliste).
    ''' </summary>
    Private Sub SchriftartenZuweisen(pControl As Control)
        ' The walk recurses into every child after the type checks. Controls nested inside a
        ' matched user control are therefore reached as well, at any depth.
        For Each vControl As Control In pControl.Controls
            If TypeOf vControl Is UC_BehandlerTag Then
                CType(vControl, UC_BehandlerTag).DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart
            ElseIf TypeOf vControl Is UC_KalenderHeader Then
                Dim vKopf As UC_KalenderHeader = CType(vControl, UC_KalenderHeader)
                vKopf.DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart
                ' The header labels are sized from Schriftart_Merkliste: the weekday is 5 points
                ' larger and the date 3 points larger. A size-9 font gives 14 for the weekday and
                ' 12 for the date, in the same face and style.
                vKopf.lbl_Wochentag.Font = New Drawing.Font(My.Settings.Schriftart_Merkliste.Name, My.Settings.Schriftart_Merkliste.Size + 5, My.Settings.Schriftart_Merkliste.Style)
                vKopf.lbl_Datum.Font = New Drawing.Font(My.Settings.Schriftart_Merkliste.Name, My.Settings.Schriftart_Merkliste.Size + 3, My.Settings.Schriftart_Merkliste.Style)
            ElseIf TypeOf vControl Is UserControl5_Zeitachse Then
                ' The time axis takes Schriftart_Merkliste unchanged, unlike the header labels.
                CType(vControl, UserControl5_Zeitachse).DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart_Merkliste
            End If
            SchriftartenZuweisen(vControl)
        Next
    End Sub
#End Region

#Region "Datenbank, Logdaten, Update"
    Private Sub ToolStripComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox3.SelectedIndexChanged
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen Then Exit Sub
        Try
            ' "WAIT nnn": the last three digits times 500 ms are the wait for a database answer.
            My.Settings.ConnectionWait = ToolStripComboBox3.Text
            My.Settings.Save()
            ' The global is set from the saved setting, so it and the setting hold the same text.
            vConnectionWait = My.Settings.ConnectionWait
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub ToolStripComboBox_LogLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_LogLevel.SelectedIndexChanged
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen Then Exit Sub
        Try
            ' The items are the levels of cLogStufen in the same order (Aus … Ausführlich).
            LogLevelSetzen(ToolStripComboBox_LogLevel.SelectedIndex)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub ToolStripComboBox_Updatezyklus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox_Updatezyklus.SelectedIndexChanged
        If ProgrammstartAktiv OrElse vEinstellungenAnzeigen Then Exit Sub
        Try
            ' The combo text is stored as it stands.
            My.Settings.checkUpdate = ToolStripComboBox_Updatezyklus.Text
            My.Settings.Save()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub ToolStripMenuItem_UpdatecheckSofort_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_UpdatecheckSofort.Click
        Try
            checkUpdate(True)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

#Region "Thera-Pi"
    Private Async Sub RehaordnerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RehaordnerToolStripMenuItem.Click
        Try
            ' The folder dialog opens on the current TP_Pfad. Cancel keeps it.
            FolderBrowserDialog1.SelectedPath = My.Settings.TP_Pfad
            If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            My.Settings.TP_Pfad = FolderBrowserDialog1.SelectedPath
            ' The path is saved before MandantBestimmen runs, because that method follows TP_Pfad.
            My.Settings.Save()
            ' The ini files, templates and icons are read again from the new folder; the template
            ' path follows TP_Pfad through MandantBestimmen, as at the start.
            MandantBestimmen(True)
            ' The order matters: first the client and paths, then the globals from the ini files,
            ' then the frame built from those globals, and last the week is read and shown.
            GlobaleVariablenLesen(Nothing)
            Form1NeuAufbauen()
            Await DatumAnzeigen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the host's main window (title starting with "Thera-Pi", as sucheTPwindow looks for
    ''' it) to the front.
    ''' </summary>
    Private Sub TheraPiAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TheraPiAnzeigenToolStripMenuItem.Click
        Try
            ' Every running process is checked. The first one whose title matches is activated and
            ' ends the search.
            For Each vProzess As Process In Process.GetProcesses()
                Dim vTitel As String = ""
                Try
                    ' If the title cannot be read, vTitel stays empty. An empty title never
                    ' matches the prefix, so the loop goes on to the next process.
                    vTitel = vProzess.MainWindowTitle
                Catch exP As Exception
                    ' no access to this process
                End Try
                ' The prefix test ignores case, so a title starting with "THERA-PI" also matches.
                ' Processes without a main window have an empty title.
                If vTitel.StartsWith("Thera-Pi", StringComparison.OrdinalIgnoreCase) Then
                    ' Exit Sub ensures the message below appears only when no process matched.
                    AppActivate(vProzess.Id)
                    Exit Sub
                End If
            Next
            MessageBox.Show("Es ist kein Thera-Pi-Fenster geöffnet.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the codes of vTerminstatusString in wochenplan.ini [TERMINSTATUS], where
    ''' GlobaleVariablenLesen reads them; Abbrechen (an empty answer) at any step keeps all.
    ''' </summary>
    Private Async Sub ToolStripMenuItem_Rezeptcodes_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Rezeptcodes.Click
        Try
            ' Index in vTerminstatusString, key, question; (1) is not used.
            Dim vCodes(,) As String = {{"0", "Hausbesuch", "Rezeptcode-Endung für Hausbesuche:"},
                                       {"2", "Gruppe", "Rezeptcode-Endung für Gruppentermine (Funktion_nicht_verwenden schaltet Gruppen ab):"},
                                       {"3", "FahrtN", "Rezeptcode für Fahrten:"},
                                       {"4", "FahrtT", "Text für Fahrten:"},
                                       {"5", "FahrtMinuten", "Dauer einer Fahrt in Minuten:"}}
            ' All five answers are collected first and written only afterwards. Cancelling at the
            ' fourth question therefore writes nothing, not even the first three answers.
            Dim vNeu(4) As String
            For i As Integer = 0 To 4
                ' Each box shows the current value as its default. Trim makes an answer of only
                ' spaces count as Abbrechen. For example, row 2 asks for key FahrtN and shows
                ' vTerminstatusString(3).
                vNeu(i) = InputBox(vCodes(i, 2), "Rezeptcodes [" & vCodes(i, 1) & "]", vTerminstatusString(CInt(vCodes(i, 0)))).Trim
                If vNeu(i) = "" Then Exit Sub
            Next
            For i As Integer = 0 To 4
                ' The ini file and the in-memory array are updated together, so the running
                ' program uses the new codes without reading wochenplan.ini again.
                iniSchreiben("wochenplan.ini", "TERMINSTATUS", vCodes(i, 1), vNeu(i))
                vTerminstatusString(CInt(vCodes(i, 0))) = vNeu(i)
            Next
            ' Entering exactly "Funktion_nicht_verwenden" as the group code switches groups off.
            ' Form1NeuAufbauen then disables GruppentermineDefinieren, because it combines this
            ' flag with the user right.
            vGruppenVerwenden = vTerminstatusString(2) <> "Funktion_nicht_verwenden"
            Form1NeuAufbauen()
            Await KalenderAnzeigen(-100, True, False)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TheraPiMenüeintragUsertaskiniAnfügenToolStripMenuItem.Click
        Try
            ' The dialog opens modally and blocks the calendar until it closes.
            Form_UserTaskEintrag.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

#Region "Einrichtungsassistent, Info, Hilfe"
    Private Sub EinrichtungsassistentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EinrichtungsassistentToolStripMenuItem.Click
        Try
            ' Schritt 1: Datenbankverbindung aus rehajava.ini prüfen (ohne die laufende Verbindung zu ändern).
            If TestMYSQL(True) = 1 Then
                MessageBox.Show("Die Datenbankeinstellungen (rehajava.ini) sind in Ordnung.", "Einrichtungsassistent - Schritt 1 von 3", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Anything but Yes, including closing the box, ends the assistant before steps 2
                ' and 3.
                If MessageBox.Show("Die Datenbankeinstellungen (rehajava.ini) sind nicht vollständig oder die Datenbank ist nicht erreichbar." & vbNewLine & vbNewLine &
                                   "Trotzdem mit dem nächsten Schritt fortfahren?", "Einrichtungsassistent - Schritt 1 von 3", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub
            End If
            ' Schritt 2: Farbschemata (color.ini) mit den eingebauten Vorgaben anlegen.
            If MessageBox.Show("Die Farbschemata (color.ini) mit den Vorgaben des Programms anlegen?" & vbNewLine &
                               "Eine vorhandene color.ini wird dabei überschrieben.", "Einrichtungsassistent - Schritt 2 von 3", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Steps 2 and 3 are asked independently, so declining this one still leads to step
                ' 3.
                Copy_Color_ini()
            End If
            ' Schritt 3: Menüeintrag in Thera-Pi (usertask.ini).
            If MessageBox.Show("Einen Menüeintrag für den Wochenplan in Thera-Pi (usertask.ini) anlegen?", "Einrichtungsassistent - Schritt 3 von 3", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' This is the same dialog as the Thera-Pi menu entry for usertask.ini.
                Form_UserTaskEintrag.ShowDialog()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub InfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem.Click
        Try
            ' The message shows the product name and full version, then the COPYING and lizenzen
            ' resource texts, each separated by a blank line.
            MessageBox.Show(My.Application.Info.ProductName & " - Version " & My.Application.Info.Version.ToString & vbNewLine & vbNewLine &
                            My.Resources.COPYING & vbNewLine & vbNewLine &
                            My.Resources.lizenzen, "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the keyboard commands of the menu "Verborgene Kurzbefehle" and the header tip.
    ''' </summary>
    Private Sub HilfeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HilfeToolStripMenuItem.Click
        Try
            Dim vText As String = "Tastenbefehle:" & vbNewLine
            ' Only the drop-down items of "Verborgene Kurzbefehle" are listed, so a new shortcut
            ' appears in the help once it is added there.
            For Each vItem As ToolStripItem In VerborgeneKurzbefehleToolStripMenuItem.DropDownItems
                ' Separators and other non-menu items are skipped.
                If TypeOf vItem Is ToolStripMenuItem Then
                    Dim vMenue As ToolStripMenuItem = CType(vItem, ToolStripMenuItem)
                    Dim vTaste As String = vMenue.ShortcutKeyDisplayString
                    ' A display string set on the item takes precedence. Without one,
                    ' KeysConverter turns ShortcutKeys into its display text. Items with neither
                    ' show no key.
                    If vTaste = "" AndAlso vMenue.ShortcutKeys <> Keys.None Then vTaste = New KeysConverter().ConvertToString(vMenue.ShortcutKeys)
                    ' "&" is removed because it marks the access key in the item text. With Option
                    ' Compare Text, vTaste > "" is true for any non-empty key text.
                    vText &= vMenue.Text.Replace("&", "") & If(vTaste > "", ":  " & vTaste, "") & vbNewLine
                End If
            Next
            ' The tooltip of the first header's weekday label is appended as the header tip. It is
            ' read from that one label only.
            vText &= vbNewLine & ToolTip1.GetToolTip(UC_KalenderHeader1.lbl_Wochentag)
            MessageBox.Show(vText, "Hilfe - " & My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

End Class
