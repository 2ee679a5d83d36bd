Imports System.Threading
Imports MySqlConnector
Imports Wochenplan

''' <summary>
''' Jobs of the Datei menu around the weekly template (WAZ): transfer of the template into the
''' calendar, clearing the calendar and the template, a new empty calendar year, the booking journal
''' and the locks of this workstation -- run through the program's own routines against the stub
''' MariaDB (stubs/env.sh). The tests use days in 2039/2040 and therapist numbers the seed does not
''' use (or restore what they change), so the seeded weeks stay as they are.
''' </summary>
Public Class WAZTests

#Region "Umgebung"

    Private Shared ReadOnly Property KB As Kalenderblatt
        Get
            Return Global.Wochenplan.My.MyProject.Forms.Kalenderblatt
        End Get
    End Property

    Private Shared ReadOnly Property WAZDialog As Form_WAZuebertragen
        Get
            Return Global.Wochenplan.My.MyProject.Forms.Form_WAZuebertragen
        End Get
    End Property

    ''' <summary>The stub database of stubs/env.sh (port WP_DB_PORT, default 3306).</summary>
    Private Shared Function Verbindungstext() As String
        Dim b As New MySqlConnectionStringBuilder With {
            .Server = "127.0.0.1",
            .Port = CUInt(If(Environment.GetEnvironmentVariable("WP_DB_PORT"), "3306")),
            .UserID = "wochenplan",
            .Password = "wochenplan_pw",
            .Database = "wochenplan",
            .Pooling = False}
        Return b.ConnectionString
    End Function

    ''' <summary>
    ''' The state the program has after its start for the stub practice: connection, the therapists
    ''' 01..03 in the first three columns, the dated calendar and no marked appointment.
    ''' </summary>
    Private Shared Sub ProgrammVorbereiten()
        vConnectionString = Verbindungstext()
        vConnectionTyp = 1
        gMyConnection = Nothing
        Behandler = New Byte() {1, 2, 3, 0, 0, 0, 0, 0}
        For i As Integer = 1 To 99
            If String.IsNullOrEmpty(Matchcode(i)) Then Matchcode(i) = i.ToString
        Next
        Matchcode(1) = "Anna" : Matchcode(2) = "Bert" : Matchcode(3) = "Carla" : Matchcode(9) = "Test09"
        MatchcodeAktiv(1) = True : MatchcodeAktiv(2) = True : MatchcodeAktiv(3) = True : MatchcodeAktiv(9) = True
        WAZaktiv = False
        datenTabelle = "flexkc"
        datenMaxTermine = 60
        markierterTermin = {-1, -1, -1}
        KB.Form1NeuAufbauen()
    End Sub

    Private Shared Sub Sql(pSql As String, ParamArray pWerte() As Object)
        Using c As New MySqlConnection(Verbindungstext())
            c.Open()
            Using cmd As New MySqlCommand(pSql, c)
                For i As Integer = 0 To pWerte.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i.ToString, pWerte(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Wert(pSql As String, ParamArray pWerte() As Object) As Object
        Using c As New MySqlConnection(Verbindungstext())
            c.Open()
            Using cmd As New MySqlCommand(pSql, c)
                For i As Integer = 0 To pWerte.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i.ToString, pWerte(i))
                Next
                Dim w As Object = cmd.ExecuteScalar()
                Return If(w Is DBNull.Value, Nothing, w)
            End Using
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

    Private Shared Function Mittwoch(pAb As Date) As Date
        Dim d As Date = pAb.Date
        While d.DayOfWeek <> DayOfWeek.Wednesday
            d = d.AddDays(1)
        End While
        Return d
    End Function

    ''' <summary>
    ''' Transfers the template of therapist 02 (column 1) for the weekdays pTage (0 Monday .. 6 Sunday)
    ''' into pVon..pBis through Form_WAZuebertragen and returns the report of Form_WAZprotokoll ("" when
    ''' everything was booked).
    ''' </summary>
    Private Shared Function Uebertragen(pVon As Date, pBis As Date, pFeiertage As Boolean, ParamArray pTage() As Integer) As String
        Return UI.Ausfuehren(
            Async Function()
                ProgrammVorbereiten()
                Dim f As Form_WAZuebertragen = WAZDialog
                Await WochenarbeitszeitLesen()
                f.WAZauswahlAufbauen()
                For r As Integer = 0 To f.DataGridView1.Rows.Count - 1
                    For d As Integer = 0 To 6
                        f.DataGridView1.Rows(r).Cells(d).Value = (f.wazBehandlerIndex(r) = 1 AndAlso pTage.Contains(d))
                    Next
                Next
                Dim protokoll As String = ""
                Using w As New Dialogwaechter(Sub(dlg)
                                                  If TypeOf dlg Is Form_WAZprotokoll Then protokoll = DirectCast(dlg, Form_WAZprotokoll).TextBox1.Text
                                                  dlg.DialogResult = DialogResult.OK
                                              End Sub)
                    Assert.True(Await f.WAZuebertragen(pVon, pBis, pFeiertage), String.Join(" | ", w.Gesehen))
                End Using
                Return protokoll
            End Function)
    End Function

#End Region

#Region "Ein Test je Aufgabe"

    <Fact>
    Public Sub WAZuebertragen_schreibtFreienTagUndMeldetKollisionMitGebuchtemTermin()
        ' Therapist 02's Wednesday template holds "Schmidt, Anna\3" at 08:00-08:30 (seed).
        Dim frei As Date = Mittwoch(New Date(2039, 6, 1))
        Dim belegt As Date = frei.AddDays(7)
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
        Dim tag As Date = New Date(2039, 7, 5)
        Try
            TagAnlegen(2, tag, "Test, Leeren")
            TagAnlegen(3, tag, "Test, Bleibt")

            UI.Ausfuehren(Async Function()
                              ProgrammVorbereiten()
                              Return Await SQL_TerminkalenderLeeren(tag, tag, 2)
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
                    "(@p0, @p1, 2, 'Team', '', '07:00:00', '60', '08:00:00', '', '@FREI', '08:00:00', '840', '22:00:00')", Schluessel(9), art)
            Next

            UI.Ausfuehren(Async Function()
                              ProgrammVorbereiten()
                              Return Await SQL_WAZLeeren(True, False, False, False, False, False, False, 9)
                          End Function)

            Assert.Equal("1", Wert("SELECT BELEGT FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(9)).ToString)
            Assert.Equal("@FREI", Wert("SELECT N1 FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(9)))
            Assert.Null(Wert("SELECT TS2 FROM masken WHERE BEHANDLER=@p0 AND ART=1", Schluessel(9)))
            Assert.Equal("Team", Wert("SELECT T1 FROM masken WHERE BEHANDLER=@p0 AND ART=2", Schluessel(9)))
        Finally
            Sql("DELETE FROM masken WHERE BEHANDLER=@p0", Schluessel(9))
        End Try
    End Sub

    <Fact>
    Public Sub NeuesKalenderjahr_legtFuerDenGewaehltenBehandlerJedenTagFreiAn()
        Try
            Dim meldungen As List(Of String) = UI.Ausfuehren(
                Async Function()
                    ProgrammVorbereiten()
                    Using w As New Dialogwaechter(Sub(dlg)
                                                      If TypeOf dlg Is Form_BehandlerAuswahl Then
                                                          BehandlerWaehlen(DirectCast(dlg, Form_BehandlerAuswahl), 9)
                                                          Return
                                                      End If
                                                      ' the InputBox asks for the year
                                                      Dim jahr As TextBox = dlg.Controls.OfType(Of TextBox).FirstOrDefault()
                                                      If jahr IsNot Nothing Then jahr.Text = "2040"
                                                      dlg.DialogResult = DialogResult.OK
                                                  End Sub)
                        KB.NeuesLeeresKalenderjahrAnlegenToolStripMenuItem.PerformClick()
                        ' neuesKalenderjahrAnlegen runs on its own; it ends with its message.
                        Dim warten As Integer = 0
                        While Not w.Gesehen.Any(Function(m) m.Contains("2040 wurde angelegt")) AndAlso warten < 1200
                            Await Task.Delay(100)
                            warten += 1
                        End While
                        Return w.Gesehen.ToList()
                    End Using
                End Function)

            Assert.Contains(meldungen, Function(m) m.Contains("2040 wurde angelegt"))
            Assert.Equal(366L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexkc WHERE BEHANDLER=@p0 AND YEAR(DATUM)=2040 AND N1='@FREI' AND BELEGT=1", Schluessel(9))))
            Assert.Equal("7", Feld(9, New Date(2040, 1, 1), "ART").ToString)
            Assert.Equal(0L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexkc WHERE BEHANDLER=@p0 AND YEAR(DATUM)=2040", Schluessel(2))))
        Finally
            TageLoeschen(9, New Date(2040, 1, 1), New Date(2040, 12, 31))
        End Try
    End Sub

    <Fact>
    Public Sub Buchungsliste_listetEineBuchung()
        Dim zeile As Object() = UI.Ausfuehren(
            Function()
                Dim liste = frm_Buchungsliste
                Dim vorher As Integer = liste.DataGridView1.Rows.Count
                liste.WriteBuchung("Termin neu anlegen", "Bert", New Date(2039, 6, 1), "08:00:00", "30", "Schmidt, Anna\3", "KG1002")
                Assert.Equal(vorher + 1, liste.DataGridView1.Rows.Count)
                Dim r = liste.DataGridView1.Rows(liste.DataGridView1.Rows.Count - 1)
                Return Task.FromResult(r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray())
            End Function)

        Assert.Equal(New Object() {"Termin neu anlegen", "Bert", "01.06.2039", "08:00:00", "30", "Schmidt, Anna\3", "KG1002"}, zeile.Skip(1).ToArray())
        Assert.True(Date.Now - Date.ParseExact(CStr(zeile(0)), "dd.MM.yyyy HH:mm:ss", Nothing) < TimeSpan.FromMinutes(5))
    End Sub

    <Fact>
    Public Sub SperrenFreigeben_laesstKeineSperreDieserStationZurueck()
        Dim pid As String = Process.GetCurrentProcess().Id.ToString
        Try
            Dim gesperrt As Boolean = UI.Ausfuehren(
                Function()
                    ProgrammVorbereiten()
                    Return Task.FromResult(CBool(dbLock("1", "02.06.2039", -1)))
                End Function)
            Assert.True(gesperrt)
            Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperrid=@p0", pid)))

            UI.Ausfuehren(Function() Task.FromResult(dbLock("", "", 0)))

            Assert.Equal(0L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperrid=@p0", pid)))
        Finally
            Sql("DELETE FROM flexlock WHERE sperrid=@p0", pid)
        End Try
    End Sub

#End Region

#Region "Regeln"

    <Fact>
    Public Sub WAZuebertragen_laesstFeiertagUnveraendert()
        Dim feiertag As New Date(2039, 10, 3) ' Monday, Tag der Deutschen Einheit
        Dim werktag As Date = feiertag.AddDays(7)
        Try
            TagAnlegen(2, feiertag)
            TagAnlegen(2, werktag)

            Uebertragen(feiertag, werktag, True, 0)

            Assert.Equal("1", Feld(2, feiertag, "BELEGT").ToString)
            Assert.Equal("19", Feld(2, werktag, "BELEGT").ToString)
        Finally
            TageLoeschen(2, feiertag, werktag)
        End Try
    End Sub

    <Fact>
    Public Sub WAZuebertragen_laesstNichtGewaehltenWochentagUnveraendert()
        Dim gewaehlt As Date = Mittwoch(New Date(2039, 8, 1))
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
        Dim tag As Date = Mittwoch(New Date(2039, 9, 1))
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
    Public Sub SperreintraegeLoeschen_abgebrochenBleibtAllesStehen()
        Dim sperre As String = "02BEHANDLER01.01.2039"
        Try
            Sql("INSERT INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@p0, '10.0.0.99/ANDERERPC', 0, '1')", sperre)

            Dim zustand As Object() = UI.Ausfuehren(
                Function()
                    ProgrammVorbereiten()
                    WAZaktiv = True
                    Using w As New Dialogwaechter(Sub(dlg) dlg.DialogResult = DialogResult.Cancel)
                        KB.SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem.PerformClick()
                        Return Task.FromResult(New Object() {WAZaktiv, w.Gesehen.Count, Global.Wochenplan.My.MySettings.Default.Restart})
                    End Using
                End Function)

            Assert.Equal(New Object() {True, 1, False}, zustand)
            Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperre=@p0", sperre)))
        Finally
            Sql("DELETE FROM flexlock WHERE sperre=@p0", sperre)
        End Try
    End Sub

    <Fact>
    Public Sub SperrenFreigeben_laesstSperrenAndererStationenStehen()
        Dim sperre As String = "03BEHANDLER01.01.2039"
        Try
            Sql("INSERT INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@p0, '10.0.0.99/ANDERERPC', 0, '1')", sperre)

            UI.Ausfuehren(Function()
                              ProgrammVorbereiten()
                              Return Task.FromResult(dbLock("", "", 0))
                          End Function)

            Assert.Equal(1L, Convert.ToInt64(Wert("SELECT COUNT(*) FROM flexlock WHERE sperre=@p0", sperre)))
        Finally
            Sql("DELETE FROM flexlock WHERE sperre=@p0", sperre)
        End Try
    End Sub

    <Fact>
    Public Sub WAZAnsicht_zeigtVorlagewocheUndZurueckDenTerminkalender()
        Dim ergebnis As Object() = UI.Ausfuehren(
            Async Function()
                ProgrammVorbereiten()
                Using w As New Dialogwaechter(Sub(dlg) dlg.DialogResult = DialogResult.OK)
                    KB.WochenarbeitszeitDauertermineToolStripMenuItem.PerformClick()
                    Dim warten As Integer = 0
                    While Not KB.WochenarbeitszeitDauertermineToolStripMenuItem.Checked AndAlso warten < 300
                        Await Task.Delay(100)
                        warten += 1
                    End While
                    Dim waz As Object() = {WAZaktiv, datenTabelle, datenMaxTermine, monDatum.DayOfWeek, KalenderWAZ(2, 1, 1, 0),
                                           KB.TerminkalenderToolStripMenuItem.Checked}
                    KB.TerminkalenderToolStripMenuItem.PerformClick()
                    Return waz.Concat({WAZaktiv, datenTabelle, datenMaxTermine, KB.TerminkalenderToolStripMenuItem.Checked,
                                       KB.WochenarbeitszeitDauertermineToolStripMenuItem.Checked}).ToArray()
                End Using
            End Function)

        Assert.Equal(New Object() {True, "masken", 45, DayOfWeek.Monday, "Schmidt, Anna\3", False,
                                   False, "flexkc", 60, True, False}, ergebnis)
    End Sub

    <Fact>
    Public Sub Buchungsliste_schliessenVerstecktNurUndBehaeltDieBuchungen()
        Dim ergebnis As Object() = UI.Ausfuehren(
            Function()
                Dim liste = frm_Buchungsliste
                liste.WriteBuchung("Freizeit", "Anna", New Date(2039, 6, 2), "07:00:00", "900", "", " | NEU: @FREI")
                Dim anzahl As Integer = liste.DataGridView1.Rows.Count
                liste.Show()
                liste.Close()
                Return Task.FromResult(New Object() {liste.IsDisposed, liste.Visible, frm_Buchungsliste Is liste, frm_Buchungsliste.DataGridView1.Rows.Count = anzahl})
            End Function)

        Assert.Equal(New Object() {False, False, True, True}, ergebnis)
    End Sub

#End Region

#Region "Hilfen für Fenster"

    ''' <summary>Marks only therapist pNr in Form_BehandlerAuswahl and confirms with its OK button.</summary>
    Private Shared Sub BehandlerWaehlen(pDialog As Form_BehandlerAuswahl, pNr As Integer)
        Dim l As CheckedListBox = AlleSteuerelemente(pDialog).OfType(Of CheckedListBox).First()
        For i As Integer = 0 To l.Items.Count - 1
            l.SetItemChecked(i, l.Items(i).ToString.EndsWith(" (" & pNr.ToString & ")"))
        Next
        pDialog.Button_OK.PerformClick()
    End Sub

    Friend Shared Function AlleSteuerelemente(pWurzel As Control) As IEnumerable(Of Control)
        Dim liste As New List(Of Control)
        For Each c As Control In pWurzel.Controls
            liste.Add(c)
            liste.AddRange(AlleSteuerelemente(c))
        Next
        Return liste
    End Function

    ''' <summary>
    ''' Answers the modal windows the code under test opens (message boxes, dialogs): every tick it
    ''' hands each shown modal window to pAntwort, which sets its DialogResult or closes it. Gesehen
    ''' lists each window as "type: text" (the message text for message boxes).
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
                    Dim feld = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Gesehen.Add(f.GetType.Name & ": " & If(feld IsNot Nothing, CStr(feld.GetValue(f)), f.Text))
                    vAntwort(f)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            vTimer.Stop()
            vTimer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' One long-lived STA thread with a Windows Forms message loop: the program's forms, default
    ''' instances and Async routines run on it as in the program; the test thread waits for the result.
    ''' </summary>
    Friend NotInheritable Class UI
        Private Shared ReadOnly vSperre As New Object
        Private Shared vKontext As SynchronizationContext

        Private Shared Sub Starten()
            SyncLock vSperre
                If vKontext IsNot Nothing Then Return
                Dim bereit As New ManualResetEventSlim(False)
                Dim t As New Thread(Sub()
                                        Dim ctx As New WindowsFormsSynchronizationContext()
                                        SynchronizationContext.SetSynchronizationContext(ctx)
                                        vKontext = ctx
                                        bereit.Set()
                                        Application.Run()
                                    End Sub)
                t.SetApartmentState(ApartmentState.STA)
                t.IsBackground = True
                t.Start()
                bereit.Wait()
            End SyncLock
        End Sub

        Friend Shared Function Ausfuehren(Of T)(pArbeit As Func(Of Task(Of T))) As T
            Starten()
            Dim ergebnis As New TaskCompletionSource(Of T)
            vKontext.Post(Sub(zustand)
                              Try
                                  pArbeit().ContinueWith(Sub(a)
                                                             If a.IsFaulted Then
                                                                 ergebnis.SetException(a.Exception.InnerExceptions)
                                                             ElseIf a.IsCanceled Then
                                                                 ergebnis.SetCanceled()
                                                             Else
                                                                 ergebnis.SetResult(a.Result)
                                                             End If
                                                         End Sub)
                              Catch ex As Exception
                                  ergebnis.SetException(ex)
                              End Try
                          End Sub, Nothing)
            If Not ergebnis.Task.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("Die Arbeit im Fenster-Thread endete nicht.")
            Return ergebnis.Task.GetAwaiter().GetResult()
        End Function
    End Class

#End Region

End Class
