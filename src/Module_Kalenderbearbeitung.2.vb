' Keeps a marked appointment column of the weekly calendar and writes patient data back to the
' database. Terminspalte_MarkierungMerken records where a marking started in KalenderMarkierung
' and copies that day's column into the extra day slot 7 of the calendar arrays. WAZaktiv decides
' whether it uses the WAZ arrays or the dated ones. Terminspalte_Vergleichen copies one day column
' into a 60-row buffer and hands it, with the behandler and either the date or a day index, to
' sqlBehandlerTagVergleichen. PatStammdatenSpeichern updates one pat5 row from
' vTerminfolgePatWrite, uses vTerminfolgePatRead values as a change check, then sends COMMIT.
Option Compare Text

Partial Module Module_Kalenderbearbeitung

    ''' <summary>
    ''' pWochentag and pBehandlerIndex must each be 0 to 6, because they index the seven-element
    ''' control arrays below. Slot 7 of the calendar arrays is the target of the copy made here.
    ''' </summary>
    Public Sub Terminspalte_MarkierungMerken(pWochentag As Integer, pBehandlerIndex As Integer, pTerminBlock As String)


        ' The day controls are held as Object, so UC_BehandlerTagN and DataGridView1 are resolved
        ' late, at run time.
        Dim controls() As Object = {Kalenderblatt.UC_KalenderTag1, Kalenderblatt.UC_KalenderTag2, Kalenderblatt.UC_KalenderTag3, Kalenderblatt.UC_KalenderTag4, Kalenderblatt.UC_KalenderTag5, Kalenderblatt.UC_KalenderTag6, Kalenderblatt.UC_KalenderTag7}
        Dim UCs() As Object = {controls(pWochentag).UC_BehandlerTag1, controls(pWochentag).UC_BehandlerTag2, controls(pWochentag).UC_BehandlerTag3, controls(pWochentag).UC_BehandlerTag4, _
                   controls(pWochentag).UC_BehandlerTag5, controls(pWochentag).UC_BehandlerTag6, controls(pWochentag).UC_BehandlerTag7}
        Dim vKalendertag As Object
        Dim vBelegteTermine As Object

        ' vKalendertag and vBelegteTermine hold references to the module arrays, not copies, so
        ' the writes into slot 7 below change KalenderWAZ/BelegteTermineWAZ or
        ' Kalender/BelegteTermine directly. WAZ mode keys the marking by the weekday name of
        ' monDatum plus pWochentag days; the other mode keys it by that day's date in dd.MM.yyyy.
        If WAZaktiv Then
            vKalendertag = KalenderWAZ
            vBelegteTermine = BelegteTermineWAZ
            KalenderMarkierung(0) = monDatum.AddDays(pWochentag).ToString("dddd")
        Else
            vKalendertag = Kalender
            vBelegteTermine = BelegteTermine
            KalenderMarkierung(0) = monDatum.AddDays(pWochentag).ToString("dd.MM.yyyy")
        End If
        KalenderMarkierung(1) = pWochentag.ToString
        KalenderMarkierung(2) = pBehandlerIndex.ToString
        KalenderMarkierung(3) = pTerminBlock
        ' Element 4 captures the row count of the chosen behandler's grid at the moment the
        ' marking starts.
        KalenderMarkierung(4) = UCs(pBehandlerIndex).DataGridView1.Rows.Count.ToString

        'Terminspalte nach "Merken" als Markierungsstartpunkt "temporär" aufs Array übertragen.
        'Leere Markierungen sind über den Rahmen als "Markiert" erkennbar.
        For i = 0 To datenMaxTermine - 1
            ' All five fields of each of the datenMaxTermine rows are copied, so slot 7 holds a
            ' full snapshot of the day column that later reassignments in the source slot do not
            ' touch.
            For c = 0 To 4
                vKalendertag(7, pBehandlerIndex, i, c) = vKalendertag(pWochentag, pBehandlerIndex, i, c)
            Next
            ' vDummyRows is copied from the same day into slot 7 in both modes.
            vDummyRows(7, pBehandlerIndex, i) = vDummyRows(pWochentag, pBehandlerIndex, i)
        Next

        ' The vBelegteTermine entry for the day and behandler goes into slot 7 as well, so the
        ' snapshot stays consistent with the copied column.
        vBelegteTermine(7, pBehandlerIndex) = vBelegteTermine(pWochentag, pBehandlerIndex)

    End Sub


    ''' <summary>
    ''' Returns the Boolean from sqlBehandlerTagVergleichen, or False after logging and showing any
    ''' exception. With no As clause the declared return type is Object.
    ''' </summary>
    Public Function Terminspalte_Vergleichen(pDatum As Date, pBehandlerINDEX As Integer, pWochentagINDEX As Integer)

        Dim vKalendertag As Object
        Dim vBelegteTermine As Object

        If WAZaktiv Then
            vKalendertag = KalenderWAZ
            vBelegteTermine = BelegteTermineWAZ
        Else
            vKalendertag = Kalender
            vBelegteTermine = BelegteTermine
        End If

        Try

            ' The inner Finally disposes the command and connection even when the comparison
            ' throws; the outer Catch then reports the error.
            Dim oSQLconnection = newSQLconnection()
            Dim oSQLcommand = newSQLcommand()
            Try
            oSQLcommand.Connection = oSQLconnection

            ' The buffer has 60 rows (0 to 59) and five fields. A datenMaxTermine above 60 throws
            ' IndexOutOfRangeException here, which ends in the Catch and returns False.
            Dim vWochentag(59, 4) As String
            For i = 0 To datenMaxTermine - 1
                For c = 0 To 4
                    vWochentag(i, c) = vKalendertag(pWochentagINDEX, pBehandlerINDEX, i, c)
                Next
            Next

            Dim result As Boolean

            ' WAZ passes an empty date string and the day index from DatumToIndexTag(pDatum, 1) as
            ' text. The dated mode passes the date as yyyy-MM-dd and an empty index, so exactly
            ' one of the two arguments is filled.
            If WAZaktiv Then
                result = sqlBehandlerTagVergleichen(oSQLcommand, vWochentag, "", DatumToIndexTag(pDatum, 1).ToString, Behandler(pBehandlerINDEX), vBelegteTermine(pWochentagINDEX, pBehandlerINDEX))
            Else
                result = sqlBehandlerTagVergleichen(oSQLcommand, vWochentag, pDatum.ToString("yyyy-MM-dd"), "", Behandler(pBehandlerINDEX), vBelegteTermine(pWochentagINDEX, pBehandlerINDEX))
            End If

            oSQLconnection.Close()
            oSQLcommand.Dispose()
            oSQLconnection.Dispose()

            Return result

            Finally
                oSQLcommand.Dispose()
                oSQLconnection.Dispose()
            End Try

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            MessageBox.Show(ex.StackTrace & vbCrLf & vbCrLf & ex.Message, "Fehlermeldung")

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Updates the pat5 row with id pID: pSender 1 writes anamnese and pat_text, 2 the three phone
    ''' numbers, and 3 the acute-patient fields. Returns True only when the UPDATE reports at least
    ''' one affected row. Any other pSender runs no SQL and returns False.
    ''' </summary>
    Public Function PatStammdatenSpeichern(pID As Integer, pSender As Integer)

        Dim result As Boolean

        Try

            Dim oSQLconnection = newSQLconnection()
            Dim oSQLcommand = newSQLcommand()
            Try
            oSQLcommand.Connection = oSQLconnection

            Dim myCommand As String

            If pSender = 1 Then 'Patientendaten

                myCommand = "UPDATE pat5 SET "
                myCommand &= "anamnese = @anamnese, "
                myCommand &= "pat_text = @pat_text "
                myCommand &= "WHERE "
                myCommand &= "id = @id"
                oSQLcommand.Parameters.AddWithValue("@anamnese", vTerminfolgePatWrite(12))
                oSQLcommand.Parameters.AddWithValue("@pat_text", vTerminfolgePatWrite(13))
                oSQLcommand.Parameters.AddWithValue("@id", pID.ToString)

                'vWert vergleich angefügt 19.12.2015
                If vTerminfolgePatRead(12) > " " Then
                    myCommand &= " AND anamnese=@anamneseAlt"
                    oSQLcommand.Parameters.AddWithValue("@anamneseAlt", vTerminfolgePatRead(12))
                End If
                If vTerminfolgePatRead(13) > " " Then
                    myCommand &= " AND pat_text=@pat_textAlt"
                    oSQLcommand.Parameters.AddWithValue("@pat_textAlt", vTerminfolgePatRead(13))
                End If

                oSQLcommand.CommandText = myCommand
                ' Zero affected rows means the id matched nothing or a checked column was changed
                ' elsewhere since it was read. The user is warned and False is returned; COMMIT is
                ' sent in both branches.
                If oSQLcommand.ExecuteNonQuery = 0 Then
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    MessageBox.Show("Speicherung ist fehlgeschlagen (Datenbansatz wurde nicht geschrieben, da Daten zwischenzeitlich von aderer Stelle geändert wurden)!", Application.ProductName & " - Patienteninfo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    result = False
                Else
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    result = True
                End If

            ElseIf pSender = 2 Then 'Stammdaten

                myCommand = "UPDATE pat5 SET "
                myCommand &= "TELEFONP = @TELEFONP, "
                myCommand &= "TELEFONG = @TELEFONG, "
                myCommand &= "TELEFONM = @TELEFONM "
                myCommand &= "WHERE "
                myCommand &= "id = @id "
                oSQLcommand.Parameters.AddWithValue("@TELEFONP", vTerminfolgePatWrite(9))
                oSQLcommand.Parameters.AddWithValue("@TELEFONG", vTerminfolgePatWrite(10))
                oSQLcommand.Parameters.AddWithValue("@TELEFONM", vTerminfolgePatWrite(11))
                oSQLcommand.Parameters.AddWithValue("@id", pID.ToString)
                ' This is the same check as for anamnese, applied per phone column. If only
                ' TELEFONM was read as non-blank, for example, the WHERE becomes id = @id AND
                ' TELEFONM=@TELEFONMAlt.
                If vTerminfolgePatRead(9) > " " Then
                    myCommand &= " AND TELEFONP=@TELEFONPAlt"
                    oSQLcommand.Parameters.AddWithValue("@TELEFONPAlt", vTerminfolgePatRead(9))
                End If
                If vTerminfolgePatRead(10) > " " Then
                    myCommand &= " AND TELEFONG=@TELEFONGAlt"
                    oSQLcommand.Parameters.AddWithValue("@TELEFONGAlt", vTerminfolgePatRead(10))
                End If
                If vTerminfolgePatRead(11) > " " Then
                    myCommand &= " AND TELEFONM=@TELEFONMAlt"
                    oSQLcommand.Parameters.AddWithValue("@TELEFONMAlt", vTerminfolgePatRead(11))
                End If

                oSQLcommand.CommandText = myCommand
                If oSQLcommand.ExecuteNonQuery = 0 Then
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    MessageBox.Show("Speicherung ist fehlgeschlagen (Datenbansatz wurde nicht geschrieben, da Daten zwischenzeitlich von aderer Stelle geändert wurden)!", Application.ProductName & " - Stammdaten", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    result = False
                Else
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    result = True
                End If

            ElseIf pSender = 3 Then 'Akutdaten

                ' No compare-with-read clause is added here, so the acute fields overwrite
                ' whatever is stored. A zero row count still produces the same warning and False.
                myCommand = "UPDATE pat5 SET "
                myCommand &= "Akutpat = @Akutpat, "
                ' Akutpat receives the result of sLeft on entry 14 with length argument 1.
                oSQLcommand.Parameters.AddWithValue("@Akutpat", sLeft(vTerminfolgePatWrite(14), 1))
                ' A blank entry (empty or a single space under text compare) stores SQL NULL for
                ' Akutdat, and likewise for Akutbis below, instead of a string parameter.
                If vTerminfolgePatWrite(15) > " " Then
                    myCommand &= "Akutdat = @Akutdat, "
                    oSQLcommand.Parameters.AddWithValue("@Akutdat", vTerminfolgePatWrite(15))
                Else
                    myCommand &= "Akutdat = NULL, "
                End If
                myCommand &= "THERAPEUT = @THERAPEUT, "
                oSQLcommand.Parameters.AddWithValue("@THERAPEUT", vTerminfolgePatWrite(16))
                If vTerminfolgePatWrite(17) > " " Then
                    myCommand &= "Akutbis = @Akutbis, "
                    oSQLcommand.Parameters.AddWithValue("@Akutbis", vTerminfolgePatWrite(17))
                Else
                    myCommand &= "Akutbis = NULL, "
                End If
                myCommand &= "Termine1 = @Termine1, "
                myCommand &= "Termine2 = @Termine2 "
                myCommand &= "WHERE "
                myCommand &= "id = @id "
                oSQLcommand.Parameters.AddWithValue("@Termine1", vTerminfolgePatWrite(18))
                oSQLcommand.Parameters.AddWithValue("@Termine2", vTerminfolgePatWrite(19))
                oSQLcommand.Parameters.AddWithValue("@id", pID.ToString)
                oSQLcommand.CommandText = myCommand
                If oSQLcommand.ExecuteNonQuery = 0 Then
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    MessageBox.Show("Speicherung ist fehlgeschlagen (Datenbansatz wurde nicht geschrieben, da Daten zwischenzeitlich von aderer Stelle geändert wurden)!", Application.ProductName & " - Akutdaten", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    result = False
                Else
                    oSQLcommand.CommandText = "COMMIT"
                    oSQLcommand.ExecuteNonQuery()
                    result = True
                End If

            End If

            ' On success the connection is closed here; Finally also disposes both objects when an
            ' exception skips these lines.
            oSQLconnection.Close()
            oSQLcommand.Dispose()
            oSQLconnection.Dispose()

            Return result

            Finally
                oSQLcommand.Dispose()
                oSQLconnection.Dispose()
            End Try

        Catch ex As Exception
            ' Unlike Terminspalte_Vergleichen, there is no separate MessageBox.Show call; the
            ' exception goes to ErrorLogging, and False is returned.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try

    End Function


End Module
