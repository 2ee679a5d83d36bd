Imports System.Reflection
Imports Wochenplan.My

' Tests of the appointment series window (Terminfolge) and the appointment slip (Terminliste). They run
' the program's own code on the UI thread of TerminUi (TerminTests.vb) against the stand-ins of
' stubs/env.sh: the seeded practice (therapist 01: Tuesdays free from 08:00 to 12:00 and 13:00 to
' 17:00 in 30-minute slots; Mondays 08:30 "Mustermann, Max\1" / KG1001), the host folder with
' its templates and the ESC/POS network printer on 127.0.0.1:WP_PRINTER_PORT.
Public Class TerminfolgeTests

    ''' <summary>
    ''' Root of the test run, taken from RUN with /tmp/wochenplan-run as fallback; the template
    ''' folder tp/vorlagen/&lt;vMandant&gt;, the printer capture file and the temporary .ics file
    ''' are all placed under it.
    ''' </summary>
    Private Shared ReadOnly vRun As String = If(Environment.GetEnvironmentVariable("RUN"), "/tmp/wochenplan-run")

    ''' <summary>
    ''' The program reads and writes dates as "dd.MM.yyyy" in the current culture, as on a German
    ''' workstation.
    ''' </summary>
    Shared Sub New()
        ' Setting the process-wide defaults, rather than the current thread's culture, also covers
        ' threads that start later without a culture of their own, such as the UI thread the tests
        ' run on and task continuations.
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("de-DE")
        Globalization.CultureInfo.DefaultThreadCurrentUICulture = New Globalization.CultureInfo("de-DE")
    End Sub

    ''' <summary>Every test starts from the seeded therapist columns (other test classes change them).</summary>
    Public Sub New()
        ' Only the first seven entries of Behandler are overwritten: therapists 1, 2 and 3 in the
        ' first three columns, and 0 (no therapist) in columns four to seven. xUnit builds a new
        ' instance for each test, so this runs before every test.
        Array.Copy(New Byte() {1, 2, 3, 0, 0, 0, 0}, Behandler, 7)
    End Sub

    ''' <summary>
    ''' Shows the week of pDatum and marks the available 08:00 slot of therapist pNummer the way a
    ''' left click into the calendar does: the day's grid selects the row (its SelectionChanged
    ''' fills the edit panel), the click handler notes day, column and row.
    ''' </summary>
    Private Shared Async Function TagMarkieren(pDatum As Date, Optional pNummer As Integer = 1) As Task(Of Integer)
        ' Under Mono a fresh user.config gives "" instead of the default "WAIT 020" (see WAZTests);
        ' the booking reads the wait time from the last three characters.
        If Val(Right(MySettings.Default.ConnectionWait, 3)) = 0 Then
            ' The default is read from the settings property itself, so the booking gets the same
            ' wait string a fresh configuration would have.
            MySettings.Default.ConnectionWait = CStr(MySettings.Default.Properties("ConnectionWait").DefaultValue)
        End If
        ' Subtracting the day's index within its week gives the day with index 0, so the whole
        ' week containing pDatum is loaded before any grid is looked up.
        Await TerminUi.WocheAnzeigen(pDatum.AddDays(-DatumToIndexTag(pDatum, 0)))
        ' Spalte maps a therapist number to the calendar column that shows it. The value is also
        ' returned, because callers need the column to fetch the day control or to read Kalender
        ' entries.
        Dim vSpalte As Integer = TerminUi.Spalte(pNummer)
        ' The per-day, per-column control holds the grid of time rows that a real click would
        ' select in.
        Dim vGrid As DataGridView = MyProject.Forms.Kalenderblatt.BehandlerTagHolen(DatumToIndexTag(pDatum, 0), vSpalte).DataGridView1
        ' First throws if no row starts with "08:00", so a day without that slot fails the test
        ' here rather than further on.
        Dim vZeile As Integer = vGrid.Rows.Cast(Of DataGridViewRow).First(Function(z) CStr(z.Cells(0).Value).StartsWith("08:00")).Index
        ' The order matters: clearing first and then setting CurrentCell and Selected raises
        ' SelectionChanged for exactly this row, and that handler fills the edit panel.
        vGrid.ClearSelection()
        vGrid.CurrentCell = vGrid.Rows(vZeile).Cells(0)
        vGrid.Rows(vZeile).Selected = True
        ' markierterTermin is the shared {day index, column, row} that the menu handlers and the
        ' series window read. Some tests replace only element 2, the row.
        markierterTermin = {DatumToIndexTag(pDatum, 0), vSpalte, vZeile}
        Return vSpalte
    End Function

    ''' <summary>Resets and marks therapist 01's day pDatum and shows the series window with an empty list.</summary>
    Private Shared Async Function LeeresFenster(pDatum As Date) As Task(Of Terminfolge)
        ' The day is reset before it is marked, so proposals and free slots start from the seeded
        ' layout and not from another test's bookings.
        TerminUi.TagZuruecksetzen(pDatum, 1)
        Await TagMarkieren(pDatum)
        frm_Terminfolge.Show()
        ' Clearing the list also removes reservations left by earlier tests. The travel test shows
        ' that it unlocks the name and prescription fields again.
        frm_Terminfolge.ButtonListeLoeschen.PerformClick()
        Return frm_Terminfolge
    End Function

    ''' <summary>
    ''' Runs the Click handler of a main menu item. (The main window is not shown in the tests, and
    ''' Mono ignores PerformClick on items of a hidden menu.)
    ''' </summary>
    Private Shared Sub Menue(pItem As String)
        ' The handler name is built as item name plus "_Click". A wrong item name makes GetMethod
        ' return Nothing, and the Invoke then fails. The form itself is passed as the sender.
        GetType(Kalenderblatt).GetMethod(pItem & "_Click", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(MyProject.Forms.Kalenderblatt, {MyProject.Forms.Kalenderblatt, EventArgs.Empty})
    End Sub

    ''' <summary>The filled slots of a calendar day as "T|N|TS|TE".</summary>
    Private Shared Function Eintraege(pDatum As Date, pNummer As Integer) As List(Of String)
        Dim vListe As New List(Of String)
        ' flexkc holds one row per therapist and date. The therapist key is the two-digit number
        ' followed by "BEHANDLER", so therapist 1 becomes "01BEHANDLER".
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("SELECT * FROM flexkc WHERE BEHANDLER=@beh AND DATUM=@datum", vConn)
            vCmd.Parameters.AddWithValue("@beh", pNummer.ToString("00") & "BEHANDLER")
            vCmd.Parameters.AddWithValue("@datum", pDatum.Date)
            Using vReader = vCmd.ExecuteReader()
                ' Only the first matching row is read. If there is no row for that day, the result
                ' is an empty list.
                If vReader.Read() Then
                    ' Each row has 60 slot groups: T, N, TS and TE with suffixes 1 to 60. Slots
                    ' with an empty T are skipped, so free slots never show up here.
                    For i As Integer = 1 To 60
                        If Not IsDBNull(vReader("T" & i)) AndAlso vReader("T" & i).ToString.Trim <> "" Then
                            ' TS and TE are written as the reader returns them. For a 30-minute
                            ' booking at 08:00 that gives "…|08:00:00|08:30:00", with seconds,
                            ' which is the form the booking assertions compare against.
                            vListe.Add(vReader("T" & i).ToString.Trim & "|" & vReader("N" & i).ToString.Trim & "|" & vReader("TS" & i).ToString & "|" & vReader("TE" & i).ToString)
                        End If
                    Next
                End If
            End Using
        End Using
        Return vListe
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' Jobs

    <Fact>
    Public Sub Terminfolge_schlaegtFreieZeitenDesMarkiertenTagesVor()
        ' Ausfuehren runs the async body on the test UI thread and waits for it to finish, so
        ' window and grid calls happen on the thread that owns the controls.
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                TerminUi.TagZuruecksetzen(vDienstag, 1)
                Await TagMarkieren(vDienstag)
                Dim vForm As Terminfolge = frm_Terminfolge
                ' The duration in minutes is set before the proposal list is built, because the
                ' proposals depend on it.
                vForm.NumericUpDown_TD.Value = 30
                vForm.Terminfolge_Vorschlagslisten_initialisieren()

                Assert.Equal(5, vForm.DataGridView1.Columns.Count)
                Assert.True(vForm.DataGridView1.Rows.Count > 0)
                Dim vFrei As New List(Of String)
                ' TerminUi.Tag returns the day's slots as "name|prescription|start|end". A slot
                ' with both name and prescription empty is free, and its start time is collected.
                For Each vSlot As String In TerminUi.Tag(vDienstag, 1)
                    Dim vTeile() As String = vSlot.Split("|"c)
                    If vTeile(0) = "" AndAlso vTeile(1) = "" Then vFrei.Add(vTeile(2))
                Next
                ' Every proposed start lies in a free slot of the day and leaves room for 30 minutes.
                For Each vZeile As DataGridViewRow In vForm.DataGridView1.Rows
                    Dim vBeginn As String = CStr(vZeile.Cells(0).Value)
                    ' The ordinal string comparison works because the times are zero-padded
                    ' "HH:mm". A 16:30 start passes (16:30 + 30 = 17:00), while 16:45 would fail
                    ' the afternoon limit.
                    Assert.Contains(vFrei, Function(s) s <= vBeginn AndAlso TimeSpan.Parse(vBeginn).Add(TimeSpan.FromMinutes(30)) <= TimeSpan.Parse("17:00"))
                Next
                ' The first proposal must be the earliest free slot of the seeded day.
                Assert.Equal("08:00", CStr(vForm.DataGridView1.Rows(0).Cells(0).Value))
                ' The start field shows the therapist's Matchcode, not the number.
                Assert.Equal(Matchcode(1), vForm.TerminStart_Behandler.Text)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_vomMarkiertenFreienSlot_schlaegtBehandlerUndTagVorUndSperrtDiesen()
        TerminUi.Ausfuehren(
            Async Function()
                ' The window was shown and closed for therapist 01's Tuesday; then therapist 02 (the second
                ' column) on the next Tuesday: the available-slot dialog's "Termin(e)" shows it again.
                Dim vDienstag As Date = TerminUi.Werktag(2, 1)
                TerminUi.TagZuruecksetzen(vDienstag, 2)
                ' Therapist 1's Tuesday is marked and opened through the menu, then closed, so the
                ' window has been shown and hidden before the double-click opens it again for a
                ' different therapist and day.
                Await TagMarkieren(TerminUi.Werktag(1, 1), 1)
                Dim vForm As Terminfolge = frm_Terminfolge
                vForm.ButtonListeLoeschen.PerformClick()
                Menue("TerminfolgeAnlegenToolStripMenuItem")
                vForm.Close()
                ' TagMarkieren both marks therapist 2's 08:00 row and returns that therapist's
                ' column, which selects the day control whose handler is invoked.
                Dim vTag As UC_BehandlerTag = MyProject.Forms.Kalenderblatt.BehandlerTagHolen(DatumToIndexTag(vDienstag, 0), Await TagMarkieren(vDienstag, 2))
                Using w As New WAZTests.Dialogwaechter(Sub(dlg) CType(dlg, Form_TerminDetailsVerfuegbar).DialogResult = DialogResult.OK)   ' "Termin(e)" 
                    ' The double-click is sent to the marked row (markierterTermin(2)), which is
                    ' the free 08:00 slot. Accepting the dialog with OK leads to the series
                    ' window.
                    GetType(UC_BehandlerTag).GetMethod("DataGridView1_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                        Invoke(vTag, {vTag.DataGridView1, New DataGridViewCellEventArgs(0, markierterTermin(2))})
                End Using
                Assert.True(vForm.Visible)
                ' A patient is needed before a proposal can be reserved. The empty message list
                ' afterwards shows that setting the name raised no error message.
                vForm.Editierpanel_T_Neu.Text = "Musterfrau, Erika\2"
                Assert.Empty(TerminUi.vMeldungen)
                ' The grid's top-left header names the therapist and the date on two lines. It has
                ' to follow the double-clicked day, not the day shown earlier.
                Assert.Equal(Matchcode(2) & vbCrLf & vDienstag.ToString("dd.MM.yyyy"), CStr(vForm.DataGridView1.TopLeftHeaderCell.Value))
                Assert.Equal(Matchcode(2), vForm.TerminStart_Behandler.Text)
                Assert.Equal("08:00", CStr(vForm.DataGridView1.Rows(0).Cells(0).Value))
                ' Column 1 is the reserve (">") button of a proposal row, and row 0 is the first
                ' proposal, 08:00.
                GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, 0)})
                ' Sub-item 5 carries the status; "offen" marks a reservation not yet booked.
                ' Single fails if none or more than one is open.
                Dim vNeu As ListViewItem = vForm.ListView1.Items.Cast(Of ListViewItem).Single(Function(x) x.SubItems(5).Text = "offen")
                ' The item text is "yyyy-MM-dd HH:mm", so the reservation has to carry the
                ' double-clicked date.
                Assert.Equal(vDienstag.ToString("yyyy-MM-dd") & " 08:00", vNeu.Text)
                ' The lock of the reservation is the one of therapist 02's day.
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("SELECT GROUP_CONCAT(sperre) FROM flexlock", vConn)
                    ' GROUP_CONCAT joins every row of flexlock, so the assertion also fails if any
                    ' other lock exists. The key is the therapist key followed by the date as
                    ' dd.MM.yyyy.
                    Assert.Equal("02BEHANDLER" & vDienstag.ToString("dd.MM.yyyy"), CStr(vCmd.ExecuteScalar()))
                End Using
                vForm.ButtonListeLoeschen.PerformClick()
                vForm.Close()
                ' The menu shows it again for therapist 01's Tuesday.
                Await TagMarkieren(TerminUi.Werktag(1, 1), 1)
                Menue("TerminfolgeAnlegenToolStripMenuItem")
                ' The header is rebuilt from the current mark when the menu opens the window, so
                ' it shows therapist 1 again and not the day it showed last.
                Assert.Equal(Matchcode(1) & vbCrLf & TerminUi.Werktag(1, 1).ToString("dd.MM.yyyy"), CStr(vForm.DataGridView1.TopLeftHeaderCell.Value))
                vForm.Close()
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_NamenSuchen_nimmtDauerDerGebuchtenTermineSonstDieEigene()
        ' A prescription of patient 1 that has no appointment in the calendar yet.
        Dim vRezept As String = "KG" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The prescription belongs to patient 1 (PAT_INTERN 1) and is dated today, which makes it
        ' a choice in the patient search without any calendar appointment.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("INSERT INTO verordn (REZ_NR, PAT_INTERN, REZ_DATUM) VALUES (@rez, 1, CURDATE())", vConn)
            vCmd.Parameters.AddWithValue("@rez", vRezept)
            vCmd.ExecuteNonQuery()
        End Using
        ' DialogeTests lists patient 1's prescriptions, so this one is removed again at the end.
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TagMarkieren(TerminUi.Werktag(1, 1))
                    Dim vForm As Terminfolge = frm_Terminfolge
                    vForm.Show()
                    vForm.ButtonListeLoeschen.PerformClick()
                    ' 45 minutes differs from the 30 of KG1001's booked appointments, so the
                    ' assertion can tell which duration the window used.
                    vForm.NumericUpDown_TD.Value = 45
                    ' The order matters. The fresh prescription comes first and has to keep 45.
                    ' Once KG1001 has switched the value to 30, a later prescription without
                    ' bookings would keep 30, not 45.
                    For Each vWahl As String In {vRezept, "KG1001"}
                        ' "Namen suchen": search "Muster", choose the prescription, OK.
                        Using w As New WAZTests.Dialogwaechter(
                            Sub(dlg)
                                Dim vAuswahl = CType(dlg, Form_Patientenauswahl)
                                vAuswahl.TextBox_Name.Text = "Muster"
                                vAuswahl.TextBox_Rezeptcode.Text = ""
                                vAuswahl.Button_Suchen.PerformClick()
                                ' Column 4 of the search result holds the prescription code. The
                                ' current cell is set to column 1 of that row, so OK takes that
                                ' row.
                                vAuswahl.DataGridView1.CurrentCell = vAuswahl.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(z) CStr(z.Cells(4).Value) = vWahl).Cells(1)
                                vAuswahl.Button_OK.PerformClick()
                            End Sub)
                            vForm.ButtonNamenSuchen.PerformClick()
                        End Using
                        Assert.Equal(vWahl, vForm.Editierpanel_N_Neu.Text)
                        ' The prescription change reloads appointments asynchronously; the pause
                        ' lets that finish before the duration is checked.
                        Await Task.Delay(1500)
                        ' Without a booked appointment the window keeps its duration; KG1001's are 30 minutes.
                        Assert.Equal(If(vWahl = "KG1001", 30D, 45D), vForm.NumericUpDown_TD.Value)
                    Next
                    vForm.Close()
                End Function)
        Finally
            ' The delete runs in Finally, so the extra prescription is removed even when an
            ' assertion inside fails.
            Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("DELETE FROM verordn WHERE REZ_NR=@rez", vConn)
                vCmd.Parameters.AddWithValue("@rez", vRezept)
                vCmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub Terminfolge_buchtVorgemerktenTerminInDenKalender()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                Dim vForm As Terminfolge = Await LeeresFenster(vDienstag)
                vForm.Editierpanel_T_Neu.Text = "Mustermann, Max\1"
                vForm.Editierpanel_N_Neu.Text = "KG1001"
                ' The name change reloads the patient's appointments behind a progress window.
                Await Task.Delay(1500)
                vForm.NumericUpDown_TD.Value = 30
                vForm.Terminfolge_Vorschlagslisten_initialisieren()
                ' Reserve the proposals 08:00 and 13:00 (their ">" buttons, column 1) as clicks would.
                For Each vZeit As String In {"08:00", "13:00"}
                    ' Rows are found by their start text rather than by index, because the morning
                    ' and afternoon blocks decide where 13:00 falls in the grid.
                    Dim vZeile As Integer = vForm.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(z) CStr(z.Cells(0).Value) = vZeit).Index
                    GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                        Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, vZeile)})
                Next
                ' Besides the patient's existing appointments ("bestand") the list holds the new ones.
                Dim vNeu As List(Of ListViewItem) = vForm.ListView1.Items.Cast(Of ListViewItem).Where(Function(x) x.SubItems(5).Text = "offen").ToList()
                ' Sub-item 3 is the start time. The open items come in reservation order: 08:00,
                ' then 13:00.
                Assert.Equal({"08:00", "13:00"}, vNeu.Select(Function(x) x.SubItems(3).Text).ToArray())

                ' Booking runs in the background and updates the items' status text. Because vNeu
                ' holds the same ListViewItem objects, polling sees the change; after 120 s the
                ' loop gives up and the assertion reports the failure.
                vForm.Button_Buchen.PerformClick()
                Dim vEnde As Date = Now.AddSeconds(120)
                While vNeu.Any(Function(x) x.SubItems(5).Text = "offen") AndAlso Now < vEnde
                    Await Task.Delay(100)
                End While
                ' The extra pause covers work that continues after the statuses change, such as
                ' reloading the shown week.
                Await Task.Delay(2500)
                Assert.All(vNeu, Sub(x) Assert.Equal("gebucht", x.SubItems(5).Text))
                Assert.Contains("Mustermann, Max\1|KG1001|08:00:00|08:30:00", Eintraege(vDienstag, 1))
                Assert.Contains("Mustermann, Max\1|KG1001|13:00:00|13:30:00", Eintraege(vDienstag, 1))
                ' The week is shown again at once: the seven days are not hidden (their own Visible,
                ' which Mono keeps in is_visible; Visible also asks the main window the tests don't show).
                Dim vSichtbar As FieldInfo = GetType(Control).GetField("is_visible", BindingFlags.NonPublic Or BindingFlags.Instance)
                With MyProject.Forms.Kalenderblatt
                    Assert.All({ .UC_KalenderTag1, .UC_KalenderTag2, .UC_KalenderTag3, .UC_KalenderTag4, .UC_KalenderTag5, .UC_KalenderTag6, .UC_KalenderTag7},
                               Sub(t) Assert.True(CBool(vSichtbar.GetValue(t))))
                End With
                vForm.ButtonListeLoeschen.PerformClick()
                vForm.Close()
                ' The booked slots are cleared again so later tests find the seeded Tuesday.
                TerminUi.TagZuruecksetzen(vDienstag, 1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_siebenBehandler_buchtInZweiDurchgaengenUndZaehltJedenTerminEinmal()
        Dim vDienstag As Date = TerminUi.Werktag(1, 1)
        ' Four more therapists (04-07) with therapist 01's days of that week, all seven shown.
        TerminUi.TagZuruecksetzen(vDienstag, 1)
        Using vConn = TerminUi.Verbindung()
            ' The temporary table exists only on this connection, so all commands must share
            ' vConn. It copies therapist 1's rows for the week starting at @von, six days on from
            ' that date.
            For Each vBefehl As String In {"CREATE TEMPORARY TABLE t ENGINE=MyISAM SELECT * FROM flexkc WHERE BEHANDLER='01BEHANDLER' AND DATUM BETWEEN @von AND @von + INTERVAL 6 DAY",
                                           "ALTER TABLE t MODIFY id INT UNSIGNED NULL", "UPDATE t SET id=NULL",
                                           "UPDATE t SET BEHANDLER='04BEHANDLER'", "INSERT INTO flexkc SELECT * FROM t", "UPDATE t SET BEHANDLER='05BEHANDLER'", "INSERT INTO flexkc SELECT * FROM t",
                                           "UPDATE t SET BEHANDLER='06BEHANDLER'", "INSERT INTO flexkc SELECT * FROM t", "UPDATE t SET BEHANDLER='07BEHANDLER'", "INSERT INTO flexkc SELECT * FROM t"}
                Using vCmd As New MySqlConnector.MySqlCommand(vBefehl, vConn)
                    vCmd.Parameters.AddWithValue("@von", TerminUi.Werktag(1, 0))
                    vCmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' vGezeigt stays Nothing if the body fails before reading the ini file. The Finally block
        ' then skips restoring the columns.
        Dim vGezeigt As String() = Nothing
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Await TerminUi.Grundzustand()
                    ' The seven shown-therapist entries of the local ini file are saved, with "0"
                    ' as default for missing keys, before they are overwritten.
                    vGezeigt = Enumerable.Range(1, 7).Select(Function(i) iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & i, False, "0")).ToArray()
                    For i As Integer = 1 To 7
                        ' Column i shows therapist i, so all seven therapists, including the
                        ' copied 04 to 07, get a calendar column.
                        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & i, i.ToString)
                    Next
                    TerminUi.TagZuruecksetzen(vDienstag, 2)
                    TerminUi.TagZuruecksetzen(vDienstag, 3)
                    ' Grundzustand runs again after the ini change and the resets, so the calendar
                    ' loads the seven columns and the reset days.
                    Await TerminUi.Grundzustand()
                    Dim vForm As Terminfolge = Await LeeresFenster(vDienstag)
                    vForm.Editierpanel_T_Neu.Text = "Musterfrau, Erika\2"
                    Await Task.Delay(1500)
                    vForm.NumericUpDown_TD.Value = 30
                    ' First without a prescription, then for a group that no longer exists, whose booking fails.
                    For Each vRezept As String In {"", "999" & vTerminstatusString(2)}
                        vForm.Editierpanel_N_Neu.Text = vRezept
                        ' A changed prescription reloads the patient's appointments behind a progress window.
                        Await Task.Delay(1500)
                        ' The first proposal of each of the seven therapists' Tuesday.
                        For i As Integer = 1 To 7
                            Await TagMarkieren(vDienstag, i)
                            vForm.Terminfolge_Vorschlagslisten_initialisieren()
                            GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                                Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, 0)})
                        Next
                        Dim vZeiten As List(Of String) = vForm.ListView1.Items.Cast(Of ListViewItem).Where(Function(x) x.SubItems(5).Text = "offen").Select(Function(x) x.SubItems(3).Text).ToList()
                        Assert.Equal(7, vZeiten.Count)
                        vForm.Button_Buchen.PerformClick()
                        Dim vEnde As Date = Now.AddSeconds(100)
                        ' UseWaitCursor is the busy signal of the booking. The wait is capped at
                        ' 100 s, well inside the 240000 ms given to Ausfuehren for this test.
                        While vForm.UseWaitCursor AndAlso Now < vEnde
                            Await Task.Delay(100)
                        End While
                        Await Task.Delay(2500)
                        ' The slip list holds each row once, with the patient for a booked row.
                        Assert.Equal(vForm.ListView1.Items.Count, TerminlisteCount)
                        Dim vEintraege As String() = Enumerable.Range(1, TerminlisteCount).Where(Function(i) Terminlistenfeld(0, i) = vDienstag.ToString("dd.MM.yyyy") AndAlso vZeiten.Contains(Terminlistenfeld(1, i))).Select(Function(i) Terminlistenfeld(2, i)).ToArray()
                        ' The first round writes the patient into each of the seven rows; the
                        ' failing group round writes "FEHLER / Belegt" instead.
                        Assert.Equal(Enumerable.Repeat(If(vRezept = "", "Musterfrau, Erika\2", "FEHLER / Belegt"), 7), vEintraege)
                        vForm.ButtonListeLoeschen.PerformClick()
                    Next
                    ' The failed group booking must have produced a message mentioning
                    ' "Gruppenbuchung".
                    Assert.Contains(TerminUi.vMeldungen, Function(m) m.Contains("Gruppenbuchung"))
                    vForm.Editierpanel_N_Neu.Text = ""
                    vForm.Close()
                End Function, 240000)
        Finally
            ' The copied therapists 04 to 07 are deleted even if the test fails, since their rows
            ' are real flexkc rows and not temporary ones.
            Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("DELETE FROM flexkc WHERE BEHANDLER IN ('04BEHANDLER', '05BEHANDLER', '06BEHANDLER', '07BEHANDLER')", vConn)
                vCmd.ExecuteNonQuery()
            End Using
            ' With vGezeigt Nothing the upper bound is 0 and the loop does not run.
            For i As Integer = 1 To If(vGezeigt Is Nothing, 0, 7)
                iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & i, vGezeigt(i - 1))
            Next
            ' Therapists 1 to 3 are reset because both rounds reserved on each of their Tuesdays.
            For i As Integer = 1 To 3
                TerminUi.TagZuruecksetzen(vDienstag, i)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Terminfolge_ohneFahrtHaken_keineFahrzeitInVorschlagUndVormerkung()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                Dim vForm As Terminfolge = Await LeeresFenster(vDienstag)
                vForm.Editierpanel_T_Neu.Text = "Mustermann, Max\1"
                vForm.NumericUpDown_TD.Value = 30
                ' 30 minutes of travel before and after are entered, but not ticked.
                vForm.CheckBox_Anfahrt.Checked = False
                vForm.CheckBox_Abfahrt.Checked = False
                vForm.NumericUpDown_AnfahrtDauer.Value = 30
                vForm.NumericUpDown_AbfahrtDauer.Value = 30
                vForm.Terminfolge_Vorschlagslisten_initialisieren()
                Dim vBeginne As List(Of String) = vForm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(z) CStr(z.Cells(0).Value)).ToList()
                GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, 0)})
                ' The durations are zeroed again after the reservation, so later tests do not
                ' inherit travel minutes.
                vForm.NumericUpDown_AnfahrtDauer.Value = 0
                vForm.NumericUpDown_AbfahrtDauer.Value = 0
                Dim vNeu As ListViewItem = vForm.ListView1.Items.Cast(Of ListViewItem).Single(Function(x) x.SubItems(5).Text = "offen")
                ' ReadOnly is read before "Liste löschen", which the assertion at the end needs to
                ' compare against.
                Dim vGesperrt As Boolean = vForm.Editierpanel_T_Neu.ReadOnly
                vForm.ButtonListeLoeschen.PerformClick()
                vForm.Close()
                ' The free 30-minute slots are proposed whole (travel would leave no room in them)...
                Assert.Equal("08:00", vBeginne.First())
                Assert.Contains("11:30", vBeginne)
                ' ...and the reservation carries no travel minutes (Anfahrt, Abfahrt), so none is booked.
                Assert.Equal({"0", "0"}, {vNeu.SubItems(7).Text, vNeu.SubItems(8).Text})
                ' The reservation locked name and prescription; "Liste löschen" opens them for the next patient.
                Assert.True(vGesperrt)
                Assert.False(vForm.Editierpanel_T_Neu.ReadOnly)
                Assert.False(vForm.Editierpanel_N_Neu.ReadOnly)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_Assistent_listetPatientenOhneUndMitVerordnung()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As Terminfolge = Await LeeresFenster(TerminUi.Werktag(1, 1))
                ' A new patient without any prescription (no rows in verordn or faktura).
                vForm.UC_Assistent1.Aktualisieren("Neu, Patient\77", "")
                Assert.Empty(TerminUi.vMeldungen)
                ' Patient 1 and the prescriptions: KG1001's Monday appointments are listed.
                vForm.UC_Assistent1.Aktualisieren("Mustermann, Max\1", "KG1001")
                Assert.Empty(TerminUi.vMeldungen)
                ' With KG1001 the assistant's grid lists its booked appointments, so at least one
                ' row is expected.
                Assert.True(vForm.UC_Assistent1.DataGridView1.Rows.Count > 0)
                vForm.Close()
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_Aktivieren_aktualisiertVerfuegbarkeitUndBehaeltUngespeicherteNotiz()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As Terminfolge = Await LeeresFenster(TerminUi.Werktag(1, 1))
                vForm.Editierpanel_T_Neu.Text = "Mustermann, Max\1"
                ' 60 minutes: the shown week has only 30-minute free slots, so it lists no day of its own.
                Dim vDauer As Decimal = vForm.NumericUpDown_TD.Value
                vForm.NumericUpDown_TD.Value = 60
                vForm.TextBox_Notizen.Text = "ungespeichert"
                ' The user comes back to the window (Activated).
                GetType(Terminfolge).GetMethod("Terminfolge_Activated", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(vForm, {vForm, EventArgs.Empty})
                ' The note is read before cancelling, because the cancel button resets the note
                ' field.
                Dim vNotiz As String = vForm.TextBox_Notizen.Text
                vForm.Button_PatInfoAbbruch.PerformClick()
                ' The duration is set back so the window does not keep 60 minutes for the next
                ' test.
                vForm.NumericUpDown_TD.Value = vDauer
                vForm.Close()
                Assert.Empty(TerminUi.vMeldungen)
                Assert.Equal("ungespeichert", vNotiz)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_buchtGruppentermin()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                TerminUi.TagZuruecksetzen(vDienstag, 1)
                ' A group template, as defined with "Gruppentermine definieren".
                Dim vVorlage As Integer
                ' Both statements run in one command. The INSERT returns no result set, so
                ' ExecuteScalar returns the new id from the SELECT. vorlage=1 marks the row as a
                ' template.
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("INSERT INTO flexkcgruppentermine (vorlage, Bezeichnung) VALUES (1, @b); SELECT LAST_INSERT_ID()", vConn)
                    vCmd.Parameters.AddWithValue("@b", "Terminfolge-Gruppe")
                    vVorlage = CInt(vCmd.ExecuteScalar())
                End Using
                Await TagMarkieren(vDienstag)
                Dim vForm As Terminfolge = frm_Terminfolge
                vForm.Show()
                vForm.ButtonListeLoeschen.PerformClick()
                ' What the group dialog (Button_NameGruppe) hands back for the chosen template.
                vForm.Editierpanel_T_Neu.Text = "Terminfolge-Gruppe"
                ' The prescription field carries the group id padded to three digits and followed
                ' by vTerminstatusString(2); id 12 gives "012" plus that string.
                vForm.Editierpanel_N_Neu.Text = vVorlage.ToString("000") & vTerminstatusString(2)
                Await Task.Delay(1500)
                vForm.NumericUpDown_TD.Value = 30
                vForm.Terminfolge_Vorschlagslisten_initialisieren()
                GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, 0)})
                ' Exactly one reservation must be open, which the booking wait below follows.
                Dim vNeu As ListViewItem = vForm.ListView1.Items.Cast(Of ListViewItem).Single(Function(x) x.SubItems(5).Text = "offen")
                vForm.Button_Buchen.PerformClick()
                Dim vEnde As Date = Now.AddSeconds(120)
                While vNeu.SubItems(5).Text = "offen" AndAlso Now < vEnde
                    Await Task.Delay(100)
                End While
                Await Task.Delay(2500)
                Assert.Equal("gebucht", vNeu.SubItems(5).Text)
                ' The slot carries a new group record (a copy of the template), not the template.
                Dim vEintrag As String = Eintraege(vDienstag, 1).Single(Function(x) x.StartsWith("Terminfolge-Gruppe|"))
                ' Val reads the leading number of the booked prescription field, which is the
                ' group id the booking wrote into the slot.
                Dim vGruppe As Integer = CInt(Val(vEintrag.Split("|"c)(1)))
                Assert.EndsWith(vTerminstatusString(2), vEintrag.Split("|"c)(1))
                ' A larger id than the template shows that booking inserted a new group row
                ' instead of reusing the template.
                Assert.True(vGruppe > vVorlage)
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("SELECT vorlage FROM flexkcgruppentermine WHERE id=@id", vConn)
                    vCmd.Parameters.AddWithValue("@id", vGruppe)
                    ' The new group row has vorlage 0, so it is an ordinary group and not a
                    ' template.
                    Assert.Equal(0, CInt(vCmd.ExecuteScalar()))
                End Using
                vForm.ButtonListeLoeschen.PerformClick()
                vForm.Close()
                ' Both the template and its copy are deleted, so later tests find no extra groups.
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("DELETE FROM flexkcgruppentermine WHERE id IN (@v, @g)", vConn)
                    vCmd.Parameters.AddWithValue("@v", vVorlage)
                    vCmd.Parameters.AddWithValue("@g", vGruppe)
                    vCmd.ExecuteNonQuery()
                End Using
                TerminUi.TagZuruecksetzen(vDienstag, 1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminzettel_zeigtMarkiertenTerminMitQRCode()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vTag As Date = TerminUi.Werktag(2, 1)
                TerminUi.TagZuruecksetzen(vTag, 1)
                ' The appointment 08:30 "Mustermann, Max\1" (slot 3 of the day).
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("UPDATE flexkc SET T3=@t, N3=@n WHERE BEHANDLER='01BEHANDLER' AND DATUM=@datum", vConn)
                    vCmd.Parameters.AddWithValue("@t", "Mustermann, Max\1")
                    vCmd.Parameters.AddWithValue("@n", "KG1001")
                    vCmd.Parameters.AddWithValue("@datum", vTag.Date)
                    vCmd.ExecuteNonQuery()
                End Using
                Dim vSpalte As Integer = Await TagMarkieren(vTag)
                Dim vSlot As Integer = -1
                ' BelegteTermine gives the number of Kalender entries of that day and column.
                ' Field 0 is the name and field 2 the start. If several entries match, the last
                ' one is kept.
                For i As Integer = 0 To BelegteTermine(1, vSpalte) - 1
                    If Kalender(1, vSpalte, i, 0) = "Mustermann, Max\1" AndAlso Kalender(1, vSpalte, i, 2).StartsWith("08:30") Then vSlot = i
                Next
                Assert.True(vSlot >= 0)
                Dim vZeile As Integer = 0
                ' Grid rows and Kalender entries are numbered differently. The row is advanced
                ' until KalenderIndexErmitteln maps it to the wanted entry, which gives the row to
                ' mark.
                While KalenderIndexErmitteln(1, vSpalte, vZeile) < vSlot
                    vZeile += 1
                End While
                ' Only the row of the mark changes; day and column stay from TagMarkieren.
                markierterTermin(2) = vZeile
                ' A print template with the QR code of each appointment's calendar entry.
                Dim vVorlage As String = IO.Path.Combine(vRun, "tp", "vorlagen", vMandant, "test_qr.shtml")
                ' The [TERMINE]…[/TERMINE] block is repeated per appointment, with the xx
                ' placeholders replaced by that appointment's values. QRaxx adds its QR code.
                IO.File.WriteAllText(vVorlage, "<html><body>[TERMINE]<p><!--DATUMxx--> <!--ZEITxx--> <!--STAMM04xx--></p><!--QRaxx-->[/TERMINE]</body></html>")
                ' The current entry (1,0) is read before the new array replaces it, so the
                ' practice-file setting is kept while the template becomes test_qr.shtml.
                vTerminvorlage_Druck = New String(1, 1) {{"1", "QR"}, {vTerminvorlage_Druck(1, 0), "test_qr.shtml"}}

                ' The menu builds the slip from the marked calendar appointment only, which is why
                ' exactly one list entry is expected.
                Menue("TerminzettelAnzeigenToolStripMenuItem")

                Assert.Equal(1, TerminlisteCount)
                Assert.Equal("Mustermann, Max\1", Terminlistenfeld(2, 1))
                ' The list stores the start as "HH:mm", without seconds.
                Assert.Equal("08:30", Terminlistenfeld(1, 1))
                Dim vZettel As Terminliste = MyProject.Forms.Terminliste
                Assert.True(vZettel.Visible)
                Assert.Contains(vTag.ToString("dd.MM.yyyy") & " 08:30 Mustermann", vZettel.vHTML)
                ' The QR code is embedded as an inline base64 PNG, so the HTML needs no image
                ' file.
                Assert.Contains("<img src='data:image/png;base64,", vZettel.vHTML)
                Assert.NotNull(vZettel.PictureBox_Vorschau.Image)
                ' The QR code holds the appointment's VEVENT: at 4 pixels per module and the
                ' 4-module quiet zone a version-1 code is already 116 pixels wide.
                Using vQR As Bitmap = vZettel.qrcodeGen(Get_icsExportString(1, True))
                    Assert.Equal(vQR.Width, vQR.Height)
                    ' 21 modules plus 4 on each side make 29 modules, and 29 × 4 = 116. Longer
                    ' content needs a larger version, so only the lower bound is checked.
                    Assert.True(vQR.Width >= 116)
                End Using
                vZettel.Close()
                TerminUi.TagZuruecksetzen(vTag, 1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminzettel_druckenSendetBelegAnDenBelegdrucker()
        ' The note contains "&" and "ü", so the printed text must keep the ampersand and encode
        ' the umlaut for the receipt printer. Finally restores the seeded note.
        Patientennotiz("Knie & Hüfte")
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    Dim vDatei As String = IO.Path.Combine(vRun, "printer-net.bin")
                    Dim vPort As String = If(Environment.GetEnvironmentVariable("WP_PRINTER_PORT"), "9100")
                    Dim vEinstellung As New Specialized.StringCollection
                    ' The host and port sit in the second and third entries of the collection;
                    ' GlobaleVariablenLesen reads the new values into the program's globals.
                    vEinstellung.AddRange({"1", "127.0.0.1", vPort, "", "", "576", "48", "64"})
                    MySettings.Default.ESCPOS = vEinstellung
                    GlobaleVariablenLesen()
                    ' The shipped slip with a line of master data (the patient's note) in each appointment.
                    Dim vOrdner As String = IO.Path.Combine(vRun, "tp", "vorlagen", vMandant)
                    ' The shipped receipt template is copied with one extra [TEXT] line carrying
                    ' STAMM13 inside each appointment block, which brings the patient note into
                    ' the print.
                    IO.File.WriteAllText(IO.Path.Combine(vOrdner, "test_beleg.tpl"), IO.File.ReadAllText(IO.Path.Combine(vOrdner, vTerminvorlage_ESCPOS(1, 1))).Replace("[/TERMINE]", "[TEXT]1,<!--STAMM13xx-->" & vbCrLf & "[/TERMINE]"))
                    vTerminvorlage_ESCPOS(1, 1) = "test_beleg.tpl"
                    ' New String(6, 99) gives fields 0 to 6 for entries 0 to 99. The list uses
                    ' entries from 1, so entry 0 stays empty.
                    Terminlistenfeld = New String(6, 99) {}
                    Terminlistenfeld(0, 1) = "15.12.2026" : Terminlistenfeld(1, 1) = "09:00" : Terminlistenfeld(2, 1) = "Mustermann, Max\1"
                    Terminlistenfeld(3, 1) = "KG1001" : Terminlistenfeld(4, 1) = "30" : Terminlistenfeld(5, 1) = "09:30" : Terminlistenfeld(6, 1) = Matchcode(1)
                    TerminlisteCount = 1
                    ' The file's length before printing lets the test read only the bytes this
                    ' print adds. The file has to exist already.
                    Dim vVorher As Long = New IO.FileInfo(vDatei).Length
                    Dim vZettel As Terminliste = MyProject.Forms.Terminliste
                    vZettel.Show()
                    Dim vIndex As Integer = -1
                    ' The last template whose name starts with "Belegdrucker" is chosen, and the
                    ' assertion fails if none is listed.
                    For i As Integer = 0 To vZettel.ComboBox_Vorlage.Items.Count - 1
                        If CStr(vZettel.ComboBox_Vorlage.Items(i)).StartsWith("Belegdrucker") Then vIndex = i
                    Next
                    Assert.True(vIndex >= 0)
                    vZettel.ComboBox_Vorlage.SelectedIndex = vIndex
                    vZettel.Button2_Reload.PerformClick()
                    vZettel.Drucken(False)
                    Dim vEnde As Date = Now.AddSeconds(10)
                    ' The loop waits up to 10 s for the file to grow; the short pause after it
                    ' lets the rest of the data arrive.
                    While New IO.FileInfo(vDatei).Length = vVorher AndAlso Now < vEnde
                        Await Task.Delay(100)
                    End While
                    Await Task.Delay(300)
                    Dim vBytes() As Byte = IO.File.ReadAllBytes(vDatei).Skip(CInt(vVorher)).ToArray()
                    ' The bytes are decoded with code page 850, so the "ü" of the note compares as
                    ' text.
                    Dim vText As String = Text.Encoding.GetEncoding(850).GetString(vBytes)
                    Assert.Contains("15.12.2026 09:00", vText)
                    Assert.Contains("Mustermann, Max", vText)
                    Assert.Contains("Knie & Hüfte", vText)
                    vZettel.Close()
                End Function)
        Finally
            Patientennotiz("bevorzugt vormittags")
        End Try
    End Sub

    ''' <summary>Sets pat5.pat_text of patient 1 (seeded "bevorzugt vormittags").</summary>
    Private Shared Sub Patientennotiz(pText As String)
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("UPDATE pat5 SET pat_text=@t WHERE id=1", vConn)
            vCmd.Parameters.AddWithValue("@t", pText)
            vCmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub Terminliste_icsOeffnen_liestDauerInMinuten()
        TerminUi.Ausfuehren(
            Async Function()
                Terminlistenfeld = New String(6, 99) {}
                Terminlistenfeld(0, 1) = "15.12.2026" : Terminlistenfeld(1, 1) = "09:00" : Terminlistenfeld(2, 1) = "Mustermann, Max\1"
                ' A 60-minute appointment is used because a 30-minute default would hide a
                ' duration read in the wrong unit.
                Terminlistenfeld(3, 1) = "KG1001" : Terminlistenfeld(4, 1) = "60" : Terminlistenfeld(5, 1) = "10:00" : Terminlistenfeld(6, 1) = Matchcode(1)
                TerminlisteCount = 1
                Dim vDatei As String = IO.Path.Combine(vRun, "test_liste.ics")
                ' The list is exported to an .ics file, which Load_icsExportFile reads back into
                ' the list.
                IO.File.WriteAllText(vDatei, Get_icsExportString(0, True))
                ' Mono's file dialog: the path goes into its file name box, then "Öffnen" is clicked.
                Using w As New WAZTests.Dialogwaechter(
                    Sub(dlg)
                        ' The guard receives the dialog's form. Its private owner field holds the
                        ' FileDialog whose file name box and open button are set and clicked.
                        Dim vDialog As Object = dlg.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                        CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(vDialog), ComboBox).Text = vDatei
                        CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(vDialog), Button).PerformClick()
                    End Sub)
                    ' The open dialog is shown modally inside this call, and the guard answers it
                    ' with the exported file's path.
                    Load_icsExportFile()
                End Using
                IO.File.Delete(vDatei)
                Assert.Equal(1, TerminlisteCount)
                Assert.Equal("09:00", Terminlistenfeld(1, 1))
                ' The duration must come back as 60 minutes from the file's start and end.
                Assert.Equal("60", Terminlistenfeld(4, 1))
                ' The await keeps the body a real async function for Ausfuehren.
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminzettel_seitenvorlageNimmtPraxiszeilenAusDerSeitenPraxisdatei()
        TerminUi.Ausfuehren(
            Async Function()
                ' <!--PRAXISn--> of a page template is line n of [TERMIN_DRUCK] FilePraxis (HTML code).
                Dim vOrdner As String = IO.Path.Combine(vRun, "tp", "vorlagen", vMandant)
                ' The practice file has two lines, so PRAXIS2 must take the second one, the italic
                ' line.
                IO.File.WriteAllText(IO.Path.Combine(vOrdner, "test_praxis.shtml"), "Praxis Seite" & vbCrLf & "<i>Zeile 2</i>" & vbCrLf)
                IO.File.WriteAllText(IO.Path.Combine(vOrdner, "test_kopf.shtml"), "<p><!--PRAXIS2--></p>")
                ' Row 1 pairs the practice file (column 0) with the page template (column 1).
                vTerminvorlage_Druck = New String(1, 1) {{"1", "Kopf"}, {"test_praxis.shtml", "test_kopf.shtml"}}
                ' With no appointments only the page itself is rendered.
                TerminlisteCount = 0
                Dim vZettel As Terminliste = MyProject.Forms.Terminliste
                vZettel.Show()
                vZettel.ComboBox_Vorlage.SelectedIndex = 0
                vZettel.Button2_Reload.PerformClick()
                ' The practice line is inserted as HTML without escaping, unlike TextBox1 text in
                ' the block test.
                Assert.Equal("<p><i>Zeile 2</i></p>", vZettel.vHTML)
                vZettel.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Rules

    <Fact>
    Public Sub Terminfolge_SchliessenVerstecktDasEineFenster()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As Terminfolge = frm_Terminfolge
                ' Opening through the menu must also set frm_TerminfolgeAktiv.
                Menue("TerminfolgeAnlegenToolStripMenuItem")
                Assert.True(vForm.Visible)
                Assert.True(frm_TerminfolgeAktiv)
                vForm.Close()
                ' The short delay lets the close and its handlers run before the state is checked.
                Await Task.Delay(10)
                Assert.False(vForm.IsDisposed)
                Assert.False(vForm.Visible)
                Assert.False(frm_TerminfolgeAktiv)
                ' Closing only hides the window, so frm_Terminfolge still refers to the same
                ' undisposed instance.
                Assert.Same(vForm, frm_Terminfolge)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_abgewieseneBuchung_laesstBehandlerUndIniWieVorher()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                Dim vForm As Terminfolge = Await LeeresFenster(vDienstag)
                vForm.Editierpanel_T_Neu.Text = "Musterfrau, Erika\2"
                vForm.NumericUpDown_TD.Value = 30
                vForm.Terminfolge_Vorschlagslisten_initialisieren()
                GetType(Terminfolge).GetMethod("DataGridView1_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(vForm, {vForm.DataGridView1, New DataGridViewCellEventArgs(1, 0)})
                ' Another workstation takes the reserved 08:00 before "Buchen".
                Dim vSlot As Integer = TerminUi.Tag(vDienstag, 1).FindIndex(Function(s) s.StartsWith("||08:00|")) + 1
                Using vConn = TerminUi.Verbindung(), vCmd As New MySqlConnector.MySqlCommand("UPDATE flexkc SET T" & vSlot & "=@t, N" & vSlot & "=@n WHERE BEHANDLER='01BEHANDLER' AND DATUM=@datum", vConn)
                    vCmd.Parameters.AddWithValue("@t", "Fremd, Fritz\7")
                    vCmd.Parameters.AddWithValue("@n", "KG7007")
                    vCmd.Parameters.AddWithValue("@datum", vDienstag.Date)
                    vCmd.ExecuteNonQuery()
                End Using
                ' The column layout and the ini set are saved before booking, to check that the
                ' rejected booking leaves them as they were.
                Dim vBehandler As Byte() = Behandler.Take(7).ToArray()
                Dim vSet As String = iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1")
                vForm.Button_Buchen.PerformClick()
                Dim vEnde As Date = Now.AddSeconds(60)
                ' The wait ends once at least two messages have come and Behandler matches the
                ' saved copy again, or after 60 s.
                While Not (TerminUi.vMeldungen.Count >= 2 AndAlso Behandler.Take(7).SequenceEqual(vBehandler)) AndAlso Now < vEnde
                    Await Task.Delay(100)
                End While
                Await Task.Delay(2000)
                Assert.Contains(TerminUi.vMeldungen, Function(m) m.StartsWith("Terminkonflikt"))
                Assert.Equal(vBehandler, Behandler.Take(7).ToArray())
                Assert.Equal(vSet, iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1"))
                ' Each of the seven ini column entries must still hold the number from Behandler.
                Assert.Equal(vBehandler.Select(Function(b) b.ToString), Enumerable.Range(1, 7).Select(Function(i) iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & i, False, "0")))
                ' The other booking stays in the slot, so the rejected booking did not overwrite
                ' it.
                Assert.Contains("Fremd, Fritz\7|KG7007|08:00|08:30", TerminUi.Tag(vDienstag, 1))
                vForm.ButtonListeLoeschen.PerformClick()
                vForm.Close()
                TerminUi.TagZuruecksetzen(vDienstag, 1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminfolge_AnfahrtHakenBerechnetVorschlaegeNeu()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vDienstag As Date = TerminUi.Werktag(1, 1)
                Await TagMarkieren(vDienstag)
                Dim vForm As Terminfolge = frm_Terminfolge
                ' The grid is emptied and the box toggled (Not), so its change handler runs
                ' whatever the state was. Rows that reappear can only come from rebuilding the
                ' proposals.
                vForm.DataGridView1.Rows.Clear()
                vForm.CheckBox_Anfahrt.Checked = Not vForm.CheckBox_Anfahrt.Checked
                Assert.True(vForm.DataGridView1.Rows.Count > 0)
                vForm.DataGridView1.Rows.Clear()
                vForm.CheckBox_Abfahrt.Checked = Not vForm.CheckBox_Abfahrt.Checked
                Assert.True(vForm.DataGridView1.Rows.Count > 0)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminzettel_wiederholtTerminblockJeTermin()
        TerminUi.Ausfuehren(
            Async Function()
                        Dim vVorlage As String = IO.Path.Combine(vRun, "tp", "vorlagen", vMandant, "test_block.shtml")
                ' The head uses NAME02 and TEXT1, and the block repeats per entry with the
                ' two-digit index Nxx and the time ZEITxx.
                IO.File.WriteAllText(vVorlage, "<p>Kopf <!--NAME02--> <!--TEXT1--></p>[TERMINE]<p>T<!--Nxx-->=<!--ZEITxx--></p>[/TERMINE]<p>Ende</p>")
                ' The empty practice-file entry means the template uses no practice lines.
                vTerminvorlage_Druck = New String(1, 1) {{"1", "Block"}, {"", "test_block.shtml"}}
                Terminlistenfeld = New String(6, 99) {}
                For i As Integer = 1 To 2
                    ' For i = 1 and 2 the times are "0" & 8 and "0" & 9, so 08:00 and 09:00, and
                    ' the ends are 08:30 and 09:30.
                    Terminlistenfeld(0, i) = "1" & i & ".12.2026" : Terminlistenfeld(1, i) = "0" & (7 + i) & ":00"
                    Terminlistenfeld(2, i) = "Person " & i : Terminlistenfeld(3, i) = "" : Terminlistenfeld(4, i) = "30"
                    Terminlistenfeld(5, i) = "0" & (7 + i) & ":30" : Terminlistenfeld(6, i) = ""
                Next
                TerminlisteCount = 2
                Dim vZettel As Terminliste = MyProject.Forms.Terminliste
                vZettel.Show()
                vZettel.ComboBox_Vorlage.SelectedIndex = 0
                ' "<" in the free text must come out escaped as "&lt;" in the HTML.
                vZettel.TextBox1.Text = "a<b"
                vZettel.Button2_Reload.PerformClick()
                ' The head is rendered once and its NAME02 shows entry 2's patient. The block is
                ' rendered once per entry, with indices 01 and 02.
                Assert.Equal("<p>Kopf Person 2 a&lt;b</p><p>T01=08:00</p><p>T02=09:00</p><p>Ende</p>", vZettel.vHTML)
                vZettel.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

End Class
