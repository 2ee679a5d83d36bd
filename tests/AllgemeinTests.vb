Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' Tests of Module_Allgemein (INI files, logging, start services, socket to the host) and of
' Module_Api_Feiertage. Every test works in its own temporary Thera-Pi folder and workstation
' folder; My.Settings.TP_Pfad is only changed in memory and restored afterwards.
Public Class AllgemeinTests
    Implements IDisposable

    ''' <summary>
    ''' Root of this test's Thera-Pi folder; the constructor creates its ini subfolder for mandant
    ''' 123456789 up front, so files built with MandantDatei can be written without creating folders
    ''' first.
    ''' </summary>
    Private ReadOnly tp As String
    ''' <summary>
    ''' Workstation folder assigned to vPfadLokal; files the code under test keeps per workstation,
    ''' such as color.ini, are expected here.
    ''' </summary>
    Private ReadOnly lokal As String
    ''' <summary>
    ''' The alt fields keep the shared module values from before the test so Dispose can put them
    ''' back; without this, one test's mandant, paths or log level would carry over into the next
    ''' test.
    ''' </summary>
    Private ReadOnly altTP As String
    Private ReadOnly altLokal As String
    Private ReadOnly altMandant As String
    Private ReadOnly altVorlagen As String
    Private ReadOnly altIK As String
    Private ReadOnly altLogDatei As String
    Private ReadOnly altLogLevel As SourceLevels

    Public Sub New()
        ' A new GUID per instance gives each test its own folder, because xUnit builds a new
        ' instance for each test; the "N" format leaves out the hyphens.
        Dim basis As String = Path.Combine(Path.GetTempPath(), "allgtest_" & Guid.NewGuid().ToString("N"))
        tp = Path.Combine(basis, "tp")
        lokal = Path.Combine(basis, "lokal")
        Directory.CreateDirectory(Path.Combine(tp, "ini", "123456789"))
        Directory.CreateDirectory(lokal)
        ' The old values are read before the assignments below overwrite them; swapping the two
        ' groups would save the test values instead.
        altTP = Wochenplan.My.MySettings.Default.TP_Pfad
        altLokal = Module_Allgemein.vPfadLokal
        altMandant = Module_Allgemein.vMandant
        ' vPfadVorlagen and vIKbezeichnung are only saved and restored, not set, so a test that
        ' changes them leaves no trace.
        altVorlagen = Module_Allgemein.vPfadVorlagen
        altIK = Module_Allgemein.vIKbezeichnung
        altLogDatei = Module_Allgemein.vLogDatei
        altLogLevel = Module_Allgemein.vLogLevel
        Wochenplan.My.MySettings.Default.TP_Pfad = tp
        Module_Allgemein.vPfadLokal = lokal
        Module_Allgemein.vMandant = "123456789"
        Module_Allgemein.vLogDatei = Path.Combine(lokal, "log", "test.log")
        ' Information is the starting level, so information lines are written unless a test raises
        ' the level.
        Module_Allgemein.vLogLevel = SourceLevels.Information
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The globals are restored before the folder is deleted, so they are back even if the
        ' delete fails.
        Wochenplan.My.MySettings.Default.TP_Pfad = altTP
        Module_Allgemein.vPfadLokal = altLokal
        Module_Allgemein.vMandant = altMandant
        Module_Allgemein.vPfadVorlagen = altVorlagen
        Module_Allgemein.vIKbezeichnung = altIK
        Module_Allgemein.vLogDatei = altLogDatei
        Module_Allgemein.vLogLevel = altLogLevel
        ' Any failure to delete the temporary folder, for instance a file still in use, is ignored
        ' so cleanup never fails a passing test.
        Try
            ' The parent of tp is the allgtest_ base folder, so lokal and the log file go with it.
            Directory.Delete(Path.GetDirectoryName(tp), True)
        Catch
        End Try
    End Sub

    Private Function MandantDatei(name As String) As String
        Return Path.Combine(tp, "ini", "123456789", name)
    End Function

    Private Function LogZeilen() As String()
        ' No log file yields an empty array, so DoesNotContain and Count checks still work when
        ' nothing was logged.
        If Not File.Exists(Module_Allgemein.vLogDatei) Then Return New String() {}
        Return File.ReadAllLines(Module_Allgemein.vLogDatei)
    End Function

    ' --- INI files -------------------------------------------------------------------------

    <Fact>
    Public Sub IniSchreibenUndLesen_RundreiseImThera_PiOrdner()
        ' Written with no file present; the test checks the round trip and that the file appears
        ' in the mandant folder.
        Module_Allgemein.iniSchreiben("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", "3")
        Assert.Equal("3", Module_Allgemein.iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", False, ""))
        Assert.True(File.Exists(MandantDatei("wochenplan.ini")))
    End Sub

    <Fact>
    Public Sub IniLesen_FehlenderSchluesselGibtDefault()
        ' Only AnzahlUserTasks exists, so UserTaskTitel9 must come back as the default "0"; a file
        ' that does not exist at all gives its default "x".
        File.WriteAllText(MandantDatei("usertask.ini"), "[UserTasks]" & vbCrLf & "AnzahlUserTasks=2" & vbCrLf)
        Assert.Equal("0", Module_Allgemein.iniLesen("usertask.ini", "UserTasks", "UserTaskTitel9", True, "0"))
        Assert.Equal("x", Module_Allgemein.iniLesen("gibtsnicht.ini", "A", "B", False, "x"))
    End Sub

    <Fact>
    Public Sub IniLesen_FlagWaehltMandantVorAllgemein()
        ' The same section and key exist in the general ini folder and the mandant folder; the
        ' flag True must pick the mandant file, False the general one.
        File.WriteAllText(Path.Combine(tp, "ini", "wochenplan.ini"), "[QRCODE]" & vbCrLf & "SUMMARY=allgemein" & vbCrLf)
        File.WriteAllText(MandantDatei("wochenplan.ini"), "[QRCODE]" & vbCrLf & "SUMMARY=mandant" & vbCrLf)
        Assert.Equal("mandant", Module_Allgemein.iniLesen("wochenplan.ini", "QRCODE", "SUMMARY", True, ""))
        Assert.Equal("allgemein", Module_Allgemein.iniLesen("wochenplan.ini", "QRCODE", "SUMMARY", False, ""))
    End Sub

    <Fact>
    Public Sub IniLesen_SektionUndSchluesselOhneGrossKlein()
        File.WriteAllText(MandantDatei("rehajava.ini"), "[DatenBank]" & vbCrLf & "DBType1=mysql" & vbCrLf)
        ' Section and key are asked for in lower case while the file has [DatenBank] and DBType1.
        Assert.Equal("mysql", Module_Allgemein.iniLesen("rehajava.ini", "datenbank", "dbtype1", False, ""))
    End Sub

    <Fact>
    Public Sub IniSchreiben_BehaeltRestDerDateiUndLatin1()
        ' Code page 28591 is ISO 8859-1, so umlauts are single bytes; reading back with it checks
        ' that iniSchreiben keeps the comment line, the other keys and the encoding.
        Dim latin1 = Text.Encoding.GetEncoding(28591)
        Dim datei = MandantDatei("usertask.ini")
        File.WriteAllText(datei, "; Menü des Hosts" & vbCrLf & "[UserTasks]" & vbCrLf & "AnzahlUserTasks=1" & vbCrLf & "UserTaskTitel1=Übersicht" & vbCrLf, latin1)
        Module_Allgemein.iniSchreiben("usertask.ini", "UserTasks", "AnzahlUserTasks", "2")
        Dim inhalt = File.ReadAllText(datei, latin1)
        Assert.Contains("; Menü des Hosts", inhalt)
        Assert.Contains("UserTaskTitel1=Übersicht", inhalt)
        Assert.Equal("2", Module_Allgemein.iniLesen("usertask.ini", "UserTasks", "AnzahlUserTasks", True, "0"))
    End Sub

    <Fact>
    Public Sub IniSchreiben_LeererSchluesselSchreibtGanzeDatei()
        ' Copy_Color_ini is expected to write the whole color.ini into the workstation folder;
        ' reading one colour entry back shows iniLesen finds it there.
        Module_color_ini.Copy_Color_ini()
        Dim datei = Path.Combine(lokal, "color.ini")
        Assert.True(File.Exists(datei))
        Assert.StartsWith("[Terminkalender]", File.ReadAllText(datei))
        Assert.Equal("204,255,255,0,0,0", Module_Allgemein.iniLesen("color.ini", "Neutral", "AusserAZ", False, ""))
    End Sub

    <Fact>
    Public Sub IniLesen_ArbeitsplatzdateiImMandantenordnerWennLokalFehlt()
        ' The workstation file exists only in the mandant folder; the write must update that copy
        ' and not create a new one in lokal.
        File.WriteAllText(MandantDatei("wochenplan_lokal.ini"), "[BEHANDLER]" & vbCrLf & "Set=0" & vbCrLf)
        Module_Allgemein.iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler1", "5")
        Assert.False(File.Exists(Path.Combine(lokal, "wochenplan_lokal.ini")))
        Assert.Contains("Behandler1=5", File.ReadAllText(MandantDatei("wochenplan_lokal.ini")))
    End Sub

    ' --- holidays --------------------------------------------------------------------------

    <Fact>
    Public Sub CheckFeiertag_Ostermontag2026()
        ' Easter Monday must count as a holiday and the day after must not.
        Assert.True(Module_Api_Feiertage.checkFeiertag(New Date(2026, 4, 6)))
        Assert.False(Module_Api_Feiertage.checkFeiertag(New Date(2026, 4, 7)))
    End Sub

    <Fact>
    Public Sub Ostersonntag_BekannteJahre()
        ' Three known Easter Sundays, one in March and two in April, checked against the computed
        ' date.
        Assert.Equal(New Date(2024, 3, 31), Module_Api_Feiertage.Ostersonntag(2024))
        Assert.Equal(New Date(2025, 4, 20), Module_Api_Feiertage.Ostersonntag(2025))
        Assert.Equal(New Date(2038, 4, 25), Module_Api_Feiertage.Ostersonntag(2038))
    End Sub

    <Fact>
    Public Sub Feiertage_FronleichnamNurMitBundesland()
        ' Corpus Christi is first checked with no ini file and must not count; once wochenplan.ini
        ' names a federal state (BY) it must.
        Assert.False(Module_Api_Feiertage.checkFeiertag(New Date(2026, 6, 4)))
        File.WriteAllText(MandantDatei("wochenplan.ini"), "[FEIERTAGE]" & vbCrLf & "Bundesland=BY" & vbCrLf)
        Assert.True(Module_Api_Feiertage.checkFeiertag(New Date(2026, 6, 4)))
    End Sub

    <Fact>
    Public Sub FeiertageLaden_FuelltVFeiertage()
        ' vFeiertage holds two rows per holiday, row 0 the ISO date and row 1 the name, so Length
        ' \ 2 counts holidays: 18 elements give 9, from New Year to the second Christmas day.
        Module_Api_Feiertage.FeiertageLaden(2026, 1)
        Assert.Equal(9, Module_Allgemein.vFeiertage.Length \ 2)
        Assert.Equal("2026-01-01", Module_Allgemein.vFeiertage(0, 0))
        Assert.Equal("Neujahr", Module_Allgemein.vFeiertage(1, 0))
        Assert.Equal("2026-12-26", Module_Allgemein.vFeiertage(0, 8))
    End Sub

    ' --- logging ---------------------------------------------------------------------------

    <Fact>
    Public Sub WriteLogging_FiltertNachStufe()
        ' With the level at Warning the Information entry is dropped and the Warning entry
        ' written; "| 2 |" checks the number argument appears as its own field.
        Module_Allgemein.vLogLevel = SourceLevels.Warning
        Module_Allgemein.WriteLogging("Test", "info-zeile", 1, TraceEventType.Information)
        Module_Allgemein.WriteLogging("Test", "warn-zeile", 2, TraceEventType.Warning)
        Dim zeilen = LogZeilen()
        Assert.DoesNotContain(zeilen, Function(z) z.Contains("info-zeile"))
        Assert.Contains(zeilen, Function(z) z.Contains("warn-zeile") AndAlso z.Contains("| 2 |"))
    End Sub

    <Fact>
    Public Sub WriteLogging_AusHintergrundThreadsVollstaendig()
        ' 200 parallel calls must give exactly 200 lines; lost or merged writes would lower the
        ' count.
        Parallel.For(0, 200, Sub(i) Module_Allgemein.WriteLogging("Test", "zeile " & i.ToString, i, TraceEventType.Information))
        Assert.Equal(200, LogZeilen().Count(Function(z) z.Contains("| Test | zeile ")))
    End Sub

    <Fact>
    Public Sub LogLevelSetzen_WirdGespeichert()
        ' Index 3 must map to SourceLevels.Warning, be stored as "3" under LOGGING/Level in
        ' wochenplan_lokal.ini and come back from LogLevelIndex.
        Module_Allgemein.LogLevelSetzen(3)
        Assert.Equal(SourceLevels.Warning, Module_Allgemein.vLogLevel)
        Assert.Equal("3", Module_Allgemein.iniLesen("wochenplan_lokal.ini", "LOGGING", "Level", False, ""))
        Assert.Equal(3, Module_Allgemein.LogLevelIndex())
    End Sub

    <Fact>
    Public Sub InitLogging_ArchiviertLogVomVortag()
        ' The log folder is created here because the test writes the old log itself before
        ' InitLogging runs.
        Directory.CreateDirectory(Path.GetDirectoryName(Module_Allgemein.vLogDatei))
        File.WriteAllText(Module_Allgemein.vLogDatei, "gestern" & Environment.NewLine)
        ' Noon of the previous day marks the file as an earlier day's log whatever time the test
        ' runs; InitLogging must move it to the archive once and start a new log with
        ' Programmstart.
        File.SetLastWriteTime(Module_Allgemein.vLogDatei, Today.AddDays(-1).AddHours(12))
        Module_Allgemein.InitLogging()
        Dim archiviert = Directory.GetFiles(Path.Combine(lokal, "log", "archiv"), "*.log")
        Assert.Single(archiviert)
        Assert.Equal("gestern", File.ReadAllLines(archiviert(0))(0))
        Assert.Contains(LogZeilen(), Function(z) z.Contains("Programmstart"))
        Assert.DoesNotContain(LogZeilen(), Function(z) z = "gestern")
    End Sub

    <Fact>
    Public Sub ArchiveLogging_LoeschtAlteArchive()
        Dim archiv = Path.Combine(lokal, "log", "archiv")
        Directory.CreateDirectory(archiv)
        Dim alt = Path.Combine(archiv, "alt.log")
        Dim neu = Path.Combine(archiv, "neu.log")
        File.WriteAllText(alt, "x")
        File.WriteAllText(neu, "y")
        ' A file 100 days old must be removed and a fresh one kept, so the cut-off lies between
        ' these ages.
        File.SetLastWriteTime(alt, Today.AddDays(-100))
        Module_Allgemein.ArchiveLogging()
        Assert.False(File.Exists(alt))
        Assert.True(File.Exists(neu))
    End Sub

    ' --- start services ----------------------------------------------------------------------

    <Fact>
    Public Sub AppPrevInstance_MultistartErlaubtImmer()
        ' With the third argument True the call must report no previous instance.
        Assert.False(Module_Allgemein.AppPrevInstance(False, False, True))
    End Sub

    <Fact>
    Public Sub SucheTPwindow_OhneHostfensterLeer()
        ' With no host window found, the result is an empty string array.
        Dim r = CType(Module_Allgemein.sucheTPwindow(), String())
        Assert.Empty(r)
    End Sub

    <Fact>
    Public Sub GlobaleVariablenLesen_BehandlerSetTaktUndGruppen()
        ' vConnectionTyp is not covered by Dispose, so this test sets it to 0 and restores it in
        ' Finally.
        Dim altConn = Module_Allgemein.vConnectionTyp
        Module_Allgemein.vConnectionTyp = 0
        Try
            File.WriteAllText(MandantDatei("wochenplan_lokal.ini"), "[BEHANDLER]" & vbCrLf & "Set=0" & vbCrLf & "Behandler1=4" & vbCrLf & "Behandler2=9" & vbCrLf & "Takt2=10" & vbCrLf & "Farbe1=10,20,30" & vbCrLf &
                              "[ANSICHT]" & vbCrLf & "Tagesbeginn=6" & vbCrLf)
            File.WriteAllText(MandantDatei("wochenplan.ini"), "[TERMINSTATUS]" & vbCrLf & "Gruppe=Funktion_nicht_verwenden" & vbCrLf)
            Dim ok As Object = Nothing
            Module_Allgemein.GlobaleVariablenLesen(ok)
            Assert.True(CBool(ok))
            ' Keys count from 1 and arrays from 0: Behandler2 lands in Behandler(1), Takt2 in
            ' Takt(1), Farbe1 in Farbe(0); unset therapists are 0 and Takt(0) without a key is 15.
            Assert.Equal(New Byte() {4, 9, 0, 0, 0, 0, 0}, Module_Allgemein.Behandler.Take(7).ToArray())
            Assert.Equal(15, Module_Allgemein.Takt(0))
            Assert.Equal(10, Module_Allgemein.Takt(1))
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb, Module_Allgemein.Farbe(0).ToArgb)
            ' Gruppe=Funktion_nicht_verwenden must switch groups off.
            Assert.False(Module_Allgemein.vGruppenVerwenden)
            ' Tagesbeginn=6 must come out as the three flags False, True, False.
            Assert.Equal({False, True, False}, Module_Allgemein.vTagesbeginn)
            Assert.Equal("9", Module_Allgemein.Matchcode(9))
        Finally
            Module_Allgemein.vConnectionTyp = altConn
        End Try
    End Sub

    <Fact>
    Public Sub CheckUpdate_OhneQuelleEndetStill()
        ' With no update source the check is logged as such and no LetzterCheck date is stored.
        Module_Allgemein.checkUpdate(False)
        Assert.Contains(LogZeilen(), Function(z) z.Contains("Updateprüfung") AndAlso z.Contains("keine Updatequelle"))
        Assert.Equal("", Module_Allgemein.iniLesen("wochenplan_lokal.ini", "UPDATE", "LetzterCheck", False, ""))
    End Sub

    <Fact>
    Public Sub CheckUpdate_OrdnerquelleMerktLetztenCheck()
        Dim quelle = Path.Combine(tp, "update")
        Directory.CreateDirectory(quelle)
        ' A folder source with version.txt 0.0.1 must count as up to date, and today's date is
        ' then stored as LetzterCheck.
        File.WriteAllText(Path.Combine(quelle, "version.txt"), "0.0.1")
        File.WriteAllText(MandantDatei("wochenplan.ini"), "[UPDATE]" & vbCrLf & "Quelle=" & quelle & vbCrLf)
        ' The workstation file exists in lokal, so LetzterCheck is read from there after the
        ' check.
        File.WriteAllText(Path.Combine(lokal, "wochenplan_lokal.ini"), "[UPDATE]" & vbCrLf)
        Module_Allgemein.checkUpdate(False)
        Assert.Equal(Today.ToString("yyyy-MM-dd"), Module_Allgemein.iniLesen("wochenplan_lokal.ini", "UPDATE", "LetzterCheck", False, ""))
        Assert.Contains(LogZeilen(), Function(z) z.Contains("Updateprüfung: aktuell"))
    End Sub

    <Fact>
    Public Sub CheckUpdate_BeimStartVorDemMandanten_FindetLetztenCheck()
        ' The start checks before MandantBestimmen: LetzterCheck is in the mandant's folder.
        File.WriteAllText(Path.Combine(tp, "ini", "mandanten.ini"), "[TheraPiMandanten]" & vbCrLf & "AnzahlMandanten=1" & vbCrLf & "MAND-IK1=123456789" & vbCrLf)
        ' vMandant is cleared, so checkUpdate must find the mandant through mandanten.ini
        ' (MAND-IK1) to reach today's LetzterCheck and log "nicht fällig".
        File.WriteAllText(MandantDatei("wochenplan_lokal.ini"), "[UPDATE]" & vbCrLf & "LetzterCheck=" & Today.ToString("yyyy-MM-dd") & vbCrLf)
        Module_Allgemein.vMandant = ""
        Module_Allgemein.checkUpdate(False)
        Assert.Contains(LogZeilen(), Function(z) z.Contains("Updateprüfung: nicht fällig"))
    End Sub

    ' --- socket to the host --------------------------------------------------------------------

    <Fact>
    Public Sub SocketTP_patID_setzen_SendetIdAnHost()
        ' Port 0 lets the system pick a free port, read back from LocalEndpoint and written as
        ' SocketPort.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Try
            Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
            File.WriteAllText(MandantDatei("wochenplan.ini"), "[THERAPI]" & vbCrLf & "SocketHost=127.0.0.1" & vbCrLf & "SocketPort=" & port.ToString & vbCrLf)
            ' The listener reads on a background task; ReadToEnd only returns once the sender
            ' closes the connection.
            Dim empfang = Task.Run(Function()
                                       Using c = listener.AcceptTcpClient(), r As New StreamReader(c.GetStream())
                                           Return r.ReadToEnd()
                                       End Using
                                   End Function)
            Module_Allgemein.SocketTP_patID_setzen(4711, True)
            ' The five-second limit keeps the test from hanging if the connection is never closed;
            ' the payload must be the id followed by CRLF.
            Assert.True(empfang.Wait(5000))
            Assert.Equal("4711" & vbCrLf, empfang.Result)
        Finally
            ' Stopping in Finally frees the port even when an assertion fails.
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SocketTP_patID_setzen_OhneEinstellungSendetNichts()
        ' Without SocketHost and SocketPort nothing is sent and a log line names the missing keys.
        Module_Allgemein.SocketTP_patID_setzen(4711, True)
        Assert.Contains(LogZeilen(), Function(z) z.Contains("SocketHost/SocketPort fehlen"))
    End Sub

End Class
