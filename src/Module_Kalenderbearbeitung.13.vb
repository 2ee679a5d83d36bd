' Creates one calendar year of placeholder rows in table flexkc for the practitioners ticked in
' Form_BehandlerAuswahl. Once the dialog is confirmed and a year from 2020 to 2040 is entered,
' neuesKalenderjahrAnlegen locks the table and walks every day of that year. For each checked
' index from 0 to 99, it inserts a free-day row only if no row exists for that practitioner and
' date. Form_Progressbar advances one step per day. The inner Finally commits, unlocks and closes
' the connection, and an exception goes to ErrorLogging instead of the success message.
Partial Module Module_Kalenderbearbeitung

    'Neues Kalenderjahr anlegen
    Friend Async Sub neuesKalenderjahrAnlegen()

        Try


            If Form_BehandlerAuswahl.ShowDialog() <> DialogResult.OK Then Exit Sub

            Dim jahr As String = InputBox("Kalenderjahr", "Kalenderjahr anlegen", Now.ToString("yyyy"))

            ' Val returns 0 for an empty or non-numeric answer, so cancelling the InputBox also
            ' ends here.
            If Val(jahr) < 2020 Then Exit Sub
            If Val(jahr) > 2040 Then Exit Sub

            Dim DBconnection As Object = newSQLconnection()
            Dim SQLcommand As Object = newSQLcommand()
            SQLcommand.Connection = DBconnection
            Dim SQLreader As Object = newSQLdataReader()
            Dim sql As String

            ' Counts the days between January 1 of the year and January 1 of the next year, which
            ' is 365 or 366; for 2024 it is 366, and that becomes the loop bound and the progress
            ' maximum.
            Dim datetimeTage As Integer = DateDiff(DateInterval.Day, Convert.ToDateTime("01.01." + (Val(jahr) + 0).ToString), Convert.ToDateTime("01.01." + (Val(jahr) + 1).ToString))


            Form_Progressbar.GroupBox2.Visible = False
            Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
            Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = datetimeTage
            Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
            Form_Progressbar.Show()
            Await Task.Delay(vPause)

            SQLcommand.CommandText = "LOCK TABLES flexkc WRITE WAIT 10"
            SQLcommand.ExecuteNonQuery()

            Try

            For i = 0 To datetimeTage - 1
                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()

                Dim datumSQL As String = Convert.ToDateTime("01.01." & Val(jahr)).AddDays(i).ToString("yyyy-MM-dd")
                Dim datumDeutsch As String = Convert.ToDateTime("01.01." & Val(jahr)).AddDays(i).ToString("dd.MM.yyyy")
                Dim datetimeDatum As Date = Convert.ToDateTime(datumSQL)

                Dim datumWochentag As DayOfWeek = datetimeDatum.DayOfWeek
                Dim datumWochentagInteger As Integer = datumWochentag
                ' DayOfWeek numbers Sunday as 0, so this remaps the days to Monday=1 through
                ' Sunday=7 for the ART column.
                If datumWochentagInteger = 0 Then datumWochentagInteger = 7

                For x = 0 To 99
                    If Form_BehandlerAuswahl.CheckBox_Alle(x) Then

                        sql = "SELECT BELEGT FROM flexkc WHERE "
                        ' The practitioner key is the two-digit index plus "BEHANDLER", so x=7
                        ' gives "07BEHANDLER".
                        sql += "(BEHANDLER='" + x.ToString("00") + "BEHANDLER' AND DATUM='" + datumSQL + "') LIMIT 1"
                        SQLcommand.CommandText = sql
                        SQLreader = SQLcommand.ExecuteReader

                        ' Rows that already exist are left untouched, so running the year again
                        ' adds only missing days.
                        If SQLreader.HasRows Then 'DS vorhanden
                            SQLreader.Close()
                        Else  'DS nicht vorhanden
                            SQLreader.Close()
                            sql = "INSERT INTO flexkc(N1,TS1,TD1,TE1,BELEGT,BEHANDLER,DATUM,ART) "
                            ' The new day is one free slot from 07:00 to 22:00, and its 900
                            ' matches those 15 hours in minutes.
                            sql += "VALUES('@FREI','07:00:00',900,'22:00:00',1,'" + x.ToString("00") + "BEHANDLER','" + datumSQL + "'," + datumWochentagInteger.ToString + ")"
                            SQLcommand.CommandText = sql
                            SQLcommand.ExecuteNonQuery()
                        End If
                    End If
                Next
            Next

            Finally
            ' Runs even if the loop throws, so the progress form closes and the lock is released
            ' before the exception reaches the outer Catch.
            Form_Progressbar.Close()
            SQLcommand.CommandText = "COMMIT"
            SQLcommand.ExecuteNonQuery()
            SQLcommand.CommandText = "UNLOCK TABLES"
            SQLcommand.ExecuteNonQuery()

            DBconnection.Close()
            SQLcommand.Dispose()
            DBconnection.Dispose()
            End Try

            MessageBox.Show("Das Kalenderjahr " + jahr + " wurde angelegt. Sie können nun in thera-pi die Feiertage aktualisieren und dann die Dauertermine/WAZ übertragen.", "Kalenderjahr anlegen", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        ' Sits outside both Try blocks, so it shows the group box hidden earlier again after both
        ' success and a logged error.
        Form_Progressbar.GroupBox2.Visible = True

    End Sub

End Module
