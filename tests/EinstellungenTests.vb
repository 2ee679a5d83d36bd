Imports System.IO
Imports System.Text

' Templates, receipt printer and export, and the settings of the ⚙ menu,
' through the program's own forms and routines. Message boxes the code shows are answered by
' Meldungen, so no test waits for a click.
Public Class EinstellungenTests
    Implements IDisposable

    ''' <summary>
    ''' Run folder taken from the RUN environment variable, else a fixed path under /tmp. It holds
    ''' the printer capture file and the host folder "tp" with the ini files and templates that
    ''' several tests read.
    ''' </summary>
    Private Shared ReadOnly RunPfad As String = If(Environment.GetEnvironmentVariable("RUN"), "/tmp/wochenplan-run")
    ' Global state a test changes is put back afterwards, for the test classes that follow.
    Private ReadOnly mPfadLokal As String = vPfadLokal
    ''' <summary>
    ''' Both values are captured when xUnit creates the class for a test, which it does once per
    ''' test, so Dispose can restore exactly what that test changed.
    ''' </summary>
    Private ReadOnly mProgrammstart As Boolean = ProgrammstartAktiv

    ''' <summary>
    ''' Undoes what Hauptfenster changed. The workstation folder is deleted only when it was
    ''' replaced and its name carries the wp_opts_lokal_ prefix that Hauptfenster gives it, so the
    ''' folder that was active before the test is never removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If vPfadLokal <> mPfadLokal AndAlso vPfadLokal.Contains("wp_opts_lokal_") Then Directory.Delete(vPfadLokal, True)
        vPfadLokal = mPfadLokal
        ProgrammstartAktiv = mProgrammstart
    End Sub

    ''' <summary>
    ''' Answers every modal dialog (mostly message boxes) shown on the calling thread with pAntwort
    ''' and keeps title and text. The assembly's Dialogautomatik is told to leave them open
    ''' (Antwort None) meanwhile, so the answer and the text come from here.
    ''' </summary>
    Private Class Meldungen
        Implements IDisposable
        ''' <summary>
        ''' One "title: text" entry for each dialog the timer answered, in the order found. Tests
        ''' count these entries or search them for wording.
        ''' </summary>
        Public ReadOnly Texte As New List(Of String)
        ''' <summary>
        ''' A WinForms timer ticks on the thread that created it and keeps ticking inside a modal
        ''' dialog's message loop. So the handler runs while ShowDialog or MessageBox.Show is
        ''' blocking the test, looking again every 50 ms.
        ''' </summary>
        Private ReadOnly mTimer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Saved at construction, so Dispose puts the assembly-wide answer back exactly as it was,
        ''' whatever the test set.
        ''' </summary>
        Private ReadOnly mAutomatik As DialogResult = DialogautomatikAttribute.Antwort
        Public Sub New(pAntwort As DialogResult)
            ' None hands every dialog to this class; otherwise the assembly's automatic answer
            ' could close a box before the timer records its text.
            DialogautomatikAttribute.Antwort = DialogResult.None
            AddHandler mTimer.Tick,
                Sub()
                    ' A snapshot, because setting DialogResult closes the dialog and would change
                    ' OpenForms while it is being enumerated.
                    For Each vForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        ' Only modal forms are answered. A form a test opened with Show, such as
                        ' the editor or the printer setup dialog, stays open for the test.
                        If vForm.Modal Then
                            ' Mono draws a message box's text itself and keeps it in msgbox_text.
                            Dim vFeld = vForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            ' Where the private field does not exist, only the title is kept,
                            ' followed by ": ".
                            Texte.Add(vForm.Text & ": " & If(vFeld Is Nothing, "", CStr(vFeld.GetValue(vForm))))
                            ' Setting DialogResult on a modal form ends its modal loop, and
                            ' ShowDialog returns this value to the program's code.
                            vForm.DialogResult = pAntwort
                        End If
                    Next
                End Sub
            mTimer.Start()
        End Sub
        ''' <summary>
        ''' The timer stops before the answer is restored, so no tick can run after the assembly
        ''' takes dialogs over again.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Stop()
            mTimer.Dispose()
            DialogautomatikAttribute.Antwort = mAutomatik
        End Sub
    End Class

    ''' <summary>
    ''' Builds a fresh name in the temp folder with a 32-digit GUID, so tests never share a file.
    ''' The file itself is not created here, and each caller deletes it in Finally.
    ''' </summary>
    Private Shared Function TempDatei(pEndung As String) As String
        Return Path.Combine(Path.GetTempPath(), "wp_opts_" & Guid.NewGuid().ToString("N") & pEndung)
    End Function

#Region "Vorlagen, Belegdrucker, Export"

    ''' <summary>
    ''' Sets up the receipt printer for the network through its dialog, checks what is stored in
    ''' ESCPOS, then checks the bytes that the test print sends.
    ''' </summary>
    <Fact>
    Public Sub Belegdrucker_EinrichtenUndTestdruck_BytesKommenAmNetzwerkdruckerAn()
        Dim vDrucker As String = Path.Combine(RunPfad, "printer-net.bin")
        ' Port of the receiving process, from WP_PRINTER_PORT, else 9100.
        Dim vPort As String = If(Environment.GetEnvironmentVariable("WP_PRINTER_PORT"), "9100")
        Assert.True(File.Exists(vDrucker), "Stand-in printer not running: " & vDrucker)
        ' Earlier runs leave their bytes in the capture file, so only what follows this length is
        ' checked.
        Dim vVorher As Long = New FileInfo(vDrucker).Length

        ' Meldungen answers with OK. An empty Texte after Testdruck means the print showed no
        ' message at all, neither an error nor a notice.
        Using vDialog As New Form_BelegdruckerEinrichten, vMeldungen As New Meldungen(DialogResult.OK)
            vDialog.Show()
            vDialog.RadioButton_Netzwerk.Checked = True
            vDialog.TextBox_Host.Text = "127.0.0.1"
            vDialog.TextBox_Port.Text = vPort
            vDialog.TextBox_Vorschaubreite.Text = "576"
            vDialog.TextBox_Zeichen.Text = "42"
            vDialog.TextBox_ZeichenKomprimiert.Text = "56"
            ' OK validates the fields and stores them into the ESCPOS setting array. The asserts
            ' read index 0 for the connection kind, index 2 for the port and index 6 for the
            ' characters per line.
            vDialog.Button_OK.PerformClick()
            Assert.Equal(DialogResult.OK, vDialog.DialogResult)
            ' "1" is what choosing the network option stores.
            Assert.Equal("1", Wochenplan.My.MySettings.Default.ESCPOS(0))
            Assert.Equal(vPort, Wochenplan.My.MySettings.Default.ESCPOS(2))
            Assert.Equal("42", Wochenplan.My.MySettings.Default.ESCPOS(6))

            Module_POS_Drucker.Testdruck()
            Assert.Empty(vMeldungen.Texte)
        End Using

        ' socat appends asynchronously; the slip ends with the cut.
        Dim vSchnitt As String = Encoding.ASCII.GetString(New Byte() {&H1D, &H56, 66, 0})
        ' Up to 50 reads 100 ms apart, about 5 s in all. If the cut never arrives, the loop ends
        ' with the last read and the EndsWith assert reports it.
        Dim vText As String = ""
        For i As Integer = 1 To 50
            ' Only bytes after vVorher are decoded. ASCII maps each byte below 128 to one
            ' character, so the text turns back into the same bytes.
            vText = Encoding.ASCII.GetString(File.ReadAllBytes(vDrucker).Skip(CInt(vVorher)).ToArray())
            If vText.EndsWith(vSchnitt) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Back to bytes, so the first two can be compared as bytes.
        Dim vNeu As Byte() = Encoding.ASCII.GetBytes(vText)
        Assert.Equal(New Byte() {&H1B, &H40}, vNeu.Take(2).ToArray())            ' [RESET]
        Assert.Contains("Testdruck", vText)
        Assert.Contains("Netzwerk 127.0.0.1:" & vPort, vText)
        ' Forty-two digits followed at once by the escape byte show the line holds exactly 42
        ' characters, the value typed into TextBox_Zeichen.
        Assert.Contains("123456789012345678901234567890123456789012" & Chr(&H1B), vText)   ' 42 per line, then the next command
        Assert.EndsWith(vSchnitt, vText)                                             ' [CUT] partial
    End Sub

    ''' <summary>
    ''' The editor reads a template with CRLF line ends, shows it, and writes the edited text back
    ''' with CRLF.
    ''' </summary>
    <Fact>
    Public Sub HTML_Editor_LaedtUndSpeichertVorlageMitCRLF()
        Dim vDatei As String = TempDatei(".tpl")
        ' CRLF with a trailing line end, as stored templates have it.
        File.WriteAllText(vDatei, "[RESET]" & vbCrLf & "[TEXT]1,Alt" & vbCrLf)
        Try
            Using vEditor As New HTML_Editor
                ' As Terminvorlage_Auswahl builds it: folder & "\" & file (MONO_IOMAP=all maps it).
                vEditor.Parameter.Text = "Vorlage ESCPOS," & Path.GetDirectoryName(vDatei) & "\" & Path.GetFileName(vDatei)
                vEditor.Show()
                ' The loaded line proves the path with the backslash reached the real file.
                Assert.Contains("[TEXT]1,Alt", vEditor.RichTextBox1.Text)
                Assert.Contains("ESC/POS", vEditor.Text)
                ' LF only and no trailing line end, so the saved file shows that each LF became
                ' CRLF and nothing was added after the last line.
                vEditor.RichTextBox1.Text = "[RESET]" & vbLf & "[TEXT]1,Neu" & vbLf & "[CUT]"
                ' OK saves before the dialog closes, so the file can be read right after the Using
                ' block.
                vEditor.OK_Button.PerformClick()
                Assert.Equal(DialogResult.OK, vEditor.DialogResult)
            End Using
            ' escposGenerieren and escpos_PRAXIS split the template on CRLF.
            Assert.Equal("[RESET]" & vbCrLf & "[TEXT]1,Neu" & vbCrLf & "[CUT]", File.ReadAllText(vDatei))
        Finally
            ' Deleted even when an assert failed, so nothing piles up in the temp folder.
            File.Delete(vDatei)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel discards the edit: the file keeps its old content.
    ''' </summary>
    <Fact>
    Public Sub HTML_Editor_AbbrechenLaesstDieVorlageUnveraendert()
        Dim vDatei As String = TempDatei(".shtml")
        File.WriteAllText(vDatei, "<p>alt</p>")
        Try
            Using vEditor As New HTML_Editor
                vEditor.Parameter.Text = "Vorlage HTML," & vDatei
                vEditor.Show()
                vEditor.RichTextBox1.Text = "<p>neu</p>"
                ' Cancel is pressed after the text changed, so only the button decides whether
                ' anything is written.
                vEditor.Cancel_Button.PerformClick()
            End Using
            Assert.Equal("<p>alt</p>", File.ReadAllText(vDatei))
        Finally
            File.Delete(vDatei)
        End Try
    End Sub

    ''' <summary>
    ''' A missing file opens as an empty editor and is created by OK.
    ''' </summary>
    <Fact>
    Public Sub HTML_Editor_NeueVorlageBeginntLeerUndWirdBeimSpeichernAngelegt()
        ' TempDatei only builds the name, so no file exists when the editor opens.
        Dim vDatei As String = TempDatei(".shtml")
        Try
            Using vEditor As New HTML_Editor
                vEditor.Parameter.Text = "Vorlage HTML," & vDatei
                vEditor.Show()
                ' Nothing was loaded, and no error stopped the editor from opening.
                Assert.Equal("", vEditor.RichTextBox1.Text)
                vEditor.RichTextBox1.Text = "<p>Praxis</p>"
                vEditor.OK_Button.PerformClick()
            End Using
            ' ReadAllText would throw FileNotFoundException if OK had not created the file.
            Assert.Equal("<p>Praxis</p>", File.ReadAllText(vDatei))
        Finally
            File.Delete(vDatei)
        End Try
    End Sub

    ''' <summary>Fills one shown week by hand: Monday, therapist column 0, one appointment and one @FREI block.</summary>
    Private Shared Sub WocheVorbereiten()
        ' Kalender is indexed by day, column, row and field. The five fields are name, code,
        ' start, minutes and end, as vZeilen shows. vMandant must match the folder name under
        ' tp/ini.
        monDatum = New Date(2026, 12, 14)
        WAZaktiv = False
        vMandant = "123456789"
        vPfadVorlagen = Path.Combine(RunPfad, "tp", "vorlagen") & "/"
        vTerminvorlage_ESCPOS(1, 0) = "praxis.txt"
        vTerminstatusString(0) = "\HB"
        ' Clearing leaves 0 in every column, so column 0 with therapist 1 is the only one with a
        ' therapist.
        Array.Clear(Behandler, 0, Behandler.Length)
        Behandler(0) = 1
        Matchcode(1) = "Muster"
        ' BelegteTermine holds the number of used rows per day and column. It is 2 here, for the
        ' appointment and the @FREI block, and 0 everywhere else.
        Array.Clear(BelegteTermine, 0, BelegteTermine.Length)
        BelegteTermine(0, 0) = 2
        Dim vZeilen As String(,) = {{"Meier, Anna\4711", "KG", "08:00", "30", "08:30"},
                                   {"", "@FREI", "12:00", "60", "13:00"}}
        ' Copies both rows, field by field, into day 0, column 0, rows 0 and 1.
        For z As Integer = 0 To 1
            For f As Integer = 0 To 4
                Kalender(0, 0, z, f) = vZeilen(z, f)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Kalenderdatei_EnthaeltDieTermineDerWocheOhneFreizeiten()
        WocheVorbereiten()
        Dim vDatei As String = TempDatei(".ics")
        Try
            Using vMeldungen As New Meldungen(DialogResult.No)   ' "Sollen Freizeiten (@FREI) mit exportiert werden?"
                ' The events come from the rows WocheVorbereiten put into Kalender, as the asserts
                ' below show.
                Kalenderblatt.KalenderdateiSchreiben(vDatei)
                ' Exactly one box, the question; any error box would make it two.
                Assert.Single(vMeldungen.Texte)
            End Using
            Dim vBytes As Byte() = File.ReadAllBytes(vDatei)
            ' EF is the first byte of a UTF-8 byte order mark, so the file must start straight
            ' with BEGIN.
            Assert.NotEqual(&HEF, CInt(vBytes(0)))                                      ' no byte order mark
            Dim vText As String = Encoding.UTF8.GetString(vBytes)
            Assert.StartsWith("BEGIN:VCALENDAR" & vbCrLf, vText)
            ' No line end after the last line.
            Assert.EndsWith("END:VCALENDAR", vText)
            ' Two rows were set, so a single event means the @FREI row was left out.
            Assert.Equal(1, CountOf(vText, "BEGIN:VEVENT"))
            ' Start and end are the shown Monday plus the row's start and end, written without a
            ' zone suffix. DTEND follows DTSTART on the next line.
            Assert.Contains("DTSTART:20261214T080000" & vbCrLf & "DTEND:20261214T083000", vText)
            ' The backslash in the name is doubled, as iCalendar text escaping requires.
            Assert.Contains("Name:Meier, Anna\\4711", vText)
            Assert.DoesNotContain("@FREI", vText)
        Finally
            File.Delete(vDatei)
        End Try
    End Sub

    <Fact>
    Public Sub Kalenderdatei_MitFreizeitenWennBejaht()
        WocheVorbereiten()
        Dim vDatei As String = TempDatei(".ics")
        Try
            Using vMeldungen As New Meldungen(DialogResult.Yes)
                Kalenderblatt.KalenderdateiSchreiben(vDatei)
            End Using
            Dim vText As String = File.ReadAllText(vDatei)
            Assert.Equal(2, CountOf(vText, "BEGIN:VEVENT"))
            ' The row's code is written after "Rezept:", so the @FREI code shows up there.
            Assert.Contains("Rezept:@FREI", vText)
        Finally
            File.Delete(vDatei)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the current week on the main window and saves the calendar panel as a PNG of the same
    ''' size.
    ''' </summary>
    <Fact>
    Public Sub Grafikdatei_SpeichertDasKalenderblattAlsPNG()
        Dim vDatei As String = TempDatei(".png")
        Dim vGroesse As Size
        Try
            ' Runs on the shared UI thread, so the default form instance is the one the other
            ' tests use.
            TerminUi.Ausfuehren(
                Async Function()
                    ' The window as the user sees it, without the program's start (Form1_Shown).
                    Dim vKB As Kalenderblatt = Wochenplan.My.MyProject.Forms.Kalenderblatt
                    ' Form1_Shown is detached only for this Show and attached again right after,
                    ' so later Show calls run the start as before.
                    RemoveHandler vKB.Shown, AddressOf vKB.Form1_Shown
                    vKB.Show()
                    AddHandler vKB.Shown, AddressOf vKB.Form1_Shown
                    Try
                        ' Week of the current Monday; this fills Kalender from the database and
                        ' redraws the panel.
                        Await TerminUi.WocheAnzeigen(TerminUi.Werktag(0, 0))
                        vKB.GrafikdateiSchreiben(vDatei)
                        vGroesse = vKB.Panel_Kalender.Size
                    Finally
                        ' Hide rather than Close, so later tests can still use the default
                        ' instance.
                        vKB.Hide()
                    End Try
                End Function)
            ' Bitmap keeps the file open until it is disposed, which happens before Finally
            ' deletes the file.
            Using vBild As New Bitmap(vDatei)
                Assert.Equal(Imaging.ImageFormat.Png.Guid, vBild.RawFormat.Guid)
                Assert.Equal(vGroesse, vBild.Size)
                ' Headers, time axes and grids, not the bare panel in one colour.
                Dim vFarben As New HashSet(Of Integer)
                ' Every fourth pixel in both directions, a sixteenth of the image. An 800 by 600
                ' panel gives 200 times 150 reads.
                For x As Integer = 0 To vBild.Width - 1 Step 4
                    For y As Integer = 0 To vBild.Height - 1 Step 4
                        vFarben.Add(vBild.GetPixel(x, y).ToArgb())
                    Next
                Next
                Assert.True(vFarben.Count > 1)
            End Using
        Finally
            File.Delete(vDatei)
        End Try
    End Sub

    ''' <summary>
    ''' Removing every occurrence shortens the text by count times part length. Two "BEGIN:VEVENT"
    ''' of 12 characters remove 24, and 24 \ 12 = 2. Overlapping occurrences are not counted
    ''' separately.
    ''' </summary>
    Private Shared Function CountOf(pText As String, pTeil As String) As Integer
        Return (pText.Length - pText.Replace(pTeil, "").Length) \ pTeil.Length
    End Function

#End Region

#Region "Einstellungen im Menü ⚙"

    ''' <summary>
    ''' The main form as the program uses it (default instance), started up far enough for the
    ''' handlers: workstation files in a fresh folder, the stand-in host folder and database.
    ''' </summary>
    Private Shared Function Hauptfenster() As Kalenderblatt
        ' Installs a WinForms context when the thread has none. The await continuations in the
        ' form's Async handlers are then posted back here and run in Warten's DoEvents.
        If Threading.SynchronizationContext.Current Is Nothing Then
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        End If
        ' The workstation file is a copy in a fresh folder, so nothing is written into the shared
        ' stand-in folder (iniSchreiben writes into the first existing candidate).
        vPfadLokal = Path.Combine(Path.GetTempPath(), "wp_opts_lokal_" & Guid.NewGuid().ToString("N"))
        ' A fresh folder for each test; Dispose deletes it by its prefix.
        Directory.CreateDirectory(vPfadLokal)
        ' Copy of the mandant's workstation file, so the handlers' ini writes land in the copy and
        ' iniLesen reads them back from it.
        File.Copy(Path.Combine(RunPfad, "tp", "ini", "123456789", "wochenplan_lokal.ini"), Path.Combine(vPfadLokal, "wochenplan_lokal.ini"))
        ' TP_Pfad and vMandant together select tp/ini/123456789 for the host files.
        Wochenplan.My.MySettings.Default.TP_Pfad = Path.Combine(RunPfad, "tp")
        vMandant = "123456789"
        ' Opens the database for the handlers that read the week; unlike Grundzustand, the return
        ' value is not checked here.
        Module_SQL.TestMYSQL(False)
        ' With ProgrammstartAktiv False, the menu handlers save what they are given.
        ProgrammstartAktiv = False
        ' The default instance is returned without Show; its handlers run all the same.
        Return Wochenplan.My.MyProject.Forms.Kalenderblatt
    End Function

    ''' <summary>Lets the awaited redraw of an Async handler finish.</summary>
    Private Shared Sub Warten(pBedingung As Func(Of Boolean))
        ' Gives up after 15 s without raising an error, so the caller's asserts then fail on the
        ' unfinished state.
        Dim vEnde As Date = Now.AddSeconds(15)
        While Not pBedingung() AndAlso Now < vEnde
            ' Runs posted continuations and timer ticks; the short sleep keeps the loop from
            ' spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Ten more passes after the condition holds, so work posted after the flag was set still
        ' runs before the asserts.
        For i As Integer = 1 To 10
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Opening the ⚙ menu shows the current globals in its items. Closing it again must not save
    ''' anything.
    ''' </summary>
    <Fact>
    Public Sub MenueEinstellungen_ZeigtDieGeltendenWerteOhneSieZuSpeichern()
        Dim vKB As Kalenderblatt = Hauptfenster()
        vTagesbeginn = {True, False, False}
        vTabellenasicht = True
        vLogLevel = SourceLevels.Warning
        ' Opening the drop-down runs the handler that sets the items from the globals; nothing is
        ' clicked.
        vKB.ToolStripMenuItem1.ShowDropDown()
        vKB.ToolStripMenuItem1.HideDropDown()
        ' Tagesbeginn index 0 belongs to the 5 o'clock item, index 1 to 6 o'clock and index 2 to 7
        ' o'clock.
        Assert.True(vKB.UhrToolStripMenuItem_5.Checked)
        Assert.False(vKB.UhrToolStripMenuItem_7.Checked)
        Assert.True(vKB.DarstellungTabellenansichtToolStripMenuItem.Checked)
        Assert.Equal("Warnung", vKB.ToolStripComboBox_LogLevel.Text)
        ' Showing the level is no choice: nothing is written.
        Assert.Equal("", iniLesen("wochenplan_lokal.ini", "LOGGING", "Level", False, ""))
    End Sub

    ''' <summary>
    ''' Choosing an item stores it at once, both in My.Settings and in the global vConnectionWait.
    ''' </summary>
    <Fact>
    Public Sub Datenbank_WartezeitWirdGespeichert()
        Dim vKB As Kalenderblatt = Hauptfenster()
        ' The index is looked up by text, so the test does not depend on item order; a missing
        ' text would give -1.
        vKB.ToolStripComboBox3.SelectedIndex = vKB.ToolStripComboBox3.Items.IndexOf("WAIT 030")
        Assert.Equal("WAIT 030", Wochenplan.My.MySettings.Default.ConnectionWait)
        Assert.Equal("WAIT 030", vConnectionWait)
    End Sub

    ''' <summary>
    ''' The same combo change stores nothing while ProgrammstartAktiv is True.
    ''' </summary>
    <Fact>
    Public Sub Einstellung_WirdBeimProgrammstartNichtGespeichert()
        Dim vKB As Kalenderblatt = Hauptfenster()
        ' Stores a value first, so the later assert shows that the second change was ignored.
        vKB.ToolStripComboBox3.SelectedIndex = vKB.ToolStripComboBox3.Items.IndexOf("WAIT 020")
        ' The designer sets the combo texts from the settings while ProgrammstartAktiv is True.
        ProgrammstartAktiv = True
        Try
            vKB.ToolStripComboBox3.SelectedIndex = vKB.ToolStripComboBox3.Items.IndexOf("WAIT 090")
        Finally
            ' Reset in Finally, so a failing select does not leave later code in the start state.
            ProgrammstartAktiv = False
        End Try
        Assert.Equal("WAIT 020", Wochenplan.My.MySettings.Default.ConnectionWait)
    End Sub

    ''' <summary>
    ''' The update cycle combo stores its text into checkUpdate.
    ''' </summary>
    <Fact>
    Public Sub Updatezyklus_WirdGespeichert()
        Dim vKB As Kalenderblatt = Hauptfenster()
        vKB.ToolStripComboBox_Updatezyklus.SelectedIndex = vKB.ToolStripComboBox_Updatezyklus.Items.IndexOf("monatlich")
        Assert.Equal("monatlich", Wochenplan.My.MySettings.Default.checkUpdate)
    End Sub

    ''' <summary>
    ''' The log level takes effect at once in vLogLevel and is written to the LOGGING section of the
    ''' workstation file for the next start.
    ''' </summary>
    <Fact>
    Public Sub LogLevel_SetztStufeUndBehaeltSieFuerDenNaechstenStart()
        Dim vKB As Kalenderblatt = Hauptfenster()
        vKB.ToolStripComboBox_LogLevel.SelectedIndex = vKB.ToolStripComboBox_LogLevel.Items.IndexOf("Ausführlich")
        Assert.Equal(SourceLevels.Verbose, vLogLevel)
        ' "Ausführlich" is stored as "5".
        Assert.Equal("5", iniLesen("wochenplan_lokal.ini", "LOGGING", "Level", False, ""))
    End Sub

    ''' <summary>
    ''' The chosen day count is saved, and every day column after it gets width 0.
    ''' </summary>
    <Fact>
    Public Sub SichtbareSpalten_ZeigtNurDieErstenTage()
        Dim vKB As Kalenderblatt = Hauptfenster()
        vKB.SichtbareSpalten.SelectedIndex = vKB.SichtbareSpalten.Items.IndexOf("3 Tage")
        Assert.Equal("3", iniLesen("wochenplan_lokal.ini", "ANSICHT", "SichtbareSpalten", False, ""))
        ' Day columns are 1 to 7. For 3 days, columns 1 to 3 keep vSpaltenbreite(0) and columns 4
        ' to 7 drop to 0.0.
        For i As Integer = 1 To 7
            Assert.Equal(If(i <= 3, vSpaltenbreite(0), 0.0F), vKB.TableLayoutPanel1.ColumnStyles(i).Width)
        Next
        ' Going back to 7 days gives column 7 its width back.
        vKB.SichtbareSpalten.SelectedIndex = vKB.SichtbareSpalten.Items.IndexOf("7 Tage")
        Assert.Equal(vSpaltenbreite(0), vKB.TableLayoutPanel1.ColumnStyles(7).Width)
    End Sub

    ''' <summary>
    ''' A saved count is read again when the window is rebuilt, and the combo shows it.
    ''' </summary>
    <Fact>
    Public Sub SichtbareSpalten_GeltenNachDemNeustart()
        Dim vKB As Kalenderblatt = Hauptfenster()
        AnsichtSpeichern("SichtbareSpalten", "4")
        ' 0 makes Form1NeuAufbauen take the count from the workstation file, as at the start.
        vKB.vSichtbareSpalten = 0                                               ' not read yet, as at the start
        Try
            vKB.Form1NeuAufbauen()
            Assert.Equal(vSpaltenbreite(0), vKB.TableLayoutPanel1.ColumnStyles(4).Width)
            ' With 4 days, column 5 is the first hidden one.
            Assert.Equal(0.0F, vKB.TableLayoutPanel1.ColumnStyles(5).Width)
            vKB.ToolStripMenuItem1.ShowDropDown()
            vKB.ToolStripMenuItem1.HideDropDown()
            ' The combo text is set when the menu opens.
            Assert.Equal("4 Tage", vKB.SichtbareSpalten.Text)
        Finally
            ' Stopped so the timer cannot read the week after the test. Then all seven columns
            ' come back for later tests on this instance; the saved "4" sits in the temp copy that
            ' Dispose deletes.
            vKB.Timer_Aktualisieren.Stop()
            vKB.vSichtbareSpalten = 7
            vKB.SichtbareSpaltenAnwenden()
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a therapist in the mobile view's header menu writes the choice to the workstation
    ''' file.
    ''' </summary>
    <Fact>
    Public Sub MobileAnsicht_GewaehlterBehandlerBleibtErhalten()
        Dim vKB As Kalenderblatt = Hauptfenster()
        ' The global is restored in Finally, so later tests keep their therapist.
        Dim vVorher As Integer = vHandymodusBehandler
        Try
            ' Cleared first. The handler sets it again once the week has been read, and Warten
            ' waits for that.
            vKB.vWocheGelesen = False
            vKB.UC_KalenderHeader1.Behandler2ToolStripMenuItem.PerformClick()   ' header menu of the mobile view
            Warten(Function() vKB.vWocheGelesen)
            ' The second therapist item is stored as "1".
            Assert.Equal("1", iniLesen("wochenplan_lokal.ini", "ANSICHT", "HandymodusBehandler", False, ""))
        Finally
            vKB.Timer_Aktualisieren.Stop()
            vHandymodusBehandler = vVorher
        End Try
    End Sub

    ''' <summary>
    ''' F5 on a slot grid must fire the refresh item exactly once, not once through the window and
    ''' again through the grid.
    ''' </summary>
    <Fact>
    Public Sub Kurzbefehl_F5AufEinemTerminfeld_AktualisiertEinmal()
        Dim vKB As Kalenderblatt = Hauptfenster()
        Dim vKlicks As Integer = 0
        ' An extra Click handler counts how often the item fires; the program's own handler still
        ' runs.
        Dim vZaehlen As EventHandler = Sub() vKlicks += 1
        AddHandler vKB.AktualisierenToolStripMenuItem.Click, vZaehlen
        Try
            ' F5 as Mono hands it to the slot grid with the focus; the window sees it first (KeyPreview).
            Dim vGitter As DataGridView = vKB.BehandlerTagHolen(0, 0).DataGridView1
            ' A key message carrying Keys.F5, addressed to the grid's handle as the message loop
            ' would deliver it.
            Dim vArgumente() As Object = {Message.Create(vGitter.Handle, &H100, New IntPtr(Keys.F5), IntPtr.Zero)}
            vKB.vWocheGelesen = False
            ' ProcessKeyMessage is not public, so reflection calls it on the grid. True means the
            ' key was handled.
            Dim vGenommen As Boolean = CBool(GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(vGitter, vArgumente))
            Warten(Function() vKB.vWocheGelesen)                               ' Aktualisieren reads the week
            Assert.True(vGenommen)
            Assert.Equal(1, vKlicks)
        Finally
            ' Removed in Finally, so the counter does not stay attached to the default instance
            ' for later tests.
            RemoveHandler vKB.AktualisierenToolStripMenuItem.Click, vZaehlen
            vKB.Timer_Aktualisieren.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Choosing 6 o'clock unchecks the other hours, redraws from the database and saves "6".
    ''' </summary>
    <Fact>
    Public Sub Tagesbeginn_GenauEineUhrzeitGiltUndBleibtErhalten()
        Dim vKB As Kalenderblatt = Hauptfenster()
        vKB.vWocheGelesen = False
        vKB.UhrToolStripMenuItem_6.PerformClick()
        Warten(Function() vKB.vWocheGelesen)                                   ' redrawn from the database
        ' The array keeps exactly one True, at the index of the chosen hour.
        Assert.Equal({False, True, False}, vTagesbeginn)
        Assert.True(vKB.UhrToolStripMenuItem_6.Checked)
        Assert.False(vKB.UhrToolStripMenuItem_7.Checked)
        Assert.Equal("6", iniLesen("wochenplan_lokal.ini", "ANSICHT", "Tagesbeginn", False, ""))
        Assert.True(vKB.vWocheGelesen)
    End Sub

    ''' <summary>
    ''' Each click flips the table view and saves "1" or "0".
    ''' </summary>
    <Fact>
    Public Sub Tabellenansicht_SchaltetUmUndBleibtErhalten()
        Dim vKB As Kalenderblatt = Hauptfenster()
        ' Read before the click, so the test works from either starting state.
        Dim vVorher As Boolean = vTabellenasicht
        vKB.vWocheGelesen = False
        vKB.DarstellungTabellenansichtToolStripMenuItem.PerformClick()
        Warten(Function() vKB.vWocheGelesen)
        Assert.Equal(Not vVorher, vTabellenasicht)
        Assert.Equal(vTabellenasicht, vKB.DarstellungTabellenansichtToolStripMenuItem.Checked)
        Assert.Equal(If(vTabellenasicht, "1", "0"), iniLesen("wochenplan_lokal.ini", "ANSICHT", "Tabellenansicht", False, ""))
    End Sub

    ''' <summary>
    ''' The wizard checks the database first and then asks its steps one after another. Each box is
    ''' answered No.
    ''' </summary>
    <Fact>
    Public Sub Einrichtungsassistent_PrueftDieDatenbankUndFragtDieSchritteNacheinander()
        Dim vKB As Kalenderblatt = Hauptfenster()
        Using vMeldungen As New Meldungen(DialogResult.No)
            vKB.EinrichtungsassistentToolStripMenuItem.PerformClick()
            ' Three boxes in all: the database result and the two questions.
            Assert.Equal(3, vMeldungen.Texte.Count)
            Assert.Contains("Schritt 1 von 3", vMeldungen.Texte(0))
            Assert.Contains("in Ordnung", vMeldungen.Texte(0))                   ' stand-in database reachable
            Assert.Contains("color.ini", vMeldungen.Texte(1))
            Assert.Contains("usertask.ini", vMeldungen.Texte(2))
        End Using
    End Sub

    ''' <summary>
    ''' With an unreachable database, the wizard says so and keeps the connection that is already
    ''' open.
    ''' </summary>
    <Fact>
    Public Sub Einrichtungsassistent_DatenbankNichtErreichbar_SagtEsUndLaesstDieLaufendeVerbindung()
        Dim vKB As Kalenderblatt = Hauptfenster()
        ' A host folder whose rehajava.ini names a port nobody listens on.
        Dim vTP As String = Path.Combine(Path.GetTempPath(), "wp_opts_tp_" & Guid.NewGuid().ToString("N"))
        ' A temp host folder with the same mandant layout, so only the port differs.
        Directory.CreateDirectory(Path.Combine(vTP, "ini", "123456789"))
        ' Every line is copied; only the line starting with DBPort1= changes, to port 1.
        File.WriteAllLines(Path.Combine(vTP, "ini", "123456789", "rehajava.ini"),
                           File.ReadAllLines(Path.Combine(RunPfad, "tp", "ini", "123456789", "rehajava.ini")).Select(Function(z) If(z.StartsWith("DBPort1="), "DBPort1=1", z)))
        ' The wizard reads rehajava.ini under TP_Pfad.
        Wochenplan.My.MySettings.Default.TP_Pfad = vTP
        Try
            Using vMeldungen As New Meldungen(DialogResult.No)
                vKB.EinrichtungsassistentToolStripMenuItem.PerformClick()
                ' The boxes may come in any order, so the test searches all of them.
                Assert.Contains(vMeldungen.Texte, Function(t) t.Contains("Schritt 1 von 3") AndAlso t.Contains("nicht erreichbar"))
            End Using
            ' The connection that Hauptfenster opened is still the one in use.
            Assert.Equal(1, vConnectionTyp)
        Finally
            ' Restored before the folder is removed, so no later test points at a deleted folder.
            Wochenplan.My.MySettings.Default.TP_Pfad = Path.Combine(RunPfad, "tp")
            Directory.Delete(vTP, True)
        End Try
    End Sub

    ''' <summary>
    ''' Info shows one box with the program's name and both licence texts from the resources.
    ''' </summary>
    <Fact>
    Public Sub Info_ZeigtNameVersionUndLizenztexte()
        Dim vKB As Kalenderblatt = Hauptfenster()
        Using vMeldungen As New Meldungen(DialogResult.OK)
            vKB.InfoToolStripMenuItem.PerformClick()
            ' Assert.Single fails on more than one box and returns the only text.
            Dim vText As String = Assert.Single(vMeldungen.Texte)
            Assert.Contains("Wochenplan - Version 1.0.0", vText)
            Assert.Contains(Wochenplan.My.Resources.Resources.COPYING, vText)
            Assert.Contains(Wochenplan.My.Resources.Resources.lizenzen, vText)
        End Using
    End Sub

    ''' <summary>
    ''' The help box lists each command as the menu item's text, two spaces and the key.
    ''' </summary>
    <Fact>
    Public Sub Hilfe_ListetDieTastenbefehle()
        Dim vKB As Kalenderblatt = Hauptfenster()
        Using vMeldungen As New Meldungen(DialogResult.OK)
            vKB.HilfeToolStripMenuItem.PerformClick()
            Dim vText As String = Assert.Single(vMeldungen.Texte)
            ' Built from the item's own text, so renaming the item keeps the test valid.
            Assert.Contains(vKB.TerminAusschneidenToolStripMenuItem.Text & ":  F8", vText)
        End Using
    End Sub

#End Region

End Class
