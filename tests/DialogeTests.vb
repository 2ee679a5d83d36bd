Imports MySqlConnector
Imports Wochenplan.My

' Tests of the dialogs (login, therapist columns, therapist selection, patient lookup, master data,
' deadline report, appointment search). They run the program's own code on the UI thread of
' TerminUi (TerminTests.vb) against the stub MariaDB of stubs/env.sh; dialogs and message boxes
' are answered by WAZTests.Dialogwaechter.
Public Class DialogeTests

    ''' <summary>Every test starts from the seeded therapist columns (other test classes change them).</summary>
    Public Sub New()
        ' Copies seven entries into the shared Behandler array: columns 1 to 3 get therapists 1, 2
        ' and 3, and columns 4 to 7 get 0, which the tests below treat as an empty column.
        ' Array.Copy throws if Behandler has fewer than seven elements.
        Array.Copy(New Byte() {1, 2, 3, 0, 0, 0, 0}, Behandler, 7)
    End Sub

    ''' <summary>The first seeded host user: name, plain password, rights string.</summary>
    Private Shared Function GespeicherterBenutzer() As String()
        ' Opens its own connection through TerminUi.Verbindung and takes the first user in name
        ' order. The Using blocks dispose the command and the connection even when an assert fails
        ' inside them.
        Using vConn = TerminUi.Verbindung(), vCmd As New MySqlCommand("SELECT name, passwort, rechte FROM benutzer ORDER BY name LIMIT 1", vConn)
            Using vReader = vCmd.ExecuteReader()
                ' An empty benutzer table fails the calling test here, with this message, rather
                ' than with an index error later.
                Assert.True(vReader.Read(), "kein Benutzer in der Tabelle benutzer")
                ' The stored password goes through tpEntschluesseln before it is returned, so
                ' index 1 holds what a user types into the login box. Index 0 is the name and
                ' index 2 the rights string.
                Return {vReader("name").ToString, tpEntschluesseln(vReader("passwort").ToString, False), vReader("rechte").ToString}
            End Using
        End Using
    End Function

    ''' <summary>Monday of the current week plus pTage, as day offset from today (Suchfilter).</summary>
    Private Shared Function TagVersatz(pDatum As Date) As Integer
        ' Gives the whole days from today to pDatum, with the time of day dropped: a date three
        ' days back gives -3, and today gives 0. The search filters below use these values as
        ' their day offsets.
        Return (pDatum.Date - Today).Days
    End Function

    ''' <summary>
    ''' Answers the dialog of type T with pAktion; any other modal window (an error message of the
    ''' code under test) and a dialog the action left open are closed, so that no test waits on it.
    ''' </summary>
    Private Shared Function Waechter(Of T As Form)(pAktion As Action(Of T)) As WAZTests.Dialogwaechter
        ' The callback receives each dialog the watcher meets. Callers keep the watcher in a Using
        ' block around the call that opens the dialog.
        Return New WAZTests.Dialogwaechter(
            Sub(dlg)
                ' Only a dialog whose runtime type is T, or derives from it, gets the test's
                ' action.
                If TypeOf dlg Is T Then
                    pAktion(CType(dlg, T))
                    ' a dialog the action left open ends the wait (the asserts then tell why)
                    If dlg.Visible AndAlso dlg.DialogResult = DialogResult.None Then dlg.DialogResult = DialogResult.Abort
                Else
                    ' Any other window is an unexpected message. It is accepted with OK and
                    ' closed, so the dialog the test waits for can still come up.
                    dlg.DialogResult = DialogResult.OK
                    dlg.Close()
                End If
            End Sub)
    End Function

    ''' <summary>Closes the message boxes the code under test shows; Gesehen lists their texts.</summary>
    Private Shared Function Meldungen() As WAZTests.Dialogwaechter
        ' Unlike Waechter, it checks no type. The tests that use it show their form with Show, so
        ' the only modal windows are the messages of the code under test, and each one is accepted
        ' with OK.
        Return New WAZTests.Dialogwaechter(
            Sub(dlg)
                dlg.DialogResult = DialogResult.OK
                dlg.Close()
            End Sub)
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' Form5_Anmelden

    <Fact>
    Public Sub Anmelden_perStartargument_setztRechteDesBenutzers()
        ' The user is read before Ausfuehren, on the test thread, so the query does not run inside
        ' the UI work.
        Dim vBenutzer() As String = GespeicherterBenutzer()
        ' Ausfuehren runs this async function on the UI thread. The final Await Task.Delay(1), as
        ' in the other tests, gives the function an await and lets already queued messages run
        ' before it ends.
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm = MyProject.Forms.Form5_Anmelden
                ' as Form1_Shown does it for -U:
                vForm.Show()
                ' Only the password is typed, and the user's name is then checked through
                ' UserAktiv.
                vForm.TextBox1.Text = vBenutzer(1)
                vForm.Button1.PerformClick()
                ' A successful login hides the form.
                Assert.False(vForm.Visible)
                ' Userlevel(0) is true after this login; the wrong-password test expects it to be
                ' false.
                Assert.True(vForm.Userlevel(0))
                ' Userlevel(i) must match character i of the rights string, and character 0 is not
                ' compared. With rights "0101" this expects True for 1 and 3, and False for 2 and
                ' for 4 to 20, since i = 4 is already past the end of the string.
                For i As Integer = 1 To 20
                    Assert.Equal(i < vBenutzer(2).Length AndAlso vBenutzer(2)(i) = "1"c, vForm.Userlevel(i))
                Next
                Assert.Equal(vBenutzer(1), vForm.ReturnPassword)
                Assert.Equal(vBenutzer(0), UserAktiv)
                Await Task.Delay(1)
            End Function)
    End Sub

    ''' <summary>
    ''' Logs in first, so the wrong password has to undo a login that already exists instead of
    ''' merely leaving an empty state.
    ''' </summary>
    <Fact>
    Public Sub Anmelden_mitFalschemKennwort_bleibtAbgemeldet()
        Dim vBenutzer() As String = GespeicherterBenutzer()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm = MyProject.Forms.Form5_Anmelden
                ' Anmelden with the right password returns True and sets the rights that the later
                ' asserts expect to be gone.
                Assert.True(vForm.Anmelden(vBenutzer(1)))
                Dim vTexte As List(Of String)
                ' The wrong password brings up a message box; Meldungen accepts it so that
                ' PerformClick returns.
                Using w = Meldungen()
                    vForm.Show()
                    vForm.TextBox1.Text = vBenutzer(1) & "-falsch"
                    vForm.Button1.PerformClick()
                    ' The texts are taken inside the Using, while the watcher still exists.
                    vTexte = w.Gesehen
                End Using
                Assert.Contains(vTexte, Function(s) s.Contains("nicht angemeldet"))
                ' Lets queued messages run before the form's visibility is checked.
                Await Task.Delay(1)
                Assert.False(vForm.Visible)
                ' Rights, stored password and active user are all cleared rather than kept from
                ' the earlier Anmelden.
                Assert.False(vForm.Userlevel(0))
                Assert.False(vForm.Userlevel(2))
                Assert.Equal("", vForm.ReturnPassword)
                Assert.Equal("", UserAktiv)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form6_Behandler_bearbeiten

    <Fact>
    Public Sub Behandlerspalten_gewaehlterBehandlerStehtInDerIniUndInDerSpalte()
        ' Writes the seeded columns into the ini itself, so the test does not depend on what other
        ' test classes left there.
        TerminUi.Ausfuehren(
            Async Function()
                ' The seeded columns (other tests may have changed them): therapists 1, 2, 3.
                iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", "0")
                For i As Integer = 0 To 6
                    ' Key BehandlerN gets therapist N for N up to 3, and 0 after that: i = 0
                    ' writes Behandler1 = 1, and i = 5 writes Behandler6 = 0.
                    iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, If(i < 3, (i + 1).ToString, "0"))
                Next
                ' Reloads the globals from the ini, so that Behandler matches what was just
                ' written.
                GlobaleVariablenLesen(Nothing)
                Dim vAlt(6) As Byte
                ' Takes a snapshot of the columns and of Set. The Finally block writes both back,
                ' so the following tests see the same columns whatever happens here.
                Array.Copy(Behandler, vAlt, 7)
                Dim vSetAlt As String = iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1")
                Try
                    ' the therapist of column 3 moves to column 7
                    Dim vNeu As Byte = vAlt(2)
                    ' Column 3 must hold a therapist, or there would be nothing to move.
                    Assert.True(vNeu > 0)
                    Dim vErgebnis As DialogResult
                    Using w = Waechter(Of Form6_Behandler_bearbeiten)(
                        Sub(f)
                            ' Set index 0 is what makes the ini value Set equal "0" below, and
                            ' ComboBox3 index 0 empties column 3.
                            f.ComboBox_Set.SelectedIndex = 0
                            f.ComboBox3.SelectedIndex = 0
                            ' Items are listed as the matchcode followed by the number in
                            ' brackets; therapist 3, for example, is Matchcode(3) & " (3)".
                            f.ComboBox7.SelectedItem = Matchcode(vNeu) & " (" & vNeu.ToString & ")"
                            f.Button_OK.PerformClick()
                        End Sub)
                        ' The default instance is shown modally. The watcher's action presses OK,
                        ' and ShowDialog returns the result the form set.
                        vErgebnis = MyProject.Forms.Form6_Behandler_bearbeiten.ShowDialog()
                    End Using
                    Assert.Equal(DialogResult.OK, vErgebnis)
                    ' The new layout is stored in the ini: Set is 0, column 3 is emptied, and
                    ' column 7 holds the moved therapist.
                    Assert.Equal("0", iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1"))
                    Assert.Equal("0", iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler3", False, ""))
                    Assert.Equal(vNeu.ToString, iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler7", False, ""))
                    ' After a reload the array matches the ini: index 6 is column 7, index 2 is
                    ' column 3, and column 1 is untouched.
                    GlobaleVariablenLesen(Nothing)
                    Assert.Equal(vNeu, Behandler(6))
                    Assert.Equal(CByte(0), Behandler(2))
                    Assert.Equal(vAlt(0), Behandler(0))
                Finally
                    ' Restores the ini first, then reloads the globals and also copies the
                    ' snapshot back into Behandler.
                    iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", vSetAlt)
                    For i As Integer = 0 To 6
                        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, vAlt(i).ToString)
                    Next
                    GlobaleVariablenLesen(Nothing)
                    Array.Copy(vAlt, Behandler, 7)
                End Try
                Await Task.Delay(1)
            End Function)
    End Sub

    ''' <summary>
    ''' With nothing changed, pressing OK does not report OK; the dialog ends with Cancel.
    ''' </summary>
    <Fact>
    Public Sub Behandlerspalten_ohneAenderung_liefertAbbruch()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vErgebnis As DialogResult
                Using w = Waechter(Of Form6_Behandler_bearbeiten)(Sub(f) f.Button_OK.PerformClick())
                    vErgebnis = MyProject.Forms.Form6_Behandler_bearbeiten.ShowDialog()
                End Using
                Assert.Equal(DialogResult.Cancel, vErgebnis)
                Await Task.Delay(1)
            End Function)
    End Sub

    ''' <summary>
    ''' Expects a therapist placed in a second column to be refused, with the form staying open.
    ''' </summary>
    <Fact>
    Public Sub Behandlerspalten_doppelterBehandler_wirdAbgewiesen()
        TerminUi.Ausfuehren(
            Async Function()
                ' Kept to prove afterwards that the ini was not written.
                Dim vVorher As String = iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler7", False, "")
                ' A fresh instance is shown without ShowDialog, so the test can click and then see
                ' whether the form is still open; only the error message is modal.
                Dim vForm As New Form6_Behandler_bearbeiten
                vForm.Show()
                vForm.ComboBox_Set.SelectedIndex = 0
                ' Column 7 gets the same therapist as column 1.
                vForm.ComboBox7.SelectedItem = Matchcode(Behandler(0)) & " (" & Behandler(0).ToString & ")"
                Using w = Meldungen()
                    vForm.Button_OK.PerformClick()
                    Assert.Contains(w.Gesehen, Function(s) s.Contains("mehreren Spalten"))
                End Using
                ' The form is still open, and Behandler7 in the ini is as it was before.
                Assert.True(vForm.Visible)
                Assert.Equal(vVorher, iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler7", False, ""))
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form_BehandlerAuswahl

    <Fact>
    Public Sub Behandlerauswahl_alle_liefertDieAktivenNummern()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vErgebnis As DialogResult
                Using w = Waechter(Of Form_BehandlerAuswahl)(
                    Sub(f)
                        ' Unchecking first makes sure that checking is a real change, which fires
                        ' CheckedChanged even when the box was already checked.
                        f.CheckBox_AlleAuswaehlen.Checked = False
                        f.CheckBox_AlleAuswaehlen.Checked = True
                        f.Button_OK.PerformClick()
                    End Sub)
                    vErgebnis = MyProject.Forms.Form_BehandlerAuswahl.ShowDialog()
                End Using
                Assert.Equal(DialogResult.OK, vErgebnis)
                ' For each number from 0 to 99, the box must be checked exactly when
                ' MatchcodeAktiv reports that therapist as active, so inactive ones stay
                ' unchecked.
                For nr As Integer = 0 To 99
                    Assert.Equal(MatchcodeAktiv(nr), MyProject.Forms.Form_BehandlerAuswahl.CheckBox_Alle(nr))
                Next
                ' Guards against an all-false result passing the loop: therapist 1 must be
                ' selected.
                Assert.True(MyProject.Forms.Form_BehandlerAuswahl.CheckBox_Alle(1))
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Behandlerauswahl_ohneHaken_bleibtOffen()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form_BehandlerAuswahl
                vForm.Show()
                ' Checked and then unchecked, so the change to False is a real change that fires
                ' CheckedChanged.
                vForm.CheckBox_AlleAuswaehlen.Checked = True
                vForm.CheckBox_AlleAuswaehlen.Checked = False
                Using w = Meldungen()
                    vForm.Button_OK.PerformClick()
                    ' With no therapist chosen, OK shows this message, and the form stays open
                    ' without selecting therapist 1.
                    Assert.Contains(w.Gesehen, Function(s) s.Contains("mindestens einen Behandler"))
                End Using
                Assert.True(vForm.Visible)
                Assert.False(vForm.CheckBox_Alle(1))
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form_Patientenauswahl

    <Fact>
    Public Sub Patientenauswahl_perRezept_liefertNameMitPatientenNummer()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form_Patientenauswahl
                ' The name is empty, so the lookup starts from the prescription code alone.
                vForm.defaultPatName = ""
                vForm.defaultRezeptcode = "KG1002\1"
                Dim vErgebnis As DialogResult
                ' OK is pressed straight after opening and takes the entry the lookup found.
                Using w = Waechter(Of Form_Patientenauswahl)(Sub(f) f.Button_OK.PerformClick())
                    vErgebnis = vForm.ShowDialog()
                End Using
                Assert.Equal(DialogResult.OK, vErgebnis)
                ' ReturnT is the calendar text with the patient number after the backslash, and
                ' ReturnN is the code without the part from the backslash on.
                Assert.Equal("Schmidt, Anna\3", vForm.ReturnT)
                Assert.Equal("KG1002", vForm.ReturnN)
                ' the minutes of KG1002's appointments in the calendar
                Assert.Equal("30", vForm.ReturnTD)
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Patientenauswahl_perName_listetAlleRezepteDesPatienten()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form_Patientenauswahl
                ' the calendar text of an appointment: the number after "\" finds the patient
                vForm.defaultPatName = "Mustermann, Max\1"
                ' The code given here does not narrow the list: both prescriptions of patient 1
                ' are expected.
                vForm.defaultRezeptcode = "@FREI"
                vForm.Show()
                Dim vRezepte As New List(Of String)
                ' Every row must belong to patient 1 in column 0, and column 4 holds the
                ' prescription code.
                For Each vZeile As DataGridViewRow In vForm.DataGridView1.Rows
                    Assert.Equal("1", vZeile.Cells(0).Value.ToString)
                    vRezepte.Add(vZeile.Cells(4).Value.ToString)
                Next
                ' Sorted before comparing, so the order of the grid rows does not matter.
                Assert.Equal({"ER3001", "KG1001"}, vRezepte.OrderBy(Function(s) s).ToArray())
                ' The name box shows the name without the number part.
                Assert.Equal("Mustermann, Max", vForm.TextBox_Name.Text)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Patientenauswahl_abgerechnetesRezept_kommtAusFaktura()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form_Patientenauswahl
                vForm.Show()
                ' Searches by code alone, on a form opened without defaults.
                vForm.TextBox_Rezeptcode.Text = "KG0999"
                vForm.Button_Suchen.PerformClick()
                ' Expects exactly one hit, for patient 2, with the status "abgerechnet" in column
                ' 6.
                Assert.Equal(1, vForm.DataGridView1.Rows.Count)
                Assert.Equal("2", vForm.DataGridView1.Rows(0).Cells(0).Value.ToString)
                Assert.Equal("abgerechnet", vForm.DataGridView1.Rows(0).Cells(6).Value.ToString)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Patientenauswahl_ohneTreffer_OKgibtNichtsZurueck()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form_Patientenauswahl
                ' Guid format N yields 32 hex digits with no hyphens, so the name matches no
                ' seeded patient.
                vForm.defaultPatName = "Unbekannt-" & Guid.NewGuid.ToString("N")
                vForm.Show()
                Assert.Equal(0, vForm.DataGridView1.Rows.Count)
                Using w = Meldungen()
                    vForm.Button_OK.PerformClick()
                    Assert.Contains(w.Gesehen, Function(s) s.Contains("Patienten aus der Liste"))
                End Using
                ' OK without a chosen row shows a message and does not close the form:
                ' DialogResult stays None, and nothing is returned.
                Assert.Equal(DialogResult.None, vForm.DialogResult)
                Assert.Equal("", vForm.ReturnT)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form_Stammdatenansicht

    ''' <summary>Opens the master data of slot pSlot (0-based) of therapist 1 on Monday of the current week.</summary>
    Private Shared Async Function StammdatenZeilen(pSlot As Integer) As Task(Of List(Of String))
        ' Shows the week first; the column and row are then looked up on that calendar.
        Await TerminUi.WocheAnzeigen(TerminUi.Werktag(0, 0))
        Dim vSpalte As Integer = TerminUi.Spalte(1)
        ' The mark holds the day (0 is Monday here), the column and the row that
        ' KalenderZeileErmitteln gives for the slot. KalenderIndexErmitteln turns such a row back
        ' into the slot index, as the Anzeigen test does.
        markierterTermin = {0, vSpalte, KalenderZeileErmitteln(0, vSpalte, pSlot)}
        Dim vZeilen As New List(Of String)
        ' The action copies each grid row as label=value, for example Nachname=Schmidt, and then
        ' closes the form; a cell value of Nothing adds nothing through &.
        Using w = Waechter(Of Form_Stammdatenansicht)(
            Sub(f)
                For Each vZeile As DataGridViewRow In f.DataGridView1.Rows
                    vZeilen.Add(vZeile.Cells(0).Value & "=" & vZeile.Cells(1).Value)
                Next
                f.Close()
            End Sub)
            ' Opened only after the mark is set, since the form shows the marked appointment.
            MyProject.Forms.Form_Stammdatenansicht.ShowDialog()
        End Using
        Return vZeilen
    End Function

    <Fact>
    Public Sub Stammdaten_zeigenPatientUndRezeptDesMarkiertenTermins()
        TerminUi.Ausfuehren(
            Async Function()
                ' Monday, therapist 1, slot 12 (13:30): Schmidt, Anna\3 with KG1002
                Dim vZeilen = Await StammdatenZeilen(11)
                ' The expected dates are counted from today: the prescription is 20 days back, and
                ' the acute period runs from 7 days back to 21 days ahead, all in dd.MM.yyyy.
                Assert.Contains("Patienten-ID=3", vZeilen)
                Assert.Contains("Nachname=Schmidt", vZeilen)
                Assert.Contains("Rezept=KG1002", vZeilen)
                Assert.Contains("Rezeptdatum=" & Today.AddDays(-20).ToString("dd.MM.yyyy"), vZeilen)
                Assert.Contains("Akutpatient=ja, " & Today.AddDays(-7).ToString("dd.MM.yyyy") & " - " & Today.AddDays(21).ToString("dd.MM.yyyy"), vZeilen)
            End Function)
    End Sub

    <Fact>
    Public Sub Stammdaten_freierTermin_ohnePatient()
        TerminUi.Ausfuehren(
            Async Function()
                ' slot 2 (08:00) is an available slot without a patient
                Dim vZeilen = Await StammdatenZeilen(1)
                ' A free slot gives exactly one row, the notice that no patient is assigned.
                Assert.Equal({"Patient=Diesem Termin ist kein Patient zugeordnet."}, vZeilen.ToArray())
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form_DatumInput and Form_Fristencheck (Terminfolge "Fristencheck")

    <Fact>
    Public Sub Fristencheck_fragtDatumUndZeigtBericht()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vTitel As String = ""
                Dim vErsteSpalte As New List(Of String)
                Dim vForm As Terminfolge = frm_Terminfolge
                ' the button works on the shown window, as in the program
                vForm.Show()
                ' Empties the list first, because the expected date and title below rely on an
                ' empty list.
                vForm.ButtonListeLoeschen.PerformClick()
                ' One watcher serves the whole chain of the click: the date dialog first, then the
                ' report, and anything else is accepted with OK.
                Using w As New WAZTests.Dialogwaechter(
                    Sub(dlg)
                        If TypeOf dlg Is Form_DatumInput Then
                            ' OK takes the date the dialog opened on.
                            CType(dlg, Form_DatumInput).Button_OK.PerformClick()
                        ElseIf TypeOf dlg Is Form_Fristencheck Then
                            ' The title and the first column are saved before the report is
                            ' closed; & "" turns a Nothing cell into an empty string.
                            vTitel = dlg.Text
                            For Each vZeile As DataGridViewRow In CType(dlg, Form_Fristencheck).DataGridView1.Rows
                                vErsteSpalte.Add(vZeile.Cells(0).Value & "")
                            Next
                            dlg.Close()
                        Else
                            dlg.DialogResult = DialogResult.OK
                            dlg.Close()
                        End If
                    End Sub)
                    ' The click runs both dialogs while this Using is still open.
                    vForm.Button_Fristencheck.PerformClick()
                End Using
                vForm.Hide()
                ' an empty list: the date dialog opens on today, OK takes it
                Assert.Equal(Today, MyProject.Forms.Form_DatumInput.Termin)
                ' "ddd" follows the current culture. Both sides are formatted with the same call,
                ' so the comparison holds in any culture.
                Assert.Equal("Fristencheck - Rezept vom " & Today.ToString("ddd dd.MM.yyyy"), vTitel)
                Assert.Equal("Vormerkte Termine", vErsteSpalte(1))
                ' Expects three rows plus half the length of vFristen, using integer division: 8
                ' entries give 3 + 4 = 7 rows, and 7 entries give 3 + 3 = 6.
                Assert.Equal(3 + vFristen.Length \ 2, vErsteSpalte.Count)
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub DatumInput_Abbrechen_laesstTerminUnveraendert()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm = MyProject.Forms.Form_DatumInput
                Dim vVorher As New Date(2026, 3, 2)
                ' Termin is set before opening, and the picker must start on it.
                vForm.Termin = vVorher
                Dim vAngezeigt As Date
                Using w = Waechter(Of Form_DatumInput)(
                    Sub(f)
                        ' Recorded when the action runs, before the action changes the picker.
                        vAngezeigt = f.DateTimePicker1.Value.Date
                        ' The picker is moved five days on and the dialog is then cancelled, so
                        ' the test can see that the change does not reach Termin.
                        f.DateTimePicker1.Value = vVorher.AddDays(5)
                        f.Button_Abbrechen.PerformClick()
                    End Sub)
                    Assert.Equal(DialogResult.Cancel, vForm.ShowDialog())
                End Using
                ' The dialog opened on Termin, and after Cancel Termin still holds that date.
                Assert.Equal(vVorher, vAngezeigt)
                Assert.Equal(vVorher, vForm.Termin)
                Await Task.Delay(1)
            End Function)
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' Form3_Terminsuche and the Kalenderblatt search handlers

    <Fact>
    Public Sub Terminsuche_Text_listetDieTermineDesPatienten()
        Dim vMontag As Date = TerminUi.Werktag(0, 0)
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form3_Terminsuche
                ' Fields are separated by ";". The first two are day offsets from today (equal
                ' here, so only that day is searched); then come time, time mode, text and text
                ' mode, and the last field is the therapist's matchcode. If Monday was three days
                ' ago, the filter begins "-3;-3;;egal;Schmidt".
                vForm.Suchfilter = TagVersatz(vMontag) & ";" & TagVersatz(vMontag) & ";;egal;Schmidt;enthält;25;egal;" & Matchcode(1)
                vForm.Show()
                ' Expects exactly one hit; columns 1, 5 and 6 hold the time, the calendar text and
                ' the code.
                Assert.Equal(1, vForm.DataGridView1.Rows.Count)
                Dim vZeile = vForm.DataGridView1.Rows(0)
                Assert.Equal("13:30", vZeile.Cells(1).Value)
                Assert.Equal("Schmidt, Anna\3", vZeile.Cells(5).Value)
                Assert.Equal("KG1002", vZeile.Cells(6).Value)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub Terminsuche_Anzeigen_markiertDenTerminImKalender()
        Dim vMontag As Date = TerminUi.Werktag(1, 0)
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form3_Terminsuche
                vForm.Suchfilter = TagVersatz(vMontag) & ";" & TagVersatz(vMontag) & ";;egal;Schmidt;enthält;25;egal;" & Matchcode(1)
                vForm.Show()
                ' Every element is set to -1, so the loop below can tell when Anzeigen has set a
                ' mark.
                markierterTermin = {-1, -1, -1}
                ' The mark appears only later, so the loop awaits in 100 ms steps for up to 30
                ' seconds until element 0 is set; if it never is, the asserts below fail.
                vForm.Button_Anzeigen.PerformClick()
                Dim vEnde As Date = Now.AddSeconds(30)
                While markierterTermin(0) = -1 AndAlso Now < vEnde
                    Await Task.Delay(100)
                End While
                ' The calendar now shows the hit's week and marks Monday in therapist 1's column.
                Assert.Equal(vMontag, monDatum.Date)
                Assert.Equal(0, markierterTermin(0))
                Assert.Equal(TerminUi.Spalte(1), markierterTermin(1))
                ' The marked row maps back to slot 11, and that slot's calendar text is the
                ' patient found.
                Assert.Equal(11, KalenderIndexErmitteln(0, markierterTermin(1), markierterTermin(2)))
                Assert.Equal("Schmidt, Anna\3", Kalender(0, markierterTermin(1), 11, 0))
                vForm.Close()
            End Function)
    End Sub

    <Fact>
    Public Sub Terminsuche_Menuevorgabe_listetNurVerfuegbareZeiten()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vKalender = MyProject.Forms.Kalenderblatt
                ' The menu item opens the search window without ShowDialog, and Single requires
                ' exactly one such window to be open.
                vKalender.Terminsuche3.PerformClick()
                Dim vForm = Application.OpenForms.Cast(Of Form).OfType(Of Form3_Terminsuche).Single()
                ' Menu item 3 uses preset index 2, just as item 8 below uses index 7.
                Assert.Equal(Kalenderblatt.TerminsucheVorgaben(2), vForm.Suchfilter)
                ' Expects at least one row, with empty text and code in every row, so only free
                ' times are listed.
                Assert.True(vForm.DataGridView1.Rows.Count > 0)
                For Each vZeile As DataGridViewRow In vForm.DataGridView1.Rows
                    Assert.Equal("", vZeile.Cells(5).Value.ToString.Trim)
                    Assert.Equal("", vZeile.Cells(6).Value.ToString.Trim)
                Next
                ' the next preset goes to the open window
                vKalender.Terminsuche8.PerformClick()
                ' The second preset reuses the open window instead of opening another; Assert.Same
                ' checks that it is the very same instance.
                Assert.Same(vForm, Application.OpenForms.Cast(Of Form).OfType(Of Form3_Terminsuche).Single())
                Assert.Equal(Kalenderblatt.TerminsucheVorgaben(7), vForm.Suchfilter)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    <Fact>
    Public Sub TerminSuchenHotkey_suchtInDerMarkiertenSpalte()
        Dim vMittwoch As Date = TerminUi.Werktag(0, 2)
        TerminUi.Ausfuehren(
            Async Function()
                Await TerminUi.WocheAnzeigen(vMittwoch)
                Dim vSpalte As Integer = TerminUi.Spalte(1)
                ' Marks Wednesday (element 0 is 2) in therapist 1's column, at row 0.
                markierterTermin = {2, vSpalte, 0}
                ' The hotkey builds its filter from the mark: that day only, text not containing
                ' FREI, and the matchcode of therapist 1.
                MyProject.Forms.Kalenderblatt.TerminSuchenHotkeyToolStripMenuItem.PerformClick()
                Dim vForm = Application.OpenForms.Cast(Of Form).OfType(Of Form3_Terminsuche).Single()
                Assert.Equal(TagVersatz(vMittwoch) & ";" & TagVersatz(vMittwoch) & ";;egal;FREI;enthält nicht;25;egal;" & Matchcode(1), vForm.Suchfilter)
                ' the 16 slots of the day that are not free time, Mustermann at 08:30 among them
                Assert.Equal(16, vForm.DataGridView1.Rows.Count)
                ' Mustermann's appointment must be among the hits.
                Assert.Contains(vForm.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells(5).Value.ToString = "Mustermann, Max\1")
                vForm.Close()
            End Function)
    End Sub

    <Fact>
    Public Sub Terminsuche_ungueltigeUhrzeit_listetNichts()
        TerminUi.Ausfuehren(
            Async Function()
                Dim vForm As New Form3_Terminsuche
                ' 25:99 is not a valid time of day.
                vForm.Suchfilter = "0;7;25:99;ab;;ist leer;25;egal;alle"
                vForm.Show()
                ' Nothing is listed, and the count label names the time as the reason.
                Assert.Equal(0, vForm.DataGridView1.Rows.Count)
                Assert.Contains("Uhrzeit", vForm.Label_Anzahl.Text)
                vForm.Close()
                Await Task.Delay(1)
            End Function)
    End Sub

    ''' <summary>
    ''' TerminPasst is Shared, so these cases call it without a form. Each case passes the same
    ''' block from 08:00 to 12:00 with a length of 240 and varies the time and text conditions.
    ''' </summary>
    <Fact>
    Public Sub TerminPasst_UhrzeitGiltFuerUeberlappendeBloecke()
        ' an available block 08:00-12:00 lies partly after 10:00 and partly before 11:00
        Assert.True(Form3_Terminsuche.TerminPasst("", "", "08:00:00", "240", "12:00:00", "ab", "10:00", "ist leer", "", "mindestens", 60))
        ' "bis 11:00" matches because the block starts before 11:00.
        Assert.True(Form3_Terminsuche.TerminPasst("", "", "08:00:00", "240", "12:00:00", "bis", "11:00", "egal", "", "egal", 0))
        ' "ab 12:00" does not match, because the block ends at 12:00 and has no time after it.
        Assert.False(Form3_Terminsuche.TerminPasst("", "", "08:00:00", "240", "12:00:00", "ab", "12:00", "egal", "", "egal", 0))
        ' A block with a patient text and a code fails "ist leer", even though the time condition
        ' is "egal".
        Assert.False(Form3_Terminsuche.TerminPasst("Muster, Max\1", "KG1", "08:00:00", "240", "12:00:00", "egal", "", "ist leer", "", "egal", 0))
    End Sub

End Class
