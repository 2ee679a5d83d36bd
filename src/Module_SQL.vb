' Builds MySQL connections and commands from the rehajava.ini settings, creates the group
' appointment table, and manages lock rows in flexlock that keep two program instances from
' editing the same therapist's day. TestMYSQL checks the settings and stores the connection string
' and type in the shared globals vConnectionString and vConnectionTyp. SQLloadSettings calls it at
' startup and ends the program if it fails. The factories newSQLconnection, newSQLcommand and
' newSQLdataReader all branch on vConnectionTyp, so one of them is only usable after that check.
' dbLock uses these factories to check, take or release locks, then enables or disables editing
' controls on several forms. Option Compare Text makes every string comparison here
' case-insensitive, including `> "00"` and the "offen"/"FEHLER" checks.
Option Compare Text

Module Module_SQL

    ''' <summary>
    ''' Backslashes are doubled first, and then each quote gets a backslash. If the order were
    ''' reversed, the backslash added before a quote would be doubled too. Example: a'b\c becomes
    ''' a\'b\\c.
    ''' </summary>
    Public Function parseSQL(strPars As String) As String
        parseSQL = Replace(strPars, "\", "\\")
        parseSQL = Replace(parseSQL, "'", "\'")
    End Function
    ''' <summary>
    ''' Same quote escaping as parseSQL, but each backslash becomes four. Example: PC\1 becomes
    ''' PC\\\\1. Its result goes into the WHERE comparisons on the maschine column in dbLock.
    ''' </summary>
    Public Function parseSQLwhere(strPars As String) As String
        parseSQLwhere = Replace(strPars, "\", "\\\\")
        parseSQLwhere = Replace(parseSQLwhere, "'", "\'")
    End Function
    ''' <summary>
    ''' Opens a connection even when vGruppenVerwenden is off. In that case it only closes and
    ''' disposes it again. Any exception is logged through ErrorLogging and not rethrown.
    ''' </summary>
    Public Sub SQLdefault()
        Try
            Dim rSQL As String = ""

            Dim conn = newSQLconnection()
            Dim cmd = newSQLcommand()

            cmd.Connection = conn
            If vGruppenVerwenden Then
                ' Fixed header columns. The string ends with a comma because the generated patient
                ' columns and then the PRIMARY KEY clause follow.
                rSQL &=
                "CREATE TABLE IF NOT EXISTS `flexkcgruppentermine` (
                    `id` int(10) unsigned NOT NULL AUTO_INCREMENT COMMENT 'GruppenID Verknüpfung zu flexkc',
                    `vorlage` tinyint(3) unsigned zerofill DEFAULT 000 COMMENT '0: Behandlungstermin, 1:Vorlage',
                    `Bezeichnung` varchar(40) NOT NULL DEFAULT 'neu' COMMENT 'Kurzbezeichnung',
                    `Beschreibung` varchar(1024) NOT NULL DEFAULT 'neue Beschreibung...' COMMENT 'Beschreibung Langtext',
                    `Vorbereitung` int(10) unsigned zerofill NOT NULL DEFAULT 0000000000 COMMENT 'Rüstzeit vorher',
                    `Nachbereitung` int(10) unsigned zerofill NOT NULL DEFAULT 0000000000 COMMENT 'Rüstzeit nachher',
                    `Personenanzahl` int(10) unsigned zerofill NOT NULL DEFAULT 0000000000 COMMENT 'maximale Anzahl',"

                ' Adds 60 slot pairs, T1/N1 through T60/N60, which gives 120 nullable columns.
                ' Each column definition ends with a comma, so the PRIMARY KEY text appended next
                ' closes the column list correctly.
                For i As Integer = 1 To 60
                    rSQL &= "`T" & i.ToString & "` varchar(25) DEFAULT NULL COMMENT 'Patient',"
                    rSQL &= "`N" & i.ToString & "` varchar(13) DEFAULT NULL COMMENT 'Rezeptcode',"
                Next
                rSQL &=
                "PRIMARY KEY (`id`)
                    ) ENGINE=MyISAM AUTO_INCREMENT=42 DEFAULT CHARSET=utf8 COMMENT='Gruppendefinitionen und Teilnehmendenliste';"
                cmd.CommandText = rSQL
                cmd.ExecuteNonQuery()
                ' An explicit COMMIT is sent after the DDL, in the same pattern used after every
                ' write in this module.
                cmd.CommandText = "COMMIT"
                cmd.ExecuteNonQuery()
            End If
            conn.Close()
            cmd.Dispose()
            conn.Dispose()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The plock mode decides what happens. With 0, this instance's locks are released. With -1,
    ''' the selected therapist-day is checked and locked. With 1, the whole flexlock table is wiped.
    ''' The function returns False when another machine or process holds the therapist-day, or when
    ''' the wipe is cancelled; otherwise it returns True.
    ''' </summary>
    Public Function dbLock(Optional pbehandler As String = "",
                           Optional pdatum As String = "",
                           Optional plock As SByte = -1) '0:freigabe/-1:Neuanlage/1:Löschen aller flexlock-Einträge

        ' When WAZaktiv is set, the call always runs in release mode. The conflict check below
        ' still runs, but nothing new is inserted.
        If WAZaktiv Then plock = 0
        ' Cancelling the confirmation returns False before any database or control is touched.
        If plock = 1 Then
            If MessageBox.Show("ALLE Datenbank-Sperreinträge werden entfernt und das Programm neu gestartet. Es darf kein Nutzer (egal von welchem Rechner oder welchem Programm) auf die Thera-Pi-Datenbank zugreifen!", "Sicherheitsabfrage", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then
                Return False
            End If
        End If
        Dim dbLockOK As Boolean = True

        ' markierterTermin(0) is a day offset from monDatum. Example: offset 2 gives the date two
        ' days after monDatum, formatted dd.MM.yyyy, which is the same ten-character form later
        ' cut from the list view.
        If pdatum = "" And markierterTermin(0) > -1 Then pdatum = monDatum.AddDays(markierterTermin(0)).ToString("dd.MM.yyyy")
        ' A passed pbehandler is read with Val as an index into Behandler. Example: Behandler(3) =
        ' 7 gives "07". An empty pbehandler with no marked column also lands in the Else branch
        ' and uses index 0.
        If pbehandler = "" And markierterTermin(1) > -1 Then
            pbehandler = Behandler(markierterTermin(1)).ToString("00")
        Else
            pbehandler = Behandler(Val(pbehandler)).ToString("00")
        End If

        Dim mSperrBehandler As String = pbehandler
        vVormerklistenverwendung = False
        ' PrivateIP starts as the first address. The loop then overwrites it with each IPv4
        ' address, so the last one wins. Together with the machine name and the process id, it
        ' identifies the owner of a lock row.
        Dim ServerIP As Net.IPAddress() = Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
        Dim PrivateIP As String = ServerIP(0).ToString
        For Each Adresse As Net.IPAddress In ServerIP
            If Adresse.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                PrivateIP = String.Format("{0}", Adresse)
            End If
        Next
        ' Late-bound reference to the new-appointment control. It is only enabled or disabled at
        ' the end of this function.
        Dim cmd As Object = Kalenderblatt.UserControl3_Editierfeld1.TerminNeuAnlegen

        Dim conn = newSQLconnection()
        Dim cmdlock = newSQLcommand()
        cmdlock.Connection = conn


        ' This placeholder is replaced by the reader returned from ExecuteReader below.
        Dim rsQuerry = newSQLdataReader()
        ' The lock key is the two-digit therapist number, then "BEHANDLER", then the ten-character
        ' date, e.g. "07BEHANDLER" followed by dd.MM.yyyy. When the therapist comes out as "00" or
        ' the date is empty, both the check and the insert are skipped.
        If pbehandler > "00" And pdatum > "" Then
            ' Looks for the same key held by any other machine/process pair. Finding even one row
            ' marks the day as locked by someone else.
            Dim rSQL = "SELECT * FROM flexlock WHERE "
            rSQL &= " sperre = @sperre"
            rSQL &= " AND NOT (maschine = '" & PrivateIP & "/" & parseSQLwhere(System.Environment.MachineName) & "'"
            rSQL &= " AND sperrid = '" & Process.GetCurrentProcess.Id.ToString & "')"
            cmdlock.CommandText = rSQL
            cmdlock.Parameters.Clear()
            cmdlock.Parameters.AddWithValue("@sperre", pbehandler & "BEHANDLER" & pdatum)
            rsQuerry = cmdlock.ExecuteReader()
            While rsQuerry.Read()
                dbLockOK = False
            End While
            rsQuerry.Close()
            ' This instance's earlier locks are removed first, so after the inserts it holds only
            ' the locks for the current selection and open queue entries.
            If dbLockOK And plock = -1 Then
                ' Beim Aufruf über den buchungsstapel kann die Vormerkung bereits vorhanden sein.
                ' diese wird dabei nicht aufgehoben, sondern in Terminanlage ergänzt (gleiche SperrID)
                rSQL = "DELETE FROM flexlock WHERE "
                rSQL &= "(maschine = '" & PrivateIP & "/" & parseSQLwhere(System.Environment.MachineName) & "'"
                rSQL &= " AND sperrid = '" & Process.GetCurrentProcess.Id.ToString & "'"
                rSQL &= ")"
                cmdlock.CommandText = rSQL
                cmdlock.ExecuteNonQuery()
                cmdlock.CommandText = "COMMIT"
                cmdlock.ExecuteNonQuery()
                ' Vormerkliste eintragen:
                For i As Integer = 1 To frm_Terminfolge.ListView1.Items.Count
                    If frm_Terminfolge.ListView1.Items(i - 1).SubItems(5).Text = "offen" Or frm_Terminfolge.ListView1.Items(i - 1).SubItems(5).Text = "FEHLER" Then
                        mSperrBehandler = Val(frm_Terminfolge.ListView1.Items(i - 1).SubItems(10).Text).ToString("00") & "BEHANDLER" & Microsoft.VisualBasic.Right$(frm_Terminfolge.ListView1.Items(i - 1).SubItems(2).Text, 10)
                        ' zeit stores Unix time as whole seconds, truncated by Int. INSERT IGNORE
                        ' skips a key that already exists instead of raising an error.
                        rSQL = "INSERT IGNORE INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@sperre, '" & PrivateIP & "/" & parseSQL(System.Environment.MachineName) & "', '" & Int((DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds).ToString & "', '" & Process.GetCurrentProcess.Id.ToString & "')"
                        cmdlock.CommandText = rSQL
                        cmdlock.Parameters.Clear()
                        cmdlock.Parameters.AddWithValue("@sperre", mSperrBehandler)
                        ' dbLockOK is cleared only if ExecuteScalar returns a value.
                        If cmdlock.ExecuteScalar IsNot Nothing Then dbLockOK = False
                        ' A queue entry for the same therapist and date sets
                        ' vVormerklistenverwendung. That disables the four detail buttons below
                        ' but does not affect the new-appointment control.
                        If Microsoft.VisualBasic.Left$(mSperrBehandler, 2) = pbehandler And Microsoft.VisualBasic.Right$(mSperrBehandler, 10) = pdatum Then vVormerklistenverwendung = True
                    End If
                Next i
                ' Terminsperre eintragen: 
                rSQL = "INSERT IGNORE INTO flexlock (sperre, maschine, zeit, sperrid) VALUES (@sperre, '" & PrivateIP & "/" & parseSQL(System.Environment.MachineName) & "', '" & Int((DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds).ToString & "', '" & Process.GetCurrentProcess.Id.ToString & "')"
                cmdlock.CommandText = rSQL
                cmdlock.Parameters.Clear()
                cmdlock.Parameters.AddWithValue("@sperre", pbehandler & "BEHANDLER" & pdatum)
                If cmdlock.ExecuteScalar IsNot Nothing Then dbLockOK = False
                cmdlock.CommandText = "COMMIT"
                cmdlock.ExecuteNonQuery()
            End If
        End If

        ' Removes only rows written by this machine and process, matched by the same
        ' maschine/sperrid pair used when inserting.
        If plock = 0 Then ' alte Locks dieses Nutzers freigeben
            Dim rSQL = "DELETE FROM flexlock WHERE "
            rSQL &= " ( maschine = '" & PrivateIP & "/" & parseSQLwhere(System.Environment.MachineName) & "'"
            rSQL &= " AND sperrid = '" & Process.GetCurrentProcess.Id.ToString & "'"
            rSQL &= ")"
            cmdlock.CommandText = rSQL
            cmdlock.ExecuteNonQuery()
            cmdlock.CommandText = "COMMIT"
            cmdlock.ExecuteNonQuery()
        ElseIf plock = 1 Then
            Dim rSQL = "DELETE FROM flexlock"
            cmdlock.CommandText = rSQL
            cmdlock.ExecuteNonQuery()
            cmdlock.CommandText = "COMMIT"
            cmdlock.ExecuteNonQuery()
        End If

        cmdlock.Dispose()
        conn.close()
        conn.dispose()
        ' Each of the four buttons needs user right 2, no matching queue entry, and a successful
        ' lock check.
        Form_TerminDetailsVerfuegbar.Button_Fahrt.Enabled = Form5_Anmelden.Userlevel(2) And (Not vVormerklistenverwendung) And dbLockOK
        Form_TerminDetailsVerfuegbar.Button_Freizeit.Enabled = Form5_Anmelden.Userlevel(2) And (Not vVormerklistenverwendung) And dbLockOK
        Form_TerminDetailsVerfuegbar.Button_Sonstiges.Enabled = Form5_Anmelden.Userlevel(2) And (Not vVormerklistenverwendung) And dbLockOK
        Form_TerminDetailsVerfuegbar.Button_Termin.Enabled = Form5_Anmelden.Userlevel(2) And (Not vVormerklistenverwendung) And dbLockOK

        ' These controls depend only on user right 2 and the lock result, not on queue usage.
        cmd.Enabled = Form5_Anmelden.Userlevel(2) And dbLockOK
        frm_Terminfolge.DataGridView1.Enabled = Form5_Anmelden.Userlevel(2) And dbLockOK
        frm_Terminfolge.DataGridView1.Columns(1).Visible = Form5_Anmelden.Userlevel(2) And dbLockOK
        frm_Terminfolge.DataGridView1.Columns(3).Visible = Form5_Anmelden.Userlevel(2) And dbLockOK
        frm_Terminfolge.DataGridView1.Visible = Form5_Anmelden.Userlevel(2) And dbLockOK

        ' Combined flag for other code: editing is allowed only when the lock succeeded and no
        ' queue entry covers this day.
        vSperreRechteAktiv = dbLockOK And Not vVormerklistenverwendung

        Return dbLockOK

    End Function

    ''' <summary>
    ''' Returns 1 when a test connection opens and 0 otherwise. Settings are read only when
    ''' AnzahlConnections is above zero and DBType1 is "mysql" (case-insensitive). Pooling is turned
    ''' off and the password is passed through tpEntschluesseln. Each empty value shows its own
    ''' message and returns 0. A missing port reads as Val("") = 0, which fails the port check.
    ''' </summary>
    Friend Function TestMYSQL(Optional pDialogModus As Boolean = False)
        Dim MySQLConn As New MySqlConnector.MySqlConnectionStringBuilder
        Dim MySQLString As String
        If Val(iniLesen("rehajava.ini", "DatenBank", "AnzahlConnections", False, "")) > 0 Then
            If iniLesen("rehajava.ini", "DatenBank", "DBType1", False, "") = "mysql" Then
                MySQLConn.Server = iniLesen("rehajava.ini", "DatenBank", "DBServer1", False, "")
                MySQLConn.Port = Val(iniLesen("rehajava.ini", "DatenBank", "DBPort1", False, ""))
                MySQLConn.UserID = iniLesen("rehajava.ini", "DatenBank", "DBBenutzer1", False, "")
                MySQLConn.Password = tpEntschluesseln(iniLesen("rehajava.ini", "DatenBank", "DBPasswort1", False, ""), True)
                MySQLConn.Database = iniLesen("rehajava.ini", "DatenBank", "DBName1", False, "")
                MySQLConn.Pooling = False
                MySQLConn.ApplicationName = "WochenplanViaMYSQL"
                If MySQLConn.Server.Length < 1 Then
                    MessageBox.Show("Eintrag DBServer1 fehlt!", "Wochenalender für Thera-Pi - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0
                End If
                If MySQLConn.Port < 1 Then
                    MessageBox.Show("Eintrag DBPort1 fehlt!", "Wochenalender für Thera-Pi - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0
                End If
                If MySQLConn.UserID.Length < 1 Then
                    MessageBox.Show("Eintrag DBBenutzer1 fehlt!", "Wochenalender für Thera-Pi - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0
                End If
                If MySQLConn.Password.Length < 1 Then
                    MessageBox.Show("Eintrag DBPasswort1 fehlt!", "Wochenalender für Thera-Pi - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0
                End If
                If MySQLConn.Database.Length < 1 Then
                    MessageBox.Show("Eintrag DBName1 fehlt!", "Wochenalender für Thera-Pi - Datenbankcheck", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0
                End If
                MySQLString = MySQLConn.ConnectionString
            Else
                Return 0
            End If
        Else
            Return 0
        End If
        ' The connection is opened and closed once only to prove the settings work. In dialog mode
        ' the globals are left untouched. Otherwise a success stores the string and type 1, and a
        ' failure sets type 0, so every later factory call ends the program.
        Try
            Dim MySQLTestConn As New MySqlConnector.MySqlConnection(MySQLString)
            MySQLTestConn.Open()
            MySQLTestConn.Close()
            If Not pDialogModus Then
                vConnectionString = MySQLString
                vConnectionTyp = 1
            End If
            Return 1
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not pDialogModus Then vConnectionTyp = 0
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Either returns 1 or ends the process with End. Callers never see a failure value.
    ''' </summary>
    Friend Function SQLloadSettings()
        Try
            If iniLesen("rehajava.ini", "DatenBank", "DBType1", False, "") = "mysql" AndAlso TestMYSQL(False) = 1 Then
                Return 1
            End If
            MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an already opened connection, and the caller must close and dispose it. Only
    ''' vConnectionTyp 1 produces a connection; any other value, and any open error, shows the
    ''' message and ends the program.
    ''' </summary>
    Friend Function newSQLconnection()
        Try
            If vConnectionTyp = 1 Then
                Dim MySQLTestConn As New MySqlConnector.MySqlConnection(vConnectionString)
                MySQLTestConn.Open()
                Return MySQLTestConn
            Else
                MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an unconnected command, so the caller must assign Connection before executing. Type
    ''' 1 creates a MySqlCommand and type 2 an OdbcCommand; any other value ends the program.
    ''' </summary>
    Friend Function newSQLcommand()
        Try
            If vConnectionTyp = 1 Then
                Return New MySqlConnector.MySqlCommand()
            ElseIf vConnectionTyp = 2 Then
                Return New System.Data.Odbc.OdbcCommand()
            Else
                MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
    End Function
    ''' <summary>
    ''' Returns a reader variable that was declared but never assigned, so the result is Nothing of
    ''' the chosen reader type. Callers replace it with the object returned by ExecuteReader.
    ''' </summary>
    Friend Function newSQLdataReader()
        Dim MySQLReader As MySqlConnector.MySqlDataReader
        Dim ODBCReader As System.Data.Odbc.OdbcDataReader
        Try
            If vConnectionTyp = 1 Then
                Return MySQLReader
            ElseIf vConnectionTyp = 2 Then
                Return ODBCReader
            Else
                MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Keine Datenbankverbindng." & vbNewLine & "Das Programm wird aus Sicherheitsgründen beendet.", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
    End Function
    ''' <summary>
    ''' Late-bound on MyConnection, so any connection object exposing DataSource, Database,
    ''' ServerVersion, State and ConnectionTimeout works. The label text is rebuilt from the type
    ''' prefix onward on each call.
    ''' </summary>
    Friend Function SQLstatusAnzeigen(ByRef MyConnection As Object)
        If vConnectionTyp = 1 Then
            Kalenderblatt.lblStatus_Datenbank.Text = "MYSQL: "
        End If
        If vConnectionTyp = 2 Then
            Kalenderblatt.lblStatus_Datenbank.Text = "ODBC: "
        End If
        Kalenderblatt.lblStatus_Datenbank.Text &= MyConnection.DataSource & ","
        Kalenderblatt.lblStatus_Datenbank.Text &= MyConnection.Database & " "
        Kalenderblatt.lblStatus_Datenbank.Text &= "Version: " & MyConnection.ServerVersion & " "
        Kalenderblatt.lblStatus_Datenbank.Text &= "Status: " & MyConnection.State & " "
        Kalenderblatt.lblStatus_Datenbank.Text &= "Timeout: " & MyConnection.ConnectionTimeout
    End Function
    ''' <summary>
    ''' There is no Await inside, so ExecuteNonQuery runs synchronously and the returned Task is
    ''' already complete.
    ''' </summary>
    Friend Async Function SQLcommandExecute(MyCommand As Object) As Task
        MyCommand.ExecuteNonQuery()
    End Function
    ''' <summary>
    ''' With pExclusiv set, a separate opened connection is returned. Otherwise the new connection
    ''' replaces gMyConnection and is shared. Non-MySQL types and open errors return Nothing without
    ''' any message, so callers must check for Nothing.
    ''' </summary>
    Friend Async Function newSQLconnectionGlobal(pExclusiv As Boolean) As Task(Of Object)
        ' für die Reply-Funktionen
        Try
            If vConnectionTyp = 1 Then
                Dim MySQLTestConn As New MySqlConnector.MySqlConnection(vConnectionString)
                If pExclusiv Then
                    MySQLTestConn.Open()
                    Return MySQLTestConn
                Else
                    gMyConnection = MySQLTestConn
                    gMyConnection.Open()
                    Return gMyConnection
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Module
