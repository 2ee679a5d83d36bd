Imports MySqlConnector
Imports Wochenplan.My

''' <summary>
''' Jobs of the Datei menu around the weekly template (WAZ): transfer of the template into the
''' calendar, clearing the calendar and the template, a new empty calendar year, the booking journal
''' and the locks of this workstation -- run through the program's own routines on the UI thread of
''' TerminUi (TerminTests.vb) against the stub MariaDB (stubs/env.sh). The tests write only days
''' from 2030 on and an unused therapist number (and remove them again), so the seeded weeks stay.
''' </summary>
Public Class WAZTests
    Implements IDisposable

#Region "Umgebung"

    Private ReadOnly vRechteAlt As Object
    Private Shared vBehandlerAlt As Byte()

    ' Several runs of the suite may share the stub database at once, so each run writes its own
    ' weeks and its own unused therapist number, both taken from the process id.
    Private Shared ReadOnly vLauf As Integer = Process.GetCurrentProcess().Id Mod 100
    Private Shared ReadOnly vTestBehandler As Integer = 40 + vLauf Mod 50

    ''' <summary>Monday of week pNr of this run (from 2030 on).</summary>
    Private Shared Function Testwoche(pNr As Integer) As Date
        Return New Date(2030, 1, 7).AddDays(7 * (vLauf * 6 + pNr))
    End Function

    ''' <summary>The first Wednesday from pAb on that is no public holiday (the transfer leaves those alone).</summary>
    Private Shared Function Mittwoch(pAb As Date) As Date
        Dim tag As Date = pAb.AddDays((10 - pAb.DayOfWeek) Mod 7)
        While checkFeiertag(tag)
            tag = tag.AddDays(7)
        End While
        Return tag
    End Function

    ''' <summary>The program's start-up (TerminUi) is done before the first test writes its data.</summary>
    Public Sub New()
        TerminUi.Ausfuehren(Function() Task.CompletedTask)
        vRechteAlt = UserLevelAktiv
    End Sub

    ''' <summary>The host user's rights as they were before the test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UserLevelAktiv = vRechteAlt
        If vBehandlerAlt IsNot Nothing Then
            Array.Copy(vBehandlerAlt, Behandler, vBehandlerAlt.Length)
            vBehandlerAlt = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The state each test starts from: the dated calendar, nothing marked, no batch connection,
    ''' therapist 02 (whose seeded template week the transfer tests copy) in a column, a host user
    ''' with the rights 0, 2 and 4 (right 4: clear calendar/WAZ, transfer WAZ, new year,
    ''' delete locks) as the host lookup at the start hands them over (UserLevelAktiv), the frame
    ''' rebuilt with these rights and the refresh timer stopped.
    ''' </summary>
    Private Shared Sub ProgrammVorbereiten()
        WAZaktiv = False
        datenTabelle = "flexkc"
        datenMaxTermine = 60
        markierterTermin = {-1, -1, -1}
        gMyConnection = Nothing
        ' Under Mono a My.Settings.Save() of another test writes every setting it never read as an
        ' empty value; the clearing routines need the connection wait ("WAIT nnn").
        If Val(Right(MySettings.Default.ConnectionWait, 3)) = 0 Then
            MySettings.Default.ConnectionWait = CStr(MySettings.Default.Properties("ConnectionWait").DefaultValue)
        End If
        If Array.IndexOf(Behandler, CByte(2), 0, 7) < 0 Then
            vBehandlerAlt = CType(Behandler.Clone(), Byte())
            Behandler(1) = 2
        End If
        Dim rechte(20) As Boolean
        rechte(0) = True : rechte(2) = True : rechte(4) = True
        UserLevelAktiv = rechte
        MyProject.Forms.Kalenderblatt.Form1NeuAufbauen()
        MyProject.Forms.Kalenderblatt.Timer_Aktualisieren.Stop()
    End Sub

    Private Shared Sub Sql(pSql As String, ParamArray pWerte() As Object)
        Using c = TerminUi.Verbindung(), cmd As New MySqlCommand(pSql, c)
            For i As Integer = 0 To pWerte.Length - 1
                cmd.Parameters.AddWithValue("@p" & i.ToString, pWerte(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Wert(pSql As String, ParamArray pWerte() As Object) As Object
        Using c = TerminUi.Verbindung(), cmd As New MySqlCommand(pSql, c)
            For i As Integer = 0 To pWerte.Length - 1
                cmd.Parameters.AddWithValue("@p" & i.ToString, pWerte(i))
            Next
            Dim w As Object = cmd.ExecuteScalar()
            Return If(w Is DBNull.Value, Nothing, w)
        End Using
    End Function

    Private Shared Function Schluessel(pNr As Integer) As String
        Return pNr.ToString("00") & "BEHANDLER"
    End Function

    ''' <summary>
    ''' A calendar day of therapist pNr: blocked 07:00-22:00, or with pBuchung booked 08:00-08:30
    ''' between blocked time.
    ''' </summary>
    Private Shared Sub TagAnlegen(pNr As Integer, pDatum As Date, Optional pBuchung As String = Nothing)
        Dim art As Integer = (pDatum.DayOfWeek + 6) Mod 7 + 1
        If pBuchung Is Nothing Then
            Sql("INSERT INTO flexkc (BEHANDLER, DATUM, ART, BELEGT, T1, N1, TS1, TD1, TE1) " &
                "VALUES (@p0, @p1, @p2, 1, '', '@FREI', '07:00:00', '900', '22:00:00')", Schluessel(pNr), pDatum, art)
        Else
            Sql("INSERT INTO flexkc (BEHANDLER, DATUM, ART, BELEGT, T1, N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2, T3, N3, TS3, TD3, TE3) " &
                "VALUES (@p0, @p1, @p2, 3, '', '@FREI', '07:00:00', '60', '08:00:00', @p3, 'KG9999', '08:00:00', '30', '08:30:00', " &
                "'', '@FREI', '08:30:00', '810', '22:00:00')", Schluessel(pNr), pDatum, art, pBuchung)
        End If
    End Sub

    Private Shared Function Feld(pNr As Integer, pDatum As Date, pSpalte As String) As Object
        Return Wert("SELECT " & pSpalte & " FROM flexkc WHERE BEHANDLER=@p0 AND DATUM=@p1", Schluessel(pNr), pDatum)
    End Function

    Private Shared Sub TageLoeschen(pNr As Integer, pVon As Date, pBis As Date)
        Sql("DELETE FROM flexkc WHERE BEHANDLER=@p0 AND DATUM>=@p1 AND DATUM<=@p2", Schluessel(pNr), pVon, pBis)
    End Sub

    ''' <summary>
    ''' Transfers the template of therapist 02 for the weekdays pTage (0 Monday .. 6 Sunday) into
    ''' pVon..pBis through Form_WAZuebertragen and returns the report of Form_WAZprotokoll ("" when
    ''' everything was booked).
    ''' </summary>
    Private Shared Function Uebertragen(pVon As Date, pBis As Date, pFeiertage As Boolean, ParamArray pTage() As Integer) As String
        Dim protokoll As String = ""
        TerminUi.Ausfuehren(
            Async Function()
                ProgrammVorbereiten()
                Dim f As Form_WAZuebertragen = MyProject.Forms.Form_WAZuebertragen
                Dim spalte As Integer = Array.IndexOf(Behandler, CByte(2), 0, 7)
                Assert.True(spalte >= 0, "Behandler 02 ist keine Spalte")
                Await WochenarbeitszeitLesen()
                f.WAZauswahlAufbauen()
                For r As Integer = 0 To f.DataGridView1.Rows.Count - 1
                    For d As Integer = 0 To 6
                        f.DataGridView1.Rows(r).Cells(d).Value = (f.wazBehandlerIndex(r) = spalte AndAlso pTage.Contains(d))
                    Next
                Next
                ' WAZwrite fills the report window and shows it; it keeps its text after closing.
                MyProject.Forms.Form_WAZprotokoll.TextBox1.Text = ""
                Using w As New Dialogwaechter(Sub(dlg) dlg.DialogResult = DialogResult.OK)
                    Assert.True(Await f.WAZuebertragen(pVon, pBis, pFeiertage), String.Join(" | ", w.Gesehen))
                End Using
                protokoll = MyProject.Forms.Form_WAZprotokoll.TextBox1.Text
            End Function)
        Return protokoll
    End Function

    ''' <summary>Marks only therapist pNr in Form_BehandlerAuswahl and confirms with its OK button.</summary>
    Private Shared Sub BehandlerWaehlen(pDialog As Form_BehandlerAuswahl, pNr As Integer)
        For i As Integer = 0 To pDialog.CheckedListBox1.Items.Count - 1
            pDialog.CheckedListBox1.SetItemChecked(i, pDialog.CheckedListBox1.Items(i).ToString.EndsWith(" (" & pNr.ToString & ")"))
        Next
        pDialog.Button_OK.PerformClick()
    End Sub

#End Region

#Region "Ein Test je Aufgabe"

    <Fact>
    Public Sub WAZuebertragen_schreibtFreienTagUndMeldetKollisionMitGebuchtemTermin()
        ' Therapist 02's Wednesday template holds "Schmidt, Anna\3" at 08:00-08:30 (seed).
        Dim frei As Date = Mittwoch(Testwoche(0))
        Dim belegt As Date = Mittwoch(frei.AddDays(1))
        Try
            TagAnlegen(2, frei)
            TagAnlegen(2, belegt, "Test, Kollision")

            Dim protokoll As String = Uebertragen(frei.AddDays(-2), belegt.AddDays(4), True, 2)

            Assert.Equal("Schmidt, Anna\3", Feld(2, frei, "T2"))
            Assert.Equal("19", Feld(2, frei, "BELEGT").ToString)
            Assert.Equal("Test, Kollision", Feld(2, belegt, "T2"))
            Assert.Contains(belegt.ToString("yyyy-MM-dd") & vbTab & "08:00-08:30" & vbTab & Matchcode(2) & vbTab & "Schmidt, Anna\3", protokoll)
        Finally
            TageLoeschen(2, frei, belegt)
        End Try
    End Sub

    <Fact>
    Public Sub TerminkalenderLeeren_machtDieTageDesBehandlersFrei()
        Dim tag As Date = Testwoche(2)
        Try
            TagAnlegen(2, tag, "Test, Leeren")
            TagAnlegen(3, tag, "Test, Bleibt")

            TerminUi.Ausfuehren(Async Function()
                                    ProgrammVorbereiten()
                                    Assert.True(Await SQL_TerminkalenderLeeren(tag, tag, 2))
                                End Function)

            Assert.Equal("1", Feld(2, tag, "BELEGT").ToString)
            Assert.Equal("@FREI", Feld(2, tag, "N1"))
            Assert.Null(Feld(2, tag, "T2"))
            Assert.Equal("Test, Bleibt", Feld(3, tag, "T2"))
        Finally
            TageLoeschen(2, tag, tag)
            TageLoeschen(3, tag, tag)
        End Try
    End Sub

    <Fact>
    Public Sub WAZLeeren_leertNurDenGewaehltenWochentagDesBehandlers()
        Try
            For art As Integer = 1 To 2
                Sql("INSERT INTO masken (BEHANDLER, ART, BELEGT, T1, N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2) VALUES " &
                    "(@p0, @p1, 2, 'Team', '', '07:00:00', '60', '08:00:00', '', '@FREI', '08:00:00', '840', '22:00:00')", Schluessel(vTestBehandler), art)
            Next

            TerminUi.Ausfuehren(Async Function()
                                    ProgrammVorbereiten()
                                    Assert.True(Await SQL_WAZLeeren(True, False, False, False, False, False, False, vTestBehandler))
                                End Function)

            Assert.Equal("1", Wert("SELECT BELEGT FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(vTestBehandler)).ToString)
            Assert.Equal("@FREI", Wert("SELECT N1 FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(vTestBehandler)))
            Assert.Null(Wert("SELECT TS2 FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(vTestBehandler)))
            Assert.Equal("Team", Wert("SELECT T1 FROM masken WHERE BEHANDLER=@p0 AND ART=2", Schluessel(vTestBehandler)))
        Finally
            Sql("DELETE FROM masken WHERE BEHANDLER=@p0", Schluessel(vTestBehandler))
        End Try
    End Sub

    <Fact>
    Public Sub NeuesKalenderjahr_legtFuerDenGewaehltenBehandlerJedenTagFreiAn()
        Dim matchcodeAlt As String = Matchcode(vTestBehandler)
        Dim aktivAlt As Boolean = MatchcodeAktiv(vTestBehandler)
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    ProgrammVorbereiten()
                    Matchcode(vTestBehandler) = "Test" & vTestBehandler.ToString
                    MatchcodeAktiv(vTestBehandler) = True
                    Using w As New Dialogwaechter(Sub(dlg)
                                                      If TypeOf dlg Is Form_BehandlerAuswahl Then
                                                          BehandlerWaehlen(DirectCast(dlg, Form_BehandlerAuswahl), vTestBehandler)
                                                          Return
                                                      End If
                                                      ' the InputBox asks for the year
                                                      Dim jahr As TextBox = dlg.Controls.OfType(Of TextBox).FirstOrDefault()
                                                      If jahr IsNot Nothing Then jahr.Text = "2040"
                                                      dlg.DialogResult = DialogResult.OK
                                                  End Sub)
                        MyProject.Forms.Kalenderblatt.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem.PerformClick()
                        ' neuesKalenderjahrAnlegen runs on by itself; it is done when its progress
                        ' window is gone again (after its closing message).
                        Dim warten As Integer = 0
                        Await Task.Delay(500)
                        While Application.OpenForms.OfType(Of Form_Progressbar).Any(Function(p) p.Visible) AndAlso warten < 600
                            Await Task.Delay(100)
                            warten += 1
                        End While
                        Await Task.Delay(500)
                    End Using
                End Function)

            Assert.Equal(366L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexkc WHERE BEHANDLER=@p0 AND YEAR(DATUM)=2040 AND N1='@FREI' AND BELEGT=1", Schluessel(vTestBehandler))))
            Assert.Equal("7", Feld(vTestBehandler, New Date(2040, 1, 1), "ART").ToString)
            Assert.Equal(0L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexkc WHERE BEHANDLER=@p0 AND YEAR(DATUM)=2040", Schluessel(2))))
        Finally
            Matchcode(vTestBehandler) = matchcodeAlt
            MatchcodeAktiv(vTestBehandler) = aktivAlt
            TageLoeschen(vTestBehandler, New Date(2040, 1, 1), New Date(2040, 12, 31))
        End Try
    End Sub

    <Fact>
    Public Sub Buchungsliste_listetEineBuchung()
        Dim zeile As Object() = Nothing
        TerminUi.Ausfuehren(
            Async Function()
                Dim liste = frm_Buchungsliste
                Dim vorher As Integer = liste.DataGridView1.Rows.Count
                liste.WriteBuchung("Termin neu anlegen", "Bert", New Date(2039, 6, 1), "08:00:00", "30", "Schmidt, Anna\3", "KG1002")
                Assert.Equal(vorher + 1, liste.DataGridView1.Rows.Count)
                zeile = liste.DataGridView1.Rows(vorher).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
                Await Task.Delay(1)
            End Function)

        Assert.Equal(New Object() {"Termin neu anlegen", "Bert", "01.06.2039", "08:00:00", "30", "Schmidt, Anna\3", "KG1002"}, zeile.Skip(1).ToArray())
        Assert.True(Date.Now - Date.ParseExact(CStr(zeile(0)), "dd.MM.yyyy HH:mm:ss", Nothing) < TimeSpan.FromMinutes(5))
    End Sub

    <Fact>
    Public Sub ProgrammBeenden_SperrenFreigeben_laesstKeineSperreDieserStationZurueck()
        Dim pid As String = Process.GetCurrentProcess().Id.ToString
        Try
            TerminUi.Ausfuehren(Async Function()
                                    ProgrammVorbereiten()
                                    Dim spalte As Integer = Array.IndexOf(Behandler, CByte(2), 0, 7)
                                    Assert.True(CBool(dbLock(spalte.ToString, Testwoche(5).ToString("dd.MM.yyyy"), -1)))
                                    Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperrid=@p0", pid)))
                                    ' what ProgrammBeenden does before the program ends
                                    dbLock("", "", 0)
                                    Await Task.Delay(1)
                                End Function)

            Assert.Equal(0L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperrid=@p0", pid)))
        Finally
            Sql("DELETE FROM flexlock WHERE sperrid=@p0", pid)
        End Try
    End Sub

#End Region

#Region "Regeln"

    <Fact>
    Public Sub WAZuebertragen_laesstFeiertagUnveraendert()
        ' the first public holiday on a workday from the run's weeks on whose next week's day is none
        Dim feiertag As Date = Testwoche(6)
        While Not (checkFeiertag(feiertag) AndAlso feiertag.DayOfWeek <> DayOfWeek.Saturday AndAlso feiertag.DayOfWeek <> DayOfWeek.Sunday AndAlso Not checkFeiertag(feiertag.AddDays(7)))
            feiertag = feiertag.AddDays(1)
        End While
        Dim werktag As Date = feiertag.AddDays(7)
        Try
            TagAnlegen(2, feiertag)
            TagAnlegen(2, werktag)

            Uebertragen(feiertag, werktag, True, (feiertag.DayOfWeek + 6) Mod 7)

            Assert.Equal("1", Feld(2, feiertag, "BELEGT").ToString)
            Assert.Equal("19", Feld(2, werktag, "BELEGT").ToString)
        Finally
            TageLoeschen(2, feiertag, werktag)
        End Try
    End Sub

    <Fact>
    Public Sub WAZuebertragen_laesstNichtGewaehltenWochentagUnveraendert()
        Dim gewaehlt As Date = Mittwoch(Testwoche(3))
        Dim donnerstag As Date = gewaehlt.AddDays(1)
        Try
            TagAnlegen(2, gewaehlt)
            TagAnlegen(2, donnerstag)

            Uebertragen(gewaehlt, donnerstag, True, 2)

            Assert.Equal("19", Feld(2, gewaehlt, "BELEGT").ToString)
            Assert.Equal("1", Feld(2, donnerstag, "BELEGT").ToString)
        Finally
            TageLoeschen(2, gewaehlt, donnerstag)
        End Try
    End Sub

    <Fact>
    Public Sub WAZuebertragen_meldetVonAndererStationGesperrtenTagUndLaesstIhnStehen()
        Dim tag As Date = Mittwoch(Testwoche(4))
        Dim sperre As String = "02BEHANDLER" & tag.ToString("dd.MM.yyyy")
        Try
            TagAnlegen(2, tag)
            Sql("INSERT INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@p0, '10.0.0.99/ANDERERPC', 0, '1')", sperre)

            Dim protokoll As String = Uebertragen(tag, tag, True, 2)

            Assert.Equal("1", Feld(2, tag, "BELEGT").ToString)
            Assert.Contains("Datenbanksperre aktiv", protokoll)
            Assert.Contains(tag.ToString("yyyy-MM-dd") & vbTab & Matchcode(2), protokoll)
        Finally
            TageLoeschen(2, tag, tag)
            Sql("DELETE FROM flexlock WHERE sperre=@p0", sperre)
        End Try
    End Sub

    <Fact>
    Public Sub SperrenFreigeben_laesstSperrenAndererStationenStehen()
        Dim sperre As String = "03BEHANDLER" & Testwoche(5).AddDays(2).ToString("dd.MM.yyyy")
        Try
            Sql("INSERT INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@p0, '10.0.0.99/ANDERERPC', 0, '1')", sperre)

            TerminUi.Ausfuehren(Async Function()
                                    ProgrammVorbereiten()
                                    dbLock("", "", 0)
                                    Await Task.Delay(1)
                                End Function)

            Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperre=@p0", sperre)))
        Finally
            Sql("DELETE FROM flexlock WHERE sperre=@p0", sperre)
        End Try
    End Sub

    <Fact>
    Public Sub WAZAnsicht_zeigtVorlagewocheUndZurueckDenTerminkalender()
        Dim waz As Object() = Nothing
        Dim kalender As Object() = Nothing
        TerminUi.Ausfuehren(
            Async Function()
                ProgrammVorbereiten()
                Dim kb = MyProject.Forms.Kalenderblatt
                Dim spalte As Integer = Array.IndexOf(Behandler, CByte(2), 0, 7)
                Await kb.WAZansichtUmschalten(True)
                waz = {WAZaktiv, datenTabelle, datenMaxTermine, monDatum.DayOfWeek, KalenderWAZ(2, spalte, 1, 0),
                       kb.WochenarbeitszeitDauertermineToolStripMenuItem.Checked, kb.TerminkalenderToolStripMenuItem.Checked}
                Await kb.WAZansichtUmschalten(False)
                kalender = {WAZaktiv, datenTabelle, datenMaxTermine, kb.WochenarbeitszeitDauertermineToolStripMenuItem.Checked, kb.TerminkalenderToolStripMenuItem.Checked}
                kb.Timer_Aktualisieren.Stop()
            End Function)

        Assert.Equal(New Object() {True, "masken", 45, DayOfWeek.Monday, "Schmidt, Anna\3", True, False}, waz)
        Assert.Equal(New Object() {False, "flexkc", 60, False, True}, kalender)
    End Sub

    <Fact>
    Public Sub WAZAnsicht_neuerEintragLandetInDerVorlagewoche()
        ' Saturday (ART 6) of therapist 02 is blocked 07:00-22:00 in the seed, the transfer tests do
        ' not use it, and "WAZ leeren" puts it back exactly.
        Dim treffer As String = String.Join(" OR ", Enumerable.Range(1, 45).Select(Function(i) "(T" & i & "='Team' AND TS" & i & "='09:00:00' AND TE" & i & "='10:00:00')"))
        Try
            TerminUi.Ausfuehren(
                Async Function()
                    ProgrammVorbereiten()
                    Dim kb = MyProject.Forms.Kalenderblatt
                    Await kb.WAZansichtUmschalten(True)
                    Dim samstag As Date = monDatum.AddDays(5)
                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "Team", "", CByte(2), samstag,
                                        samstag.AddHours(9), CShort(60), samstag.AddHours(10), True)
                    Assert.True(Await Termin_neuAnlegen("Termin neu anlegen", False, False))
                    Await kb.WAZansichtUmschalten(False)
                    kb.Timer_Aktualisieren.Stop()
                End Function)

            Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM masken WHERE BEHANDLER='02BEHANDLER' AND ART=6 AND (" & treffer & ")")))
            Assert.Equal(0L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexkc WHERE BEHANDLER='02BEHANDLER' AND (" & treffer & ")")))
        Finally
            TerminUi.Ausfuehren(Async Function()
                                    ProgrammVorbereiten()
                                    Assert.True(Await SQL_WAZLeeren(False, False, False, False, False, True, False, 2))
                                End Function)
        End Try
    End Sub

    <Fact>
    Public Sub Buchungsliste_schliessenVerstecktNurUndBehaeltDieBuchungen()
        Dim ergebnis As Object() = Nothing
        TerminUi.Ausfuehren(
            Async Function()
                Dim liste = frm_Buchungsliste
                liste.WriteBuchung("Freizeit", "Anna", New Date(2039, 6, 2), "07:00:00", "900", "", " | NEU: @FREI")
                Dim anzahl As Integer = liste.DataGridView1.Rows.Count
                liste.Show()
                liste.Close()
                ergebnis = {liste.IsDisposed, liste.Visible, frm_Buchungsliste Is liste, frm_Buchungsliste.DataGridView1.Rows.Count = anzahl}
                Await Task.Delay(1)
            End Function)

        Assert.Equal(New Object() {False, False, True, True}, ergebnis)
    End Sub

#End Region

#Region "Modale Fenster beantworten"

    ''' <summary>
    ''' Answers the modal windows the code under test opens (message boxes, dialogs): every tick it
    ''' hands each newly shown modal window to pAntwort, which sets its DialogResult or closes it.
    ''' Gesehen lists each window as "type: text" (the message text for message boxes).
    ''' </summary>
    Friend NotInheritable Class Dialogwaechter
        Implements IDisposable

        Private WithEvents vTimer As New System.Windows.Forms.Timer With {.Interval = 100}
        Private ReadOnly vAntwort As Action(Of Form)
        Private ReadOnly vBehandelt As New HashSet(Of Form)
        Friend ReadOnly Gesehen As New List(Of String)

        Friend Sub New(pAntwort As Action(Of Form))
            vAntwort = pAntwort
            vTimer.Start()
        End Sub

        Private Sub vTimer_Tick(sender As Object, e As EventArgs) Handles vTimer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.Visible AndAlso f.Modal AndAlso Not vBehandelt.Contains(f) Then
                    vBehandelt.Add(f)
                    Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gesehen.Add(f.GetType.Name & ": " & If(text IsNot Nothing, CStr(text.GetValue(f)), f.Text))
                    vAntwort(f)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            vTimer.Stop()
            vTimer.Dispose()
        End Sub
    End Class

#End Region

End Class
