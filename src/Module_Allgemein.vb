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
    Public vDragBlock(,) As String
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

End Module
