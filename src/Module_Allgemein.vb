Option Compare Text

Imports IniParser
Imports IniParser.Model

''' <summary>
''' Shared state of the program and the services of the start: INI files, logging, instance check,
''' mandant and paths, global settings, update check, host lookup and the socket to the host.
''' The display routines of this module live in Module_Allgemein.2.vb.
''' </summary>
Partial Public Module Module_Allgemein

#Region "Globale Variablen"

#Region "Datenbankverbindung"
    ''' <summary>Shared open connection of a multi-step batch; Nothing when no batch runs.</summary>
    Public gMyConnection As Object = Nothing
    Public vConnectionString As String = ""
    ''' <summary>0 = none, 1 = MySQL (MySqlConnector), 2 = ODBC.</summary>
    Public vConnectionTyp As Integer = 0
    ''' <summary>"WAIT nnn" as My.Settings.ConnectionWait.</summary>
    Public vConnectionWait As String = "WAIT 010"
    ''' <summary>"flexkc" (dated calendar, 60 slots) or "masken" (WAZ templates, 45 slots).</summary>
    Public datenTabelle As String = "flexkc"
    Public datenMaxTermine As Integer = 60
#End Region

#Region "Kalenderdaten"
    ''' <summary>(day 0..6 + 7 scratch, Behandler index 0..7, slot 0..59, field T/N/TS/TD/TE)</summary>
    Public Kalender(7, 7, 59, 4) As String
    Public BelegteTermine(7, 7) As Integer
    Public KalenderWAZ(7, 7, 59, 4) As String
    Public BelegteTermineWAZ(7, 7) As Integer
    ''' <summary>Row buffer of one Behandler-day: layer 1 as read, layer 2 working copy.</summary>
    Public KalenderEdit(2, 59, 4) As String
    ''' <summary>Extra grid rows per slot (day, Behandler index, slot).</summary>
    Public vDummyRows(7, 7, 59) As Integer
    ''' <summary>(0) day offset, (1) Behandler index, (2) grid row; -1 = nothing marked.</summary>
    Public markierterTermin() As Integer = {-1, -1, -1}
    Public KalenderMarkierung(4) As String
    Public vDragBlock(0, 4) As String
    ''' <summary>0 = none, 2 = copy marked, 3 = move marked.</summary>
    Public vStatusMarkierung As Integer = 0
    ''' <summary>Monday of the displayed week.</summary>
    Public monDatum As Date = Today
    Public WAZaktiv As Boolean = False
    ''' <summary>Recurring appointments (masken): (field 0..7, n).</summary>
    Public vDauertermine(7, 0) As String
    Public vDauertermineCount As Integer = 0
#End Region

#Region "Behandler"
    ''' <summary>Therapist numbers of the 7 visible columns (0 = empty); index 7 = Stammtermin.</summary>
    Public Behandler(7) As Byte
    ''' <summary>Short name per therapist number 0..99.</summary>
    Public Matchcode(99) As String
    Public MatchcodeAktiv(99) As Boolean
    Public Farbe(6) As Color
    ''' <summary>Booking raster in minutes per column (divisor, > 0).</summary>
    Public Takt() As Integer = {15, 15, 15, 15, 15, 15, 15, 15}
#End Region

#Region "Darstellung und Einstellungen"
    ''' <summary>(0) day starts 05:00, (1) 06:00, (2) 07:00.</summary>
    Public vTagesbeginn() As Boolean = {False, False, True}
    ''' <summary>(0) Hausbesuch suffix, (1) unused, (2) group suffix, (3) travel N, (4) travel T, (5) travel minutes.</summary>
    Public vTerminstatusString(5) As String
    Public vTastensperre As Boolean = False
    Public vSperreRechteAktiv As Boolean = False
    Public vVormerklistenverwendung As Boolean = False
    Public vAutoZusammenfassen As Boolean = False
    Public vGruppenVerwenden As Boolean = False
    Public vTerminvorlage_Druck(1, 0) As String
    Public vTerminvorlage_ESCPOS(1, 0) As String
    ''' <summary>Folder of the templates, ending with a separator; a file is vPfadVorlagen &amp; vMandant &amp; "\" &amp; file.</summary>
    Public vPfadVorlagen As String = ""
    Public vMandant As String = ""
    Public vIKbezeichnung As String = ""
    Public vHandymodus As Boolean = False
    Public vHandymodusBehandler As Integer = 0
    Public vTabellenasicht As Boolean = False
    ''' <summary>(0) normal day width, (1) width when another day is widened.</summary>
    Public vSpaltenbreite() As Single = {100.0F, 70.0F}
    Public vFreiSpaltenAusblenden As Boolean = False
    ''' <summary>Public holidays: (0, i) "yyyy-MM-dd", (1, i) name.</summary>
    Public vFeiertage(1, -1) As String
    ''' <summary>Deadline rules: (0, i) name, (1, i) nine "/"-separated numbers.</summary>
    Public vFristen(1, -1) As String
    ''' <summary>-1 = no widened day, else 0..6.</summary>
    Public vWochentagDetailansicht As Integer = -1
#End Region

#Region "Patient, Terminliste, Terminfolge"
    Public vTerminfolgePatRead(25) As String
    Public vTerminfolgePatWrite(25) As String
    Public TerminlisteCount As Integer = 0
    ''' <summary>(field 0..6, row 1..TerminlisteCount)</summary>
    Public Terminlistenfeld(6, 99) As String
    ''' <summary>Saved rows of frm_Terminfolge.ListView1 (row 0 unused, 11 columns).</summary>
    Public TerminfolgeListe(0, 10) As String
    Public frm_TerminfolgeAktiv As Boolean = False

    Private m_frm_Terminfolge As Terminfolge
    ''' <summary>
    ''' The one Terminfolge window. It is created on first use (dbLock reads its list before it is
    ''' ever shown) and again only after it was disposed; Hide keeps it with its list.
    ''' </summary>
    Public ReadOnly Property frm_Terminfolge As Terminfolge
        Get
            If m_frm_Terminfolge Is Nothing OrElse m_frm_Terminfolge.IsDisposed Then
                m_frm_Terminfolge = New Terminfolge
            End If
            Return m_frm_Terminfolge
        End Get
    End Property

    Private m_frm_Buchungsliste As Buchungsliste
    ''' <summary>The one booking log window (WriteBuchung); created on first use.</summary>
    Public ReadOnly Property frm_Buchungsliste As Buchungsliste
        Get
            If m_frm_Buchungsliste Is Nothing OrElse m_frm_Buchungsliste.IsDisposed Then
                m_frm_Buchungsliste = New Buchungsliste
            End If
            Return m_frm_Buchungsliste
        End Get
    End Property

#End Region

#Region "Benutzer und Ablauf"
    Public UserAktiv As String = ""
    ''' <summary>Rights of the host user (Boolean() as Form5_Anmelden.Userlevel) or Nothing.</summary>
    Public UserLevelAktiv As Object = Nothing
    ''' <summary>Blocks the change handlers until the first display is complete.</summary>
    Public ProgrammstartAktiv As Boolean = True
    ''' <summary>1 = the last edit operation wrote, 0 = it failed or stopped.</summary>
    Public MeinReturnInt As Integer = 0
    Public StatusSpeichern As Boolean = False
    Public loggingText As String = ""
    ''' <summary>Log categories (WriteLogging's first argument).</summary>
    Public cTexte() As String = {
        "Programm",                     ' 0
        "Anmeldung",                    ' 1
        "Termin ausschneiden",          ' 2
        "Termin kopieren",              ' 3
        "Termin einfügen",              ' 4
        "Termin verschieben",           ' 5
        "Freizeit",                     ' 6
        "Verfügbar",                    ' 7
        "Blockbildung",                 ' 8
        "Termin neu anlegen",           ' 9
        "Terminfolge",                  ' 10
        "Wochenarbeitszeit",            ' 11
        "Gruppendetails speichern",     ' 12
        "Termin tauschen",              ' 13
        "Datenbank",                    ' 14
        "Einstellungen"}                ' 15
#End Region

#End Region

#Region "INI-Dateien"
    ''' <summary>
    ''' The workstation's own folder (color.ini, wochenplan_lokal.ini, log files). The host's and
    ''' the practice's INI files live in the Thera-Pi folder My.Settings.TP_Pfad:
    ''' TP_Pfad\ini\&lt;IK&gt;\ (the mandant's files), TP_Pfad\ini\ (files of all mandants, e.g.
    ''' mandanten.ini) and TP_Pfad itself.
    ''' </summary>
    Public vPfadLokal As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Wochenplan")

    ' Files of the workstation (vPfadLokal first).
    Private ReadOnly cLokaleIniDateien As String() = {"color.ini", "wochenplan_lokal.ini"}
    ' Host files kept per mandant: written into the mandant's file when there are two.
    Private ReadOnly cMandantIniDateien As String() = {"usertask.ini", "preisgruppen.ini"}

    Private ReadOnly m_IniSperre As New Object
    Private ReadOnly m_IniCache As New Dictionary(Of String, Tuple(Of Date, Long, IniData))(StringComparer.Ordinal)

    ''' <summary>
    ''' The places a file is looked for, in order. pMandantZuerst puts the mandant's folder
    ''' (TP_Pfad\ini\&lt;IK&gt;) before the common folder (TP_Pfad\ini); the Thera-Pi folder itself
    ''' comes last. color.ini and wochenplan_lokal.ini: vPfadLokal first, then the mandant's folder.
    ''' </summary>
    Private Function IniKandidaten(pDatei As String, pMandantZuerst As Boolean) As List(Of String)
        Dim liste As New List(Of String)
        If IO.Path.IsPathRooted(pDatei) Then
            liste.Add(pDatei)
            Return liste
        End If
        ' The workstation's files are looked for in vPfadLokal first (and created there); a copy
        ' kept in the Thera-Pi folder is used while the workstation has none.
        Dim lokal As Boolean = cLokaleIniDateien.Contains(pDatei.ToLowerInvariant)
        If lokal Then liste.Add(IO.Path.Combine(vPfadLokal, pDatei))
        Dim tp As String = My.Settings.TP_Pfad
        If String.IsNullOrEmpty(tp) Then
            ' Without a Thera-Pi folder only the workstation's folder is left.
            If Not lokal Then liste.Add(IO.Path.Combine(vPfadLokal, pDatei))
            Return liste
        End If
        If lokal Then pMandantZuerst = True
        Dim mandant As String = If(vMandant > "", IO.Path.Combine(tp, "ini", vMandant, pDatei), "")
        Dim allgemein As String = IO.Path.Combine(tp, "ini", pDatei)
        If pMandantZuerst And mandant > "" Then liste.Add(mandant)
        liste.Add(allgemein)
        If Not pMandantZuerst And mandant > "" Then liste.Add(mandant)
        liste.Add(IO.Path.Combine(tp, pDatei))
        Return liste
    End Function

    ''' <summary>
    ''' Full path of an INI file: the first existing one of IniKandidaten, or, when none exists,
    ''' the place where it is created: workstation files in vPfadLokal, mandanten.ini in
    ''' TP_Pfad\ini, all others in the mandant's folder TP_Pfad\ini\&lt;IK&gt; (TP_Pfad\ini while
    ''' no mandant is known).
    ''' </summary>
    Public Function IniDateiPfad(pDatei As String, Optional pMandantZuerst As Boolean = False) As String
        Dim liste = IniKandidaten(pDatei, pMandantZuerst)
        For Each p As String In liste
            If IO.File.Exists(p) Then Return p
        Next
        If Not cLokaleIniDateien.Contains(pDatei.ToLowerInvariant) AndAlso Not pDatei.Equals("mandanten.ini", StringComparison.OrdinalIgnoreCase) _
            AndAlso Not IO.Path.IsPathRooted(pDatei) AndAlso vMandant > "" AndAlso My.Settings.TP_Pfad > "" Then
            Return IO.Path.Combine(My.Settings.TP_Pfad, "ini", vMandant, pDatei)
        End If
        Return liste(0)
    End Function

    ' Host files come from a Java program and from Windows editors: UTF-8 (with or without BOM)
    ' or Windows-1252/ISO-8859-1. The encoding found is kept for writing back.
    Private Function IniTextLesen(pPfad As String, ByRef pEncoding As Text.Encoding) As String
        Dim bytes As Byte() = IO.File.ReadAllBytes(pPfad)
        If bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF Then
            pEncoding = New Text.UTF8Encoding(True)
            Return Text.Encoding.UTF8.GetString(bytes, 3, bytes.Length - 3)
        End If
        Try
            pEncoding = New Text.UTF8Encoding(False, True)
            Dim text As String = pEncoding.GetString(bytes)
            pEncoding = New Text.UTF8Encoding(False)
            Return text
        Catch ex As Text.DecoderFallbackException
            Try
                pEncoding = Text.Encoding.GetEncoding(1252)
            Catch ex2 As Exception
                pEncoding = Text.Encoding.GetEncoding(28591)
            End Try
            Return pEncoding.GetString(bytes)
        End Try
    End Function

    Private Function IniParserNeu() As FileIniDataParser
        Dim parser As New FileIniDataParser()
        With parser.Parser.Configuration
            .AllowDuplicateKeys = True
            .OverrideDuplicateKeys = True
            .AllowDuplicateSections = True
            .SkipInvalidLines = True
            .CaseInsensitive = True
        End With
        Return parser
    End Function

    Private Function IniDatenLaden(pPfad As String, ByRef pEncoding As Text.Encoding) As IniData
        Dim text As String = IniTextLesen(pPfad, pEncoding)
        Dim data As IniData = IniParserNeu().Parser.Parse(text)
        ' Keep the file's line ends (host files are CRLF).
        data.Configuration.NewLineStr = If(text.Contains(vbCrLf), vbCrLf, vbLf)
        ' Written back as Key=Value, as the host writes its files.
        data.Configuration.AssigmentSpacer = ""
        Return data
    End Function

    ''' <summary>
    ''' Reads one value of an INI file and returns pDefault when the file, the section or the key
    ''' is missing. Section and key names are compared without case.
    ''' pFlag True: the mandant's file (TP_Pfad\ini\&lt;IK&gt;\pDatei) comes before the common one;
    ''' False: the common one (TP_Pfad\ini\pDatei) comes first. color.ini and wochenplan_lokal.ini
    ''' are the workstation's: vPfadLokal first (see IniKandidaten).
    ''' </summary>
    Public Function iniLesen(pDatei As String, pSektion As String, pKey As String, pFlag As Boolean, pDefault As String) As String
        Try
            SyncLock m_IniSperre
                Dim pfad As String = IniDateiPfad(pDatei, pFlag)
                If Not IO.File.Exists(pfad) Then Return pDefault
                Dim info As New IO.FileInfo(pfad)
                Dim data As IniData = Nothing
                Dim eintrag As Tuple(Of Date, Long, IniData) = Nothing
                If m_IniCache.TryGetValue(pfad, eintrag) AndAlso eintrag.Item1 = info.LastWriteTimeUtc AndAlso eintrag.Item2 = info.Length Then
                    data = eintrag.Item3
                Else
                    data = IniDatenLaden(pfad, Nothing)
                    m_IniCache(pfad) = Tuple.Create(info.LastWriteTimeUtc, info.Length, data)
                End If
                Dim sektion As KeyDataCollection = data.Sections(pSektion)
                If sektion Is Nothing Then Return pDefault
                Dim wert As String = sektion(pKey)
                If wert Is Nothing Then Return pDefault
                Return wert
            End SyncLock
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return pDefault
    End Function

    ''' <summary>
    ''' Writes one value into an INI file (creating file and section when missing) and keeps the
    ''' rest of the file. The file written is the one iniLesen(…, False) reads; for the host's
    ''' per-mandant files (usertask.ini, preisgruppen.ini) the mandant's file.
    ''' An empty pKey writes pWert as the whole file (Copy_Color_ini:
    ''' iniSchreiben("color.ini", "COPY_COLOR_INI", "", text)).
    ''' </summary>
    Public Sub iniSchreiben(pDatei As String, pSektion As String, pKey As String, pWert As Object)
        Try
            Dim wert As String = If(pWert Is Nothing OrElse IsDBNull(pWert), "", pWert.ToString)
            SyncLock m_IniSperre
                Dim pfad As String = IniDateiPfad(pDatei, cMandantIniDateien.Contains(pDatei.ToLowerInvariant))
                Dim ordner As String = IO.Path.GetDirectoryName(pfad)
                If ordner > "" Then IO.Directory.CreateDirectory(ordner)
                m_IniCache.Remove(pfad)

                If String.IsNullOrEmpty(pKey) Then
                    ' Whole file: the text is written as given.
                    IO.File.WriteAllText(pfad, wert, New Text.UTF8Encoding(False))
                    WriteLogging(cTexte(15), pDatei & " vollständig geschrieben (" & pSektion & "): " & pfad, 30, TraceEventType.Information)
                    Return
                End If

                Dim enc As Text.Encoding = New Text.UTF8Encoding(False)
                Dim data As IniData
                If IO.File.Exists(pfad) Then
                    data = IniDatenLaden(pfad, enc)
                Else
                    data = New IniData()
                    data.Configuration.NewLineStr = vbCrLf
                    data.Configuration.AssigmentSpacer = ""
                End If
                If data.Sections(pSektion) Is Nothing Then data.Sections.AddSection(pSektion)
                Dim sektion As KeyDataCollection = data.Sections(pSektion)
                If sektion.ContainsKey(pKey) Then
                    sektion(pKey) = wert
                Else
                    sektion.AddKey(pKey, wert)
                End If
                IO.File.WriteAllText(pfad, data.ToString(), enc)
            End SyncLock
            WriteLogging(cTexte(15), pDatei & " [" & pSektion & "] " & pKey & " = " & wert, 31, TraceEventType.Verbose)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Logging"
    ''' <summary>
    ''' Log level of the log file: the entries of Kalenderblatt.ToolStripComboBox_LogLevel
    ''' (Aus, Kritisch, Fehler, Warnung, Information, Ausführlich) in this order. Set it through
    ''' LogLevelSetzen(index), which also keeps it in wochenplan_lokal.ini [LOGGING] Level.
    ''' </summary>
    Public ReadOnly cLogStufen As SourceLevels() = {SourceLevels.Off, SourceLevels.Critical, SourceLevels.Error,
                                                     SourceLevels.Warning, SourceLevels.Information, SourceLevels.Verbose}
    Public vLogLevel As SourceLevels = SourceLevels.Information
    ''' <summary>The log file (vPfadLokal\log\Wochenplan.log unless set otherwise).</summary>
    Public vLogDatei As String = ""

    Private ReadOnly m_LogSperre As New Object
    Private m_UIKontext As Threading.SynchronizationContext
    Private m_UIThreadID As Integer = -1
    Private m_InstanzMeldung As String = ""

    Private Function LogDateiPfad() As String
        If vLogDatei = "" Then vLogDatei = IO.Path.Combine(vPfadLokal, "log", "Wochenplan.log")
        Return vLogDatei
    End Function

    ''' <summary>Index of vLogLevel in cLogStufen (= the combo box index).</summary>
    Public Function LogLevelIndex() As Integer
        Return Math.Max(0, Array.IndexOf(cLogStufen, vLogLevel))
    End Function

    ''' <summary>Sets the log level from the combo box index and keeps it for the next start.</summary>
    Public Sub LogLevelSetzen(pIndex As Integer)
        If pIndex < 0 Or pIndex >= cLogStufen.Length Then Exit Sub
        vLogLevel = cLogStufen(pIndex)
        iniSchreiben("wochenplan_lokal.ini", "LOGGING", "Level", pIndex.ToString)
        WriteLogging(cTexte(0), "Log-Stufe: " & vLogLevel.ToString, 2, TraceEventType.Information, False, True)
    End Sub

    ''' <summary>
    ''' Log level kept in wochenplan_lokal.ini [LOGGING] Level (combo box index, default 4 =
    ''' Information). Read at InitLogging and again by MandantBestimmen, once the mandant's
    ''' folder is known.
    ''' </summary>
    Public Sub LogLevelLesen()
        Dim stufe As Integer = CInt(Val(iniLesen("wochenplan_lokal.ini", "LOGGING", "Level", False, "4")))
        If stufe >= 0 And stufe < cLogStufen.Length Then vLogLevel = cLogStufen(stufe)
    End Sub

    ''' <summary>
    ''' Start of the program: the UI thread (for message boxes of background workers), the log
    ''' level from wochenplan_lokal.ini [LOGGING] Level and the log file. A log left from an
    ''' earlier day is moved to the archive first, so every day has its own file.
    ''' </summary>
    Public Sub InitLogging()
        Try
            m_UIKontext = Threading.SynchronizationContext.Current
            m_UIThreadID = Threading.Thread.CurrentThread.ManagedThreadId
            LogLevelLesen()
            Dim datei As String = LogDateiPfad()
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(datei))
            If IO.File.Exists(datei) AndAlso IO.File.GetLastWriteTime(datei).Date < Today Then
                LogArchivieren(datei, IO.File.GetLastWriteTime(datei))
            End If
            WriteLogging(cTexte(0), "Programmstart " & Application.ProductName & " " & Application.ProductVersion &
                         " auf " & Environment.MachineName & " (PID " & Process.GetCurrentProcess.Id.ToString & ")", 1, TraceEventType.Information)
            If m_InstanzMeldung > "" Then WriteLogging(cTexte(0), m_InstanzMeldung, 3, TraceEventType.Information)
            WriteLogging(cTexte(0), "Logging gestartet: " & datei & ", Stufe " & vLogLevel.ToString, 4, TraceEventType.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LogArchivieren(pDatei As String, pStand As Date)
        Dim archiv As String = IO.Path.Combine(IO.Path.GetDirectoryName(pDatei), "archiv")
        IO.Directory.CreateDirectory(archiv)
        Dim ziel As String = IO.Path.Combine(archiv, IO.Path.GetFileNameWithoutExtension(pDatei) & "_" & pStand.ToString("yyyyMMdd_HHmmss") & ".log")
        If IO.File.Exists(ziel) Then ziel = IO.Path.Combine(archiv, IO.Path.GetFileNameWithoutExtension(pDatei) & "_" & Now.ToString("yyyyMMdd_HHmmssfff") & ".log")
        IO.File.Move(pDatei, ziel)
    End Sub

    ''' <summary>
    ''' Keeps the log folder small: a current log above 5 MB goes to the archive, and archived
    ''' logs older than 90 days are deleted.
    ''' </summary>
    Public Sub ArchiveLogging()
        Try
            Dim datei As String = LogDateiPfad()
            Dim verschoben As Integer = 0
            Dim geloescht As Integer = 0
            SyncLock m_LogSperre
                If IO.File.Exists(datei) AndAlso New IO.FileInfo(datei).Length > 5 * 1024 * 1024 Then
                    LogArchivieren(datei, Now)
                    verschoben = 1
                End If
            End SyncLock
            Dim archiv As String = IO.Path.Combine(IO.Path.GetDirectoryName(datei), "archiv")
            If IO.Directory.Exists(archiv) Then
                For Each alt As String In IO.Directory.GetFiles(archiv, "*.log")
                    If IO.File.GetLastWriteTime(alt) < Today.AddDays(-90) Then
                        IO.File.Delete(alt)
                        geloescht += 1
                    End If
                Next
            End If
            WriteLogging(cTexte(0), "Log-Archiv: " & archiv & " (" & verschoben.ToString & " archiviert, " & geloescht.ToString & " gelöscht)", 5, TraceEventType.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line to the log file when pLevel passes vLogLevel. Thread-safe (called from
    ''' background workers too).
    ''' pMeldung: also show the text in a message box. pImmer: write whatever the log level.
    ''' </summary>
    Public Sub WriteLogging(pKategorie As String, pText As String, pEventID As Integer,
                            Optional pLevel As TraceEventType = TraceEventType.Information,
                            Optional pMeldung As Boolean = False, Optional pImmer As Boolean = False)
        Try
            If pImmer OrElse (CInt(vLogLevel) And CInt(pLevel)) <> 0 Then
                Dim zeile As String = Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " | " & pLevel.ToString & " | " &
                                      pEventID.ToString & " | " & pKategorie & " | " & pText & Environment.NewLine
                SyncLock m_LogSperre
                    Dim datei As String = LogDateiPfad()
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(datei))
                    IO.File.AppendAllText(datei, zeile, New Text.UTF8Encoding(False))
                End SyncLock
            End If
        Catch ex As Exception
            ' The log must never stop the program; the line is lost.
            Debug.WriteLine("WriteLogging: " & ex.Message)
        End Try
        If pMeldung Then
            MeldungAnzeigen(pText, pKategorie, MessageBoxButtons.OK, If(pLevel <= TraceEventType.Error, MessageBoxIcon.Error, If(pLevel = TraceEventType.Warning, MessageBoxIcon.Warning, MessageBoxIcon.Information)))
        End If
    End Sub

    ' A message box on the UI thread; from a background thread it is passed to the UI thread
    ' (or left out when there is none).
    Private Function MeldungAnzeigen(pText As String, pTitel As String, pButtons As MessageBoxButtons, pIcon As MessageBoxIcon) As DialogResult
        Dim ergebnis As DialogResult = DialogResult.None
        If m_UIThreadID = -1 OrElse Threading.Thread.CurrentThread.ManagedThreadId = m_UIThreadID Then
            ergebnis = MessageBox.Show(pText, pTitel, pButtons, pIcon)
        ElseIf m_UIKontext IsNot Nothing Then
            m_UIKontext.Send(Sub() ergebnis = MessageBox.Show(pText, pTitel, pButtons, pIcon), Nothing)
        End If
        Return ergebnis
    End Function

    ''' <summary>
    ''' Logs an exception (message and stack) at pLevel and shows its message in a message box
    ''' with pButtons and pIcon; pRueckgabe receives the button pressed (DialogResult as Integer).
    ''' </summary>
    Public Sub ErrorLogging(ex As Exception, Optional ByRef pRueckgabe As Integer = 0,
                            Optional pLevel As TraceEventType = TraceEventType.Error,
                            Optional pButtons As MessageBoxButtons = MessageBoxButtons.OK,
                            Optional pIcon As MessageBoxIcon = MessageBoxIcon.Error)
        If ex Is Nothing Then Exit Sub
        Dim herkunft As String = ""
        If ex.TargetSite IsNot Nothing Then herkunft = ex.TargetSite.DeclaringType?.Name & "." & ex.TargetSite.Name & ": "
        WriteLogging("Fehler", herkunft & ex.GetType.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace, 9999, pLevel)
        Try
            pRueckgabe = CInt(MeldungAnzeigen(herkunft & ex.Message, Application.ProductName & " - Fehler", pButtons, pIcon))
        Catch ex2 As Exception
            Debug.WriteLine("ErrorLogging: " & ex2.Message)
        End Try
    End Sub
#End Region

#Region "Programmstart"
    ''' <summary>
    ''' Single-instance check. Returns True when this start must end because another instance
    ''' of the program is running.
    ''' pMeldung: tell the user so; pSinglestart: check for another instance (start without
    ''' -multistart); pMultistart: another instance is allowed (-multistart).
    ''' </summary>
    Public Function AppPrevInstance(pMeldung As Boolean, pSinglestart As Boolean, pMultistart As Boolean) As Boolean
        Try
            If pMultistart Or Not pSinglestart Then
                m_InstanzMeldung = "Instanzprüfung: Mehrfachstart erlaubt (-multistart)"
                Return False
            End If
            Dim ich As Process = Process.GetCurrentProcess
            Dim exeName As String = IO.Path.GetFileName(Application.ExecutablePath)
            Dim andere As New List(Of Integer)
            For Each p As Process In Process.GetProcessesByName(ich.ProcessName)
                If p.Id <> ich.Id AndAlso GleicheSitzung(p, ich) Then andere.Add(p.Id)
            Next
            ' Under Mono other managed programs appear as "mono": their command line names the exe.
            For Each name As String In {"mono", "mono-sgen"}
                For Each p As Process In Process.GetProcessesByName(name)
                    If p.Id = ich.Id OrElse Not GleicheSitzung(p, ich) Then Continue For
                    Dim cmdline As String = "/proc/" & p.Id.ToString & "/cmdline"
                    Try
                        If IO.File.Exists(cmdline) AndAlso IO.File.ReadAllText(cmdline).Split(ChrW(0)).Any(Function(a) IO.Path.GetFileName(a).Equals(exeName, StringComparison.OrdinalIgnoreCase)) Then andere.Add(p.Id)
                    Catch exP As Exception
                        ' process ended meanwhile
                    End Try
                Next
            Next
            If andere.Count > 0 Then
                m_InstanzMeldung = "Instanzprüfung: weitere Instanz läuft (PID " & String.Join(",", andere) & "), Start beendet"
                WriteLogging(cTexte(0), m_InstanzMeldung, 3, TraceEventType.Warning)
                If pMeldung Then MessageBox.Show("Das Programm läuft bereits.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If
            m_InstanzMeldung = "Instanzprüfung: keine weitere Instanz"
            Return False
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    ' Only an instance of the same user counts (session on Windows, user id on Linux).
    Private Function GleicheSitzung(pAnderer As Process, pIch As Process) As Boolean
        Try
            If pAnderer.SessionId <> pIch.SessionId Then Return False
            Dim statusAnderer As String = "/proc/" & pAnderer.Id.ToString & "/status"
            Dim statusIch As String = "/proc/" & pIch.Id.ToString & "/status"
            If IO.File.Exists(statusAnderer) AndAlso IO.File.Exists(statusIch) Then
                Dim uid = Function(pDatei As String) IO.File.ReadAllLines(pDatei).FirstOrDefault(Function(z) z.StartsWith("Uid:"))
                Return uid(statusAnderer) = uid(statusIch)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mandant and paths: the Thera-Pi folder (asked for with Kalenderblatt.FolderBrowserDialog1
    ''' when My.Settings.TP_Pfad is missing), the mandant from the start argument -M:&lt;IK&gt;, else
    ''' the one the host lookup found, else the first of mandanten.ini [TheraPiMandanten]
    ''' (AnzahlMandanten, MAND-IK&lt;n&gt;, MAND-NAME&lt;n&gt;). pFlag True also sets the paths
    ''' derived from them (vPfadVorlagen = TP_Pfad\vorlagen\).
    ''' </summary>
    Public Sub MandantBestimmen(pFlag As Boolean)
        Try
            If String.IsNullOrEmpty(My.Settings.TP_Pfad) OrElse Not IO.Directory.Exists(My.Settings.TP_Pfad) Then
                WriteLogging(cTexte(0), "Thera-Pi-Ordner fehlt: '" & My.Settings.TP_Pfad & "'", 10, TraceEventType.Warning)
                Kalenderblatt.FolderBrowserDialog1.Description = "Bitte den Thera-Pi-Ordner wählen"
                If Kalenderblatt.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    My.Settings.TP_Pfad = Kalenderblatt.FolderBrowserDialog1.SelectedPath
                    My.Settings.Save()
                End If
            End If

            For Each arg As String In My.Application.CommandLineArgs
                If arg.StartsWith("-M:", StringComparison.OrdinalIgnoreCase) AndAlso arg.Length > 3 Then vMandant = arg.Substring(3).Trim
            Next

            Dim anzahl As Integer = CInt(Val(iniLesen("mandanten.ini", "TheraPiMandanten", "AnzahlMandanten", False, "0")))
            If vMandant = "" And anzahl > 0 Then vMandant = iniLesen("mandanten.ini", "TheraPiMandanten", "MAND-IK1", False, "").Trim
            For i As Integer = 1 To anzahl
                If iniLesen("mandanten.ini", "TheraPiMandanten", "MAND-IK" & i.ToString, False, "").Trim = vMandant Then
                    vIKbezeichnung = iniLesen("mandanten.ini", "TheraPiMandanten", "MAND-NAME" & i.ToString, False, vIKbezeichnung)
                    Exit For
                End If
            Next
            If vIKbezeichnung = "" Then vIKbezeichnung = vMandant
            LogLevelLesen()

            If pFlag And My.Settings.TP_Pfad > "" Then
                vPfadVorlagen = IO.Path.Combine(My.Settings.TP_Pfad, "vorlagen") & IO.Path.DirectorySeparatorChar
            End If
            WriteLogging(cTexte(0), "Mandant: " & vMandant & " [" & vIKbezeichnung & "], Thera-Pi-Ordner: " & My.Settings.TP_Pfad &
                         ", Vorlagen: " & vPfadVorlagen & vMandant & ", lokal: " & vPfadLokal, 11, TraceEventType.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a running host program: its main window (title starting with "Thera-Pi") and
    ''' then the values it leaves in the registry (HKCU\Software\Thera-Pi: IKBezeichnung,
    ''' Mandant, Benutzer). Returns {IK-Bezeichnung, Mandant, User}, or an empty array when there
    ''' is no host window or no such registry entry.
    ''' </summary>
    Public Function sucheTPwindow() As Object
        Dim leer As String() = {}
        Try
            Dim gefunden As Boolean = False
            For Each p As Process In Process.GetProcesses()
                Try
                    If p.MainWindowTitle.StartsWith("Thera-Pi", StringComparison.OrdinalIgnoreCase) Then gefunden = True
                Catch exP As Exception
                    ' no access to this process
                End Try
                If gefunden Then Exit For
            Next
            If Not gefunden Then
                WriteLogging(cTexte(0), "Thera-Pi-Fenster: nicht gefunden", 12, TraceEventType.Information)
                Return leer
            End If
            Using schluessel = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Thera-Pi")
                If schluessel Is Nothing Then Return leer
                Dim werte As String() = {CStr(schluessel.GetValue("IKBezeichnung", "")), CStr(schluessel.GetValue("Mandant", "")), CStr(schluessel.GetValue("Benutzer", ""))}
                If werte(1) = "" Then Return leer
                WriteLogging(cTexte(0), "Thera-Pi-Fenster: Mandant " & werte(1) & ", Benutzer " & werte(2), 12, TraceEventType.Information)
                Return werte
            End Using
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return leer
    End Function

    ''' <summary>
    ''' Rights of a host user, read from the table benutzer of the host database
    ''' (name, passwort = tpVerschluesseln(password), rechte = one '1'/'0' per right 0..20).
    ''' Returns Nothing when the user is unknown (or pPasswort is given and does not match),
    ''' otherwise a Boolean(20) laid out like Form5_Anmelden.Userlevel (0 logged in, 2 edit and
    ''' lock, 3 move, 4 clear, 6 merge, 7 drag and drop, 20 groups); (0) is always True.
    ''' With pUser = "" the user is found by pPasswort alone.
    ''' </summary>
    Public Function sucheTPuser(pUser As String, Optional pPasswort As String = Nothing) As Object
        Try
            If vConnectionTyp <> 1 Then Return Nothing
            If String.IsNullOrEmpty(pUser) And String.IsNullOrEmpty(pPasswort) Then Return Nothing
            Dim conn = newSQLconnection()
            Dim cmd = newSQLcommand()
            cmd.Connection = conn
            Dim rechte As String = Nothing
            Try
                cmd.CommandText = "SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @tabelle"
                cmd.Parameters.AddWithValue("@tabelle", "benutzer")
                If CInt(cmd.ExecuteScalar()) = 0 Then
                    WriteLogging(cTexte(1), "Tabelle benutzer fehlt: keine Benutzerrechte", 20, TraceEventType.Warning)
                    Return Nothing
                End If
                cmd.Parameters.Clear()
                If String.IsNullOrEmpty(pUser) Then
                    cmd.CommandText = "SELECT name, passwort, rechte FROM benutzer WHERE passwort = @passwort"
                    cmd.Parameters.AddWithValue("@passwort", tpVerschluesseln(pPasswort))
                Else
                    cmd.CommandText = "SELECT name, passwort, rechte FROM benutzer WHERE name = @name"
                    cmd.Parameters.AddWithValue("@name", pUser)
                End If
                Dim reader = cmd.ExecuteReader()
                While reader.Read()
                    Dim gespeichert As String = If(IsDBNull(reader("passwort")), "", reader("passwort").ToString)
                    If pPasswort Is Nothing OrElse gespeichert = tpVerschluesseln(pPasswort) Then
                        rechte = If(IsDBNull(reader("rechte")), "", reader("rechte").ToString)
                        pUser = reader("name").ToString
                        Exit While
                    End If
                End While
                reader.Close()
            Finally
                cmd.Dispose()
                conn.Close()
                conn.Dispose()
            End Try
            If rechte Is Nothing Then
                WriteLogging(cTexte(1), "Benutzer unbekannt: " & pUser, 21, TraceEventType.Warning)
                Return Nothing
            End If
            Dim level(20) As Boolean
            For i As Integer = 0 To 20
                level(i) = i < rechte.Length AndAlso rechte(i) = "1"c
            Next
            level(0) = True
            WriteLogging(cTexte(1), "Benutzer " & pUser & ": Rechte " & rechte, 22, TraceEventType.Information)
            Return level
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Nothing
    End Function
#End Region

#Region "Globale Einstellungen"
    ''' <summary>
    ''' (Re)loads the global configuration:
    ''' - therapist columns from wochenplan_lokal.ini [BEHANDLER]: Set = 0 → Behandler1..7 as
    '''   written; Set = n ≥ 1 → the n-th group of seven active therapists; Takt1..7 (minutes,
    '''   default 15), Farbe1..7 ("r,g,b", default window colour);
    ''' - Matchcode/MatchcodeAktiv from the host table behandler (nummer, matchcode, aktiv 'T'),
    '''   or, without it, the therapist numbers found in masken/flexkc with the number as text;
    ''' - color.ini (written from the built-in schemes by Copy_Color_ini when missing);
    ''' - status strings from wochenplan.ini [TERMINSTATUS] (Hausbesuch, Gruppe, FahrtN, FahrtT,
    '''   FahrtMinuten); groups are on unless Gruppe = "Funktion_nicht_verwenden";
    ''' - view flags from wochenplan_lokal.ini [ANSICHT] (Tagesbeginn 5/6/7, AutoZusammenfassen,
    '''   Handymodus, HandymodusBehandler, Tabellenansicht: "1" = on);
    ''' - templates (wochenplan.ini [TERMIN_DRUCK]/[TERMIN_ESCPOS]), deadline rules
    '''   (wochenplan.ini [FRISTEN] Anzahl, Name&lt;n&gt;, Regel&lt;n&gt;), public holidays and
    '''   vConnectionWait (My.Settings.ConnectionWait).
    ''' pRueckgabe receives True when everything was read.
    ''' </summary>
    Public Sub GlobaleVariablenLesen(Optional ByRef pRueckgabe As Object = Nothing)
        pRueckgabe = False
        Try
            If Not IO.File.Exists(IniDateiPfad("color.ini")) Then Copy_Color_ini()

            If My.Settings.ConnectionWait > "" Then vConnectionWait = My.Settings.ConnectionWait

            MatchcodesLesen()

            ' --- Behandler-Spalten
            Dim setNr As Integer = CInt(Val(iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1")))
            If setNr = 0 Then
                For i As Integer = 0 To 6
                    Dim nr As Double = Val(iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, False, "0"))
                    Behandler(i) = If(nr >= 0 And nr <= 99, CByte(nr), CByte(0))
                Next
            Else
                Dim aktive As New List(Of Byte)
                For nr As Integer = 1 To 99
                    If MatchcodeAktiv(nr) Then aktive.Add(CByte(nr))
                Next
                For i As Integer = 0 To 6
                    Dim k As Integer = (setNr - 1) * 7 + i
                    Behandler(i) = If(k >= 0 And k < aktive.Count, aktive(k), CByte(0))
                Next
            End If
            For i As Integer = 0 To 6
                Dim t As Integer = CInt(Val(iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Takt" & (i + 1).ToString, False, "15")))
                Takt(i) = If(t > 0, t, 15)
                Farbe(i) = FarbeLesen(iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Farbe" & (i + 1).ToString, False, ""), SystemColors.Window)
            Next
            Takt(7) = Takt(0)

            ' --- Terminstatus
            vTerminstatusString(0) = iniLesen("wochenplan.ini", "TERMINSTATUS", "Hausbesuch", True, "HB")
            vTerminstatusString(1) = ""
            vTerminstatusString(2) = iniLesen("wochenplan.ini", "TERMINSTATUS", "Gruppe", True, "@GRP")
            vTerminstatusString(3) = iniLesen("wochenplan.ini", "TERMINSTATUS", "FahrtN", True, "@FAHRT")
            vTerminstatusString(4) = iniLesen("wochenplan.ini", "TERMINSTATUS", "FahrtT", True, "Fahrt")
            vTerminstatusString(5) = iniLesen("wochenplan.ini", "TERMINSTATUS", "FahrtMinuten", True, "15")
            vGruppenVerwenden = vTerminstatusString(2) <> "Funktion_nicht_verwenden"

            ' --- Ansicht
            Dim beginn As String = iniLesen("wochenplan_lokal.ini", "ANSICHT", "Tagesbeginn", False, "7")
            vTagesbeginn(0) = beginn = "5"
            vTagesbeginn(1) = beginn = "6"
            vTagesbeginn(2) = Not (vTagesbeginn(0) Or vTagesbeginn(1))
            vAutoZusammenfassen = iniLesen("wochenplan_lokal.ini", "ANSICHT", "AutoZusammenfassen", False, "1") = "1"
            vHandymodus = iniLesen("wochenplan_lokal.ini", "ANSICHT", "Handymodus", False, "0") = "1"
            vHandymodusBehandler = CInt(Val(iniLesen("wochenplan_lokal.ini", "ANSICHT", "HandymodusBehandler", False, "0")))
            If vHandymodusBehandler < 0 Or vHandymodusBehandler > 6 Then vHandymodusBehandler = 0
            vTabellenasicht = iniLesen("wochenplan_lokal.ini", "ANSICHT", "Tabellenansicht", False, "0") = "1"

            If vPfadVorlagen = "" AndAlso My.Settings.TP_Pfad > "" Then vPfadVorlagen = IO.Path.Combine(My.Settings.TP_Pfad, "vorlagen") & IO.Path.DirectorySeparatorChar

            TerminvorlagenLesen()
            FristenLesen()
            FeiertageLaden(Today.Year - 1, 3)

            pRueckgabe = True
            WriteLogging(cTexte(15), "Globale Variablen gelesen: Behandler " & String.Join(",", Behandler.Take(7)) & " (Set " & setNr.ToString &
                         "), Gruppen " & vGruppenVerwenden.ToString & ", Tagesbeginn " & beginn & ", Vorlagen " & vTerminvorlage_Druck(0, 0) & "/" & vTerminvorlage_ESCPOS(0, 0) &
                         ", Fristen " & (vFristen.Length \ 2).ToString & ", Feiertage " & (vFeiertage.Length \ 2).ToString, 40, TraceEventType.Information)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Keeps one view flag for the next start (wochenplan_lokal.ini [ANSICHT], read by GlobaleVariablenLesen).</summary>
    Public Sub AnsichtSpeichern(pKey As String, pWert As String)
        iniSchreiben("wochenplan_lokal.ini", "ANSICHT", pKey, pWert)
    End Sub

    ' "r,g,b" (or more parts: the first three count) → Color; anything else → pDefault.
    Private Function FarbeLesen(pWert As String, pDefault As Color) As Color
        Dim teile As String() = Split(pWert, ",")
        If teile.Length < 3 Then Return pDefault
        Dim rgb(2) As Integer
        For i As Integer = 0 To 2
            If Not Integer.TryParse(teile(i).Trim, rgb(i)) OrElse rgb(i) < 0 OrElse rgb(i) > 255 Then Return pDefault
        Next
        Return Color.FromArgb(rgb(0), rgb(1), rgb(2))
    End Function

    ''' <summary>Short names and active flags of the therapists 0..99.</summary>
    Private Sub MatchcodesLesen()
        For i As Integer = 0 To 99
            Matchcode(i) = i.ToString
            MatchcodeAktiv(i) = False
        Next
        If vConnectionTyp <> 1 Then Exit Sub
        Dim conn = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = conn
        Try
            cmd.CommandText = "SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @tabelle"
            cmd.Parameters.AddWithValue("@tabelle", "behandler")
            Dim mitTabelle As Boolean = CInt(cmd.ExecuteScalar()) > 0
            cmd.Parameters.Clear()
            If mitTabelle Then
                cmd.CommandText = "SELECT nummer, matchcode, aktiv FROM behandler WHERE nummer BETWEEN 1 AND 99"
                Dim reader = cmd.ExecuteReader()
                While reader.Read()
                    Dim nr As Integer = CInt(reader("nummer"))
                    If Not IsDBNull(reader("matchcode")) AndAlso reader("matchcode").ToString.Trim > "" Then Matchcode(nr) = reader("matchcode").ToString.Trim
                    MatchcodeAktiv(nr) = IsDBNull(reader("aktiv")) OrElse reader("aktiv").ToString.ToUpperInvariant.StartsWith("T")
                End While
                reader.Close()
            Else
                ' Without the table: every therapist that has a template week or a calendar day.
                cmd.CommandText = "SELECT DISTINCT BEHANDLER FROM masken UNION SELECT DISTINCT BEHANDLER FROM flexkc"
                Dim reader = cmd.ExecuteReader()
                While reader.Read()
                    Dim nr As Double = Val(reader("BEHANDLER").ToString)
                    If nr >= 1 And nr <= 99 Then MatchcodeAktiv(CInt(nr)) = True
                End While
                reader.Close()
                WriteLogging(cTexte(15), "Tabelle behandler fehlt: Kürzel = Nummern aus masken/flexkc", 41, TraceEventType.Warning)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmd.Dispose()
            conn.Close()
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Print and receipt templates from wochenplan.ini [TERMIN_DRUCK] / [TERMIN_ESCPOS]:
    ''' (0,0) count, (1,0) FilePraxis, (0,j) Titel j, (1,j) File j (the same reading as
    ''' Terminvorlage_Auswahl.OK_Button_Click after saving).
    ''' </summary>
    Public Sub TerminvorlagenLesen()
        ReDim vTerminvorlage_Druck(1, Val(iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", False, "")))
        vTerminvorlage_Druck(0, 0) = (Val(iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Anzahl", False, ""))).ToString
        vTerminvorlage_Druck(1, 0) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "FilePraxis", False, "")
        For j As Integer = 1 To CInt(Val(vTerminvorlage_Druck(0, 0)))
            vTerminvorlage_Druck(0, j) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "Titel" & j.ToString, False, "")
            vTerminvorlage_Druck(1, j) = iniLesen("wochenplan.ini", "TERMIN_DRUCK", "File" & j.ToString, False, "")
        Next j
        ReDim vTerminvorlage_ESCPOS(1, Val(iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Anzahl", False, "")))
        vTerminvorlage_ESCPOS(0, 0) = (Val(iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Anzahl", False, ""))).ToString
        vTerminvorlage_ESCPOS(1, 0) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "FilePraxis", False, "")
        For j As Integer = 1 To CInt(Val(vTerminvorlage_ESCPOS(0, 0)))
            vTerminvorlage_ESCPOS(0, j) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "Titel" & j.ToString, False, "")
            vTerminvorlage_ESCPOS(1, j) = iniLesen("wochenplan.ini", "TERMIN_ESCPOS", "File" & j.ToString, False, "")
        Next j
    End Sub

    ' Deadline rules: wochenplan.ini [FRISTEN] Anzahl, Name<n>, Regel<n> (nine "/"-separated
    ' numbers, see Terminfolge Fristencheck). Rules with fewer than nine parts are left out.
    Private Sub FristenLesen()
        Dim regeln As New List(Of String())
        Dim anzahl As Integer = CInt(Val(iniLesen("wochenplan.ini", "FRISTEN", "Anzahl", True, "0")))
        For i As Integer = 1 To anzahl
            Dim name As String = iniLesen("wochenplan.ini", "FRISTEN", "Name" & i.ToString, True, "")
            Dim regel As String = iniLesen("wochenplan.ini", "FRISTEN", "Regel" & i.ToString, True, "")
            If Split(regel, "/").Length >= 9 Then regeln.Add({name, regel})
        Next
        Dim feld(1, regeln.Count - 1) As String
        For i As Integer = 0 To regeln.Count - 1
            feld(0, i) = regeln(i)(0)
            feld(1, i) = regeln(i)(1)
        Next
        vFristen = feld
    End Sub
#End Region

#Region "Datenbank und Update"
    ''' <summary>
    ''' Start check of the database: shows the connection in the status bar and checks that the
    ''' tables the program works on exist with their slot columns (flexkc 60, masken 45). Missing
    ''' parts are logged and reported; nothing is changed (flexkcgruppentermine is created by
    ''' SQLdefault).
    ''' </summary>
    Public Sub checkDBversion()
        Try
            If vConnectionTyp <> 1 Then
                WriteLogging(cTexte(14), "Datenbankprüfung: keine Verbindung", 50, TraceEventType.Warning)
                Exit Sub
            End If
            Dim conn = newSQLconnection()
            Dim cmd = newSQLcommand()
            cmd.Connection = conn
            Dim fehlt As New List(Of String)
            Try
                SQLstatusAnzeigen(conn)
                Dim tabellen As New List(Of String)
                cmd.CommandText = "SELECT TABLE_NAME FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE()"
                Dim reader = cmd.ExecuteReader()
                While reader.Read()
                    tabellen.Add(reader(0).ToString.ToLowerInvariant)
                End While
                reader.Close()
                For Each t As String In {"flexkc", "masken", "flexlock", "pat5", "verordn", "faktura"}
                    If Not tabellen.Contains(t) Then fehlt.Add(t)
                Next
                For Each spalte As String() In {New String() {"flexkc", "TE60"}, New String() {"masken", "TE45"}}
                    If tabellen.Contains(spalte(0)) Then
                        cmd.CommandText = "SELECT COUNT(*) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @tabelle AND COLUMN_NAME = @spalte"
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@tabelle", spalte(0))
                        cmd.Parameters.AddWithValue("@spalte", spalte(1))
                        If CInt(cmd.ExecuteScalar()) = 0 Then fehlt.Add(spalte(0) & "." & spalte(1))
                    End If
                Next
                WriteLogging(cTexte(14), "Datenbankprüfung: " & conn.DataSource & "/" & conn.Database & ", Version " & conn.ServerVersion &
                             ", " & tabellen.Count.ToString & " Tabellen" & If(fehlt.Count > 0, ", fehlt: " & String.Join(", ", fehlt), ", vollständig"),
                             51, If(fehlt.Count > 0, TraceEventType.Warning, TraceEventType.Information))
            Finally
                cmd.Dispose()
                conn.Close()
                conn.Dispose()
            End Try
            If fehlt.Count > 0 Then
                MessageBox.Show("In der Datenbank fehlen: " & String.Join(", ", fehlt) & vbNewLine & "Der Kalender kann nicht vollständig arbeiten.",
                                Application.ProductName & " - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Update check. The source is wochenplan.ini [UPDATE] Quelle: a folder or an http(s)
    ''' address holding version.txt (the newest version number). At start (pSofort False) it runs
    ''' only when the cycle My.Settings.checkUpdate (täglich, wöchentlich, monatlich, nie) is due
    ''' since wochenplan_lokal.ini [UPDATE] LetzterCheck; from the menu (pSofort True) always.
    ''' Without a reachable source it ends quietly (the menu says so).
    ''' </summary>
    Public Sub checkUpdate(pSofort As Boolean)
        Try
            ' At the start the mandant is not known yet: its folder holds Quelle and LetzterCheck.
            If vMandant = "" Then MandantBestimmen(False)
            If Not pSofort Then
                Dim zyklus As String = My.Settings.checkUpdate
                Dim tage As Integer
                Select Case zyklus
                    Case "nie" : WriteLogging(cTexte(0), "Updateprüfung: abgeschaltet", 60, TraceEventType.Information) : Exit Sub
                    Case "wöchentlich" : tage = 7
                    Case "monatlich" : tage = 30
                    Case Else : tage = 1
                End Select
                Dim letzter As Date
                If Date.TryParseExact(iniLesen("wochenplan_lokal.ini", "UPDATE", "LetzterCheck", False, ""), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, letzter) _
                    AndAlso (Today - letzter).TotalDays < tage Then
                    WriteLogging(cTexte(0), "Updateprüfung: nicht fällig (zuletzt " & letzter.ToString("dd.MM.yyyy") & ", " & zyklus & ")", 60, TraceEventType.Information)
                    Exit Sub
                End If
            End If

            Dim quelle As String = iniLesen("wochenplan.ini", "UPDATE", "Quelle", True, "").Trim
            Dim neueste As String = Nothing
            If quelle > "" Then
                Try
                    If quelle.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Or quelle.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                        Dim anfrage = CType(Net.WebRequest.Create(quelle.TrimEnd("/"c) & "/version.txt"), Net.HttpWebRequest)
                        anfrage.Timeout = 3000
                        anfrage.ReadWriteTimeout = 3000
                        Using antwort = anfrage.GetResponse(), leser As New IO.StreamReader(antwort.GetResponseStream())
                            neueste = leser.ReadLine()
                        End Using
                    ElseIf IO.File.Exists(IO.Path.Combine(quelle, "version.txt")) Then
                        neueste = IO.File.ReadAllLines(IO.Path.Combine(quelle, "version.txt")).FirstOrDefault()
                    End If
                Catch exQ As Exception
                    WriteLogging(cTexte(0), "Updateprüfung: Quelle nicht erreichbar (" & quelle & "): " & exQ.Message, 61, TraceEventType.Warning)
                    neueste = Nothing
                End Try
            End If

            Dim v As Version = Nothing
            If neueste Is Nothing OrElse Not Version.TryParse(neueste.Trim, v) Then
                WriteLogging(cTexte(0), "Updateprüfung: keine Updatequelle erreichbar", 62, TraceEventType.Information)
                If pSofort Then MessageBox.Show("Keine Updatequelle erreichbar.", Application.ProductName & " - Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            iniSchreiben("wochenplan_lokal.ini", "UPDATE", "LetzterCheck", Today.ToString("yyyy-MM-dd"))
            Dim aktuell As Version = GetType(Module_Allgemein).Assembly.GetName().Version
            If v > aktuell Then
                WriteLogging(cTexte(0), "Updateprüfung: neue Version " & v.ToString & " (installiert " & aktuell.ToString & ")", 63, TraceEventType.Information)
                MessageBox.Show("Eine neue Version ist verfügbar: " & v.ToString & vbNewLine & "Installiert: " & aktuell.ToString & vbNewLine & "Quelle: " & quelle,
                                Application.ProductName & " - Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                WriteLogging(cTexte(0), "Updateprüfung: aktuell (" & aktuell.ToString & ")", 63, TraceEventType.Information)
                If pSofort Then MessageBox.Show("Das Programm ist aktuell (" & aktuell.ToString & ").", Application.ProductName & " - Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Thera-Pi-Socket"
    ''' <summary>
    ''' Sends a patient id to the running host over TCP: the text of the id followed by CR LF.
    ''' pPatID 0 takes the id of the marked appointment (the number after "\" in its T text).
    ''' Host and port: wochenplan.ini [THERAPI] SocketHost, SocketPort (mandant first).
    ''' pFlag True: no message boxes (only the log).
    ''' </summary>
    Public Sub SocketTP_patID_setzen(pPatID As Integer, pFlag As Boolean)
        Try
            If pPatID <= 0 AndAlso markierterTermin(0) > -1 AndAlso markierterTermin(1) > -1 AndAlso markierterTermin(2) > -1 Then
                Dim slot As Integer = KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2))
                Dim text As String = If(WAZaktiv, KalenderWAZ, Kalender)(markierterTermin(0), markierterTermin(1), slot, 0)
                Dim teile As String() = Split(If(text, ""), "\", 2)
                If teile.Length = 2 Then pPatID = CInt(Val(teile(1)))
            End If
            If pPatID <= 0 Then
                WriteLogging(cTexte(0), "Patienten-ID senden: kein Patient markiert", 70, TraceEventType.Warning)
                If Not pFlag Then MessageBox.Show("Der markierte Termin enthält keine Patienten-ID.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim host As String = iniLesen("wochenplan.ini", "THERAPI", "SocketHost", True, "").Trim
            Dim port As Integer = CInt(Val(iniLesen("wochenplan.ini", "THERAPI", "SocketPort", True, "0")))
            If host = "" Or port <= 0 Or port > 65535 Then
                WriteLogging(cTexte(0), "Patienten-ID senden: SocketHost/SocketPort fehlen in wochenplan.ini [THERAPI]", 71, TraceEventType.Warning)
                If Not pFlag Then MessageBox.Show("Für die Verbindung zu Thera-Pi sind SocketHost und SocketPort in wochenplan.ini [THERAPI] nicht eingetragen.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Using client As New Net.Sockets.TcpClient()
                If Not client.ConnectAsync(host, port).Wait(3000) Then Throw New TimeoutException("Thera-Pi antwortet nicht (" & host & ":" & port.ToString & ").")
                Dim daten As Byte() = Text.Encoding.ASCII.GetBytes(pPatID.ToString & vbCrLf)
                Using strom = client.GetStream()
                    strom.Write(daten, 0, daten.Length)
                    strom.Flush()
                End Using
            End Using
            WriteLogging(cTexte(0), "Patienten-ID " & pPatID.ToString & " an " & host & ":" & port.ToString & " gesendet", 72, TraceEventType.Information)
        Catch ex As Exception
            If pFlag Then
                WriteLogging(cTexte(0), "Patienten-ID senden: " & ex.Message, 73, TraceEventType.Error)
            Else
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub
#End Region

End Module
