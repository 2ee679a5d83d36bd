Option Compare Text

''' <summary>
''' Display routines of the week view: reading the week into the calendar arrays, mapping grid rows
''' to slots, the status of one grid row, the optimistic check of a Behandler-day against the
''' database and the edit panel.
''' </summary>
Partial Module Module_Allgemein

#Region "Woche anzeigen und lesen"
    ''' <summary>
    ''' Shows the week of monDatum: monDatum is set to the Monday of its week (plus the day offset
    ''' the day buttons chose), the week is read and drawn. Returns True when the week was read.
    ''' Inside a batch the readers use gMyConnection and leave it open.
    ''' </summary>
    Public Async Function DatumAnzeigen() As Task(Of Boolean)
        Try
            Dim vMontag As Date = monDatum.Date.AddDays(-DatumToIndexTag(monDatum))
            ' The day buttons move the first shown day; any other date (or the template week)
            ' starts the week on Monday again.
            If WAZaktiv OrElse DatumToIndexTag(monDatum) <> Kalenderblatt.vTagesversatz Then
                Kalenderblatt.vTagesversatz = 0
            End If
            monDatum = vMontag.AddDays(Kalenderblatt.vTagesversatz)

            ' A periodic read still running would overwrite the arrays after this read.
            If Kalenderblatt.bgw_WocheLesen.IsBusy Then
                Kalenderblatt.bgw_WocheLesen.CancelAsync()
                Dim vWarten As Integer = 0
                While Kalenderblatt.bgw_WocheLesen.IsBusy AndAlso vWarten < 500
                    Await Task.Delay(20)
                    vWarten += 1
                End While
            End If

            Await Kalenderblatt.KalenderAnzeigen(-100, True, False)

            ' The periodic re-read counts from the last read.
            If Kalenderblatt.Timer_Aktualisieren.Enabled Then
                Kalenderblatt.Timer_Aktualisieren.Stop()
                Kalenderblatt.Timer_Aktualisieren.Start()
            End If

            Return Kalenderblatt.vWocheGelesen
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the shown week: the template week from masken in WAZ mode, otherwise the dated week
    ''' from flexkc, and in both cases the recurring appointments of the shown therapists.
    ''' </summary>
    Friend Async Function WocheLesen() As Task(Of Boolean)
        Dim vErgebnis As Boolean = True
        If WAZaktiv Then
            Await WochenarbeitszeitLesen()
        Else
            vErgebnis = Await KalenderWocheLesen()
        End If
        WAZdauertermineLaden()
        Return vErgebnis
    End Function

    ''' <summary>
    ''' Turns the rows of the week query (sqlSelectErstellen) into pKalender/pBelegt. The UNION keeps
    ''' the column names of its first block, so columns are read by position: 0 slot offset of the
    ''' block, 1 start time of the block's first slot, then T, N, TD per slot, then BEHANDLER (two
    ''' digits), BELEGT and WOTAG. TS and TE are rebuilt from the block start and the lengths.
    ''' </summary>
    Public Sub sqlReaderToArray(pReader As Object, pKalender As Object, pBelegt As Object)
        While pReader.Read()
            Dim vAnzahlSpalten As Integer = pReader.FieldCount
            Dim vBehandlerWert As Object = pReader.GetValue(vAnzahlSpalten - 3)
            Dim vBelegtWert As Object = pReader.GetValue(vAnzahlSpalten - 2)
            Dim vWotagWert As Object = pReader.GetValue(vAnzahlSpalten - 1)
            If TypeOf vBehandlerWert Is DBNull OrElse TypeOf vBelegtWert Is DBNull OrElse TypeOf vWotagWert Is DBNull Then Continue While

            Dim vNummer As Integer = CInt(Val(vBehandlerWert.ToString))
            If vNummer < 1 OrElse vNummer > 255 Then Continue While
            ' Only the seven shown columns; index 7 is the Stammtermin of Terminfolge.
            Dim vIndex As Integer = Array.IndexOf(Behandler, CByte(vNummer), 0, 7)
            Dim vTag As Integer = CInt(Val(vWotagWert.ToString))
            If vIndex < 0 OrElse vTag < 0 OrElse vTag > 6 Then Continue While

            Dim vBelegt As Integer = CInt(Val(vBelegtWert.ToString))
            If vBelegt > 60 Then vBelegt = 60
            pBelegt(vTag, vIndex) = vBelegt

            Dim vBlockStart As Integer = CInt(Val(pReader.GetValue(0).ToString))
            Dim vZeit As Integer = ZeitInMinuten(pReader.GetValue(1))
            Dim vSlotsImBlock As Integer = (vAnzahlSpalten - 5) \ 3

            For k As Integer = 0 To vSlotsImBlock - 1
                Dim vSlot As Integer = vBlockStart + k
                If vSlot >= vBelegt OrElse vSlot > 59 Then Exit For
                Dim vT As Object = pReader.GetValue(2 + k * 3)
                Dim vN As Object = pReader.GetValue(3 + k * 3)
                Dim vTD As Object = pReader.GetValue(4 + k * 3)

                pKalender(vTag, vIndex, vSlot, 0) = If(TypeOf vT Is DBNull, " ", vT.ToString)
                pKalender(vTag, vIndex, vSlot, 1) = If(TypeOf vN Is DBNull, " ", vN.ToString)
                Dim vDauer As String = If(TypeOf vTD Is DBNull, "0", vTD.ToString)
                pKalender(vTag, vIndex, vSlot, 3) = vDauer
                If vZeit >= 0 Then
                    pKalender(vTag, vIndex, vSlot, 2) = MinutenZuZeit(vZeit, True)
                    vZeit += CInt(Val(vDauer))
                    pKalender(vTag, vIndex, vSlot, 4) = MinutenZuZeit(vZeit, True)
                Else
                    pKalender(vTag, vIndex, vSlot, 2) = " "
                    pKalender(vTag, vIndex, vSlot, 4) = " "
                End If
            Next
        End While
    End Sub
#End Region

#Region "Zeilen, Tage und Status"
    ''' <summary>
    ''' Weekday index from Monday: pBasis 0 gives Mo = 0 .. So = 6, pBasis 1 gives Mo = 1 .. So = 7
    ''' (the ART column of masken).
    ''' </summary>
    Public Function DatumToIndexTag(pDatum As Date, Optional pBasis As Integer = 0) As Integer
        Return ((CInt(pDatum.DayOfWeek) + 6) Mod 7) + pBasis
    End Function

    ''' <summary>
    ''' Slot index of grid row pRow: every slot takes one row plus its vDummyRows. Rows before the
    ''' first slot give 0.
    ''' </summary>
    Public Function KalenderIndexErmitteln(pTag As Integer, pBehandler As Integer, pRow As Integer) As Integer
        If pRow <= 0 Then Return 0
        Dim vZeilen As Integer = 0
        For i As Integer = 0 To 59
            vZeilen += 1 + vDummyRows(pTag, pBehandler, i)
            If vZeilen > pRow Then Return i
        Next
        Return 59
    End Function

    ''' <summary>First grid row of slot pSlot.</summary>
    Friend Function KalenderZeileErmitteln(pTag As Integer, pBehandler As Integer, pSlot As Integer) As Integer
        Dim vZeile As Integer = 0
        For i As Integer = 0 To Math.Min(pSlot, 60) - 1
            vZeile += 1 + vDummyRows(pTag, pBehandler, i)
        Next
        Return vZeile
    End Function

    ''' <summary>
    ''' Minutes of one extra grid row of a split available slot: the booking raster of the column.
    ''' </summary>
    Friend Function ZeilenRaster(pBehandler As Integer) As Integer
        If pBehandler >= 0 AndAlso pBehandler <= Takt.GetUpperBound(0) AndAlso Takt(pBehandler) > 0 Then Return Takt(pBehandler)
        Return 15
    End Function

    ''' <summary>
    ''' Status code of one slot: "0" Freizeit (@FREI), "1" available (no text), "5" travel, "9"
    ''' group, "4" home visit, "3" any other booked entry; "" when the slot does not exist.
    ''' </summary>
    Friend Function SlotStatus(pKalender As Object, pTag As Integer, pBehandler As Integer, pSlot As Integer, pBelegt As Integer) As String
        If pSlot < 0 OrElse pSlot >= pBelegt OrElse pSlot > 59 Then Return ""
        Dim vT As String = Trim(CStr(pKalender(pTag, pBehandler, pSlot, 0)) & "")
        Dim vN As String = Trim(CStr(pKalender(pTag, pBehandler, pSlot, 1)) & "")
        If vN = "@FREI" Then Return "0"
        If vT = "" AndAlso vN = "" Then Return "1"
        If vN <> "" AndAlso vN = Trim(vTerminstatusString(3) & "") Then Return "5"
        If Trim(vTerminstatusString(2) & "") <> "" AndAlso vN.EndsWith(Trim(vTerminstatusString(2))) Then Return "9"
        If Trim(vTerminstatusString(0) & "") <> "" AndAlso vN.EndsWith(Trim(vTerminstatusString(0))) Then Return "4"
        Return "3"
    End Function

    ''' <summary>
    ''' Status of grid row pRow of one Behandler-day (pTag 7 = the marked copy), 16 fields:
    ''' 0 status code of the slot, 1 slot index, 2 start "HH:mm" of this row, 3 length of the slot,
    ''' 4/5 code and length of the previous slot, 6/7 of the next slot, 8/9 free minutes before and
    ''' after field 2, 10/11 travel minutes directly before and after the slot, 12 proposed length
    ''' at this row, 13/14 lead and trail minutes when the slot itself is travel, 15 slot start.
    ''' </summary>
    Public Function ModulTerminStatusErmitteln(pTag As Integer, pBehandler As Integer, pRow As Integer, pKalender As Object, pBelegt As Object) As String()
        Dim r(15) As String
        For f As Integer = 0 To 15
            r(f) = "0"
        Next
        r(0) = ""
        r(4) = ""
        r(6) = ""

        Dim n As Integer = CInt(pBelegt(pTag, pBehandler))
        If n > 60 Then n = 60

        ' A row above the first slot lies before the day.
        If pRow < 0 Then
            r(2) = "00:00"
            r(15) = "00:00"
            Return r
        End If

        Dim vSlot As Integer = KalenderIndexErmitteln(pTag, pBehandler, pRow)
        Dim vErsteZeile As Integer = KalenderZeileErmitteln(pTag, pBehandler, vSlot)
        ' A row past the last slot lies behind the day's end.
        If vSlot >= n OrElse pRow >= vErsteZeile + 1 + vDummyRows(pTag, pBehandler, vSlot) Then
            Dim vEnde As Integer = If(n > 0, ZeitInMinuten(pKalender(pTag, pBehandler, n - 1, 4)), 0)
            r(1) = If(n > 0, n.ToString, "0")
            r(2) = MinutenZuZeit(Math.Max(vEnde, 0), False)
            r(15) = r(2)
            If n > 0 Then
                r(4) = SlotStatus(pKalender, pTag, pBehandler, n - 1, n)
                r(5) = CInt(Val(pKalender(pTag, pBehandler, n - 1, 3) & "")).ToString
            End If
            Return r
        End If

        Dim vStatus As String = SlotStatus(pKalender, pTag, pBehandler, vSlot, n)
        Dim vStart As Integer = Math.Max(ZeitInMinuten(pKalender(pTag, pBehandler, vSlot, 2)), 0)
        Dim vDauer As Integer = CInt(Val(pKalender(pTag, pBehandler, vSlot, 3) & ""))
        Dim vGeteilt As Boolean = vDummyRows(pTag, pBehandler, vSlot) > 0
        Dim vVersatz As Integer = 0
        If vGeteilt Then vVersatz = Math.Min((pRow - vErsteZeile) * ZeilenRaster(pBehandler), vDauer)
        Dim vZeilenStart As Integer = vStart + vVersatz

        r(0) = vStatus
        r(1) = vSlot.ToString
        r(2) = MinutenZuZeit(vZeilenStart, False)
        r(3) = vDauer.ToString
        If vSlot > 0 Then
            r(4) = SlotStatus(pKalender, pTag, pBehandler, vSlot - 1, n)
            r(5) = CInt(Val(pKalender(pTag, pBehandler, vSlot - 1, 3) & "")).ToString
        End If
        If vSlot + 1 < n Then
            r(6) = SlotStatus(pKalender, pTag, pBehandler, vSlot + 1, n)
            r(7) = CInt(Val(pKalender(pTag, pBehandler, vSlot + 1, 3) & "")).ToString
        End If

        ' Available time directly before and after the slot.
        Dim vFreiDavor As Integer = 0
        Dim j As Integer = vSlot - 1
        While j >= 0 AndAlso SlotStatus(pKalender, pTag, pBehandler, j, n) = "1"
            vFreiDavor += CInt(Val(pKalender(pTag, pBehandler, j, 3) & ""))
            j -= 1
        End While
        Dim vFreiDanach As Integer = 0
        j = vSlot + 1
        While j < n AndAlso SlotStatus(pKalender, pTag, pBehandler, j, n) = "1"
            vFreiDanach += CInt(Val(pKalender(pTag, pBehandler, j, 3) & ""))
            j += 1
        End While

        If vStatus = "1" Then
            ' The window is the whole run of available slots around this row.
            r(8) = (vFreiDavor + vVersatz).ToString
            r(9) = (vDauer - vVersatz + vFreiDanach).ToString
            If vGeteilt Then
                r(12) = Math.Min(ZeilenRaster(pBehandler), vDauer - vVersatz).ToString
            Else
                r(12) = vDauer.ToString
            End If
        Else
            r(8) = vFreiDavor.ToString
            r(9) = (vDauer + vFreiDanach).ToString
            r(12) = vDauer.ToString
        End If

        If r(4) = "5" Then r(10) = r(5)
        If r(6) = "5" Then r(11) = r(7)
        If vStatus = "5" Then
            r(13) = vDauer.ToString
            r(14) = vDauer.ToString
        End If
        r(15) = MinutenZuZeit(vStart, False)
        Return r
    End Function

    ''' <summary>
    ''' Clears the selection of every day grid except the one of day pTag and column pBehandler,
    ''' so only the clicked grid keeps one.
    ''' </summary>
    Public Sub KalenderSelektionReset(pTag As Integer, pBehandler As Integer)
        For vTag As Integer = 0 To 6
            For vSpalte As Integer = 0 To 6
                If vTag = pTag AndAlso vSpalte = pBehandler Then Continue For
                Dim vGrid As DataGridView = Kalenderblatt.BehandlerTagHolen(vTag, vSpalte).DataGridView1
                If vGrid.SelectedRows.Count > 0 OrElse vGrid.SelectedCells.Count > 0 Then vGrid.ClearSelection()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Places the seven day controls and the two time axes under the header columns
    ''' (Kalenderblatt.TableLayoutPanel1), with the height of the drawn day.
    ''' </summary>
    Public Sub KalenderSpaltenAngleichen()
        Try
            With Kalenderblatt
                Dim vPanel As Panel = .SplitContainer2.Panel2
                Dim vKopf As TableLayoutPanel = .TableLayoutPanel1
                vKopf.PerformLayout()
                Dim vBreiten() As Integer = vKopf.GetColumnWidths()
                Dim vKoepfe() As UC_KalenderHeader = {.UC_KalenderHeader1, .UC_KalenderHeader2, .UC_KalenderHeader3, .UC_KalenderHeader4, .UC_KalenderHeader5, .UC_KalenderHeader6, .UC_KalenderHeader7}
                Dim vTage() As UC_KalenderTag = {.UC_KalenderTag1, .UC_KalenderTag2, .UC_KalenderTag3, .UC_KalenderTag4, .UC_KalenderTag5, .UC_KalenderTag6, .UC_KalenderTag7}

                ' Without the 9 header columns the days share the panel width evenly.
                If vBreiten.Length < 9 Then
                    Dim vAchse As Integer = 40
                    Dim vTag As Integer = Math.Max((vPanel.ClientSize.Width - 2 * vAchse) \ 7, 20)
                    vBreiten = New Integer() {vAchse, vTag, vTag, vTag, vTag, vTag, vTag, vTag, vAchse}
                End If

                Dim vHoehe As Integer = Math.Max(.vKalenderHoehe, 50)
                Dim vOben As Integer = vPanel.AutoScrollPosition.Y
                Dim vLinks As Integer = vPanel.AutoScrollPosition.X + vKopf.Left

                vPanel.SuspendLayout()
                .UserControl5_Zeitachse1.SetBounds(vLinks, vOben, Math.Max(vBreiten(0), 1), vHoehe)
                vLinks += vBreiten(0)
                For d As Integer = 0 To 6
                    Dim vBreite As Integer = vBreiten(d + 1)
                    ' A hidden parent (Panel_Kalender while booking) hides every header; then the
                    ' width alone tells.
                    If vBreite > 0 AndAlso (vKoepfe(d).Visible OrElse Not vKopf.Visible) Then
                        vTage(d).SetBounds(vLinks, vOben, vBreite, vHoehe)
                        vTage(d).Visible = True
                    Else
                        vTage(d).Visible = False
                    End If
                    vLinks += vBreite
                Next
                .UserControl5_Zeitachse2.SetBounds(vLinks, vOben, Math.Max(vBreiten(8), 1), vHoehe)
                vPanel.ResumeLayout()
            End With
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Datenbankvergleich"
    ''' <summary>
    ''' Optimistic check before an edit: True when the stored Behandler-day (by date, or by ART when
    ''' pDatum is empty) still has BELEGT = pBelegt and slots 0 .. pBelegt-1 equal pTermine (T, N,
    ''' TS, TD, TE; NULL counts as " ", TD as "0"). pCmd must have its Connection; it is left
    ''' without reader and parameters for the caller's UPDATE.
    ''' </summary>
    Public Function sqlBehandlerTagVergleichen(pCmd As Object, pTermine As String(,), pDatum As String, pArt As String, pBehandler As Object, pBelegt As Integer) As Boolean
        Dim vReader As Object = Nothing
        Dim vGleich As Boolean = False
        Try
            Dim vAnzahl As Integer = Math.Max(1, Math.Min(Math.Min(pBelegt, datenMaxTermine), 60))
            Dim vSql As String = "SELECT "
            For i As Integer = 1 To vAnzahl
                vSql &= "T" & i & ", N" & i & ", TS" & i & ", TD" & i & ", TE" & i & ", "
            Next
            vSql &= "BELEGT FROM " & datenTabelle & " WHERE BEHANDLER=@BEHANDLER AND "
            pCmd.Parameters.Clear()
            pCmd.Parameters.AddWithValue("@BEHANDLER", CInt(Val(pBehandler.ToString)).ToString("00") & "BEHANDLER")
            If pDatum <> "" Then
                vSql &= "DATUM=@DATUM"
                pCmd.Parameters.AddWithValue("@DATUM", pDatum)
            Else
                vSql &= "ART=@ART"
                pCmd.Parameters.AddWithValue("@ART", pArt)
            End If
            vSql &= " LIMIT 1"
            pCmd.CommandText = vSql

            vReader = pCmd.ExecuteReader()
            If vReader.Read() Then
                vGleich = Not (TypeOf vReader("BELEGT") Is DBNull) AndAlso CInt(Val(vReader("BELEGT").ToString)) = pBelegt
                For i As Integer = 0 To Math.Min(pBelegt, vAnzahl) - 1
                    If Not vGleich Then Exit For
                    Dim vFelder() As String = {"T", "N", "TS", "TD", "TE"}
                    For f As Integer = 0 To 4
                        Dim vWert As Object = vReader(vFelder(f) & (i + 1).ToString)
                        Dim vText As String
                        If TypeOf vWert Is DBNull Then
                            vText = If(f = 3, "0", " ")
                        Else
                            vText = DbText(vWert)
                        End If
                        If Not vText = pTermine(i, f) & "" Then
                            vGleich = False
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            vGleich = False
        Finally
            If vReader IsNot Nothing Then vReader.Close()
            pCmd.Parameters.Clear()
        End Try
        Return vGleich
    End Function
#End Region

#Region "Editierfeld"
    ''' <summary>
    ''' Fills the edit panel: the _Org values (what an edit is compared with; cleared when pFlag is
    ''' True, as for a new entry) and the _Neu controls. pBehandler_Neu is the therapist number; the
    ''' panel's list has "none" as item 0 and the seven columns after it.
    ''' </summary>
    Public Sub EditierfelderSetzen(pT_Org As Object, pN_Org As Object, pBehandler_Org As Object, pDatum_Org As Object, pTS_Org As Object, pTD_Org As Object, pTE_Org As Object,
                                   pT_Neu As String, pN_Neu As String, pBehandler_Neu As Object, pDatum_Neu As Date, pTS_Neu As Date, pTD_Neu As Object, pTE_Neu As Date,
                                   pFlag As Boolean)
        Try
            With Kalenderblatt.UserControl3_Editierfeld1
                .EventAUS()
                Try
                    If pFlag Then
                        .T_Org = ""
                        .N_Org = ""
                        .Behandler_Org = 0
                        .Datum_Org = ""
                        .TS_Org = ""
                        .TD_Org = 0
                        .TE_Org = ""
                    Else
                        .T_Org = Trim(If(pT_Org Is Nothing, "", pT_Org.ToString))
                        .N_Org = Trim(If(pN_Org Is Nothing, "", pN_Org.ToString))
                        .Behandler_Org = CShort(Val(If(pBehandler_Org Is Nothing, "0", pBehandler_Org.ToString)))
                        .Datum_Org = If(pDatum_Org Is Nothing OrElse Not IsDate(pDatum_Org), "", CDate(pDatum_Org).ToString("dd.MM.yyyy"))
                        .TS_Org = ZeitText(pTS_Org)
                        .TD_Org = CShort(Val(If(pTD_Org Is Nothing, "0", pTD_Org.ToString)))
                        .TE_Org = ZeitText(pTE_Org)
                    End If

                    .T_Neu.Text = Trim(pT_Neu & "")
                    .N_Neu.Text = Trim(pN_Neu & "")

                    Dim vNummer As Integer = CInt(Val(If(pBehandler_Neu Is Nothing, "0", pBehandler_Neu.ToString)))
                    Dim vEintrag As Integer = 0
                    If vNummer > 0 AndAlso vNummer < 256 Then vEintrag = Array.IndexOf(Behandler, CByte(vNummer), 0, 7) + 1
                    If vEintrag < .Behandler_Neu.Items.Count Then .Behandler_Neu.SelectedIndex = vEintrag

                    ' The pickers take the day of the entry; times given without a date keep
                    ' only their time of day.
                    Dim vTag As Date = If(pDatum_Neu.Year < 1900, Today, pDatum_Neu.Date)
                    .Datum_Neu.Value = vTag
                    .TS_Neu.Value = vTag.Add(pTS_Neu.TimeOfDay)
                    .TD_Neu.Text = CInt(Val(If(pTD_Neu Is Nothing, "0", pTD_Neu.ToString))).ToString
                    .TE_Neu.Value = vTag.Add(pTE_Neu.TimeOfDay)
                Finally
                    .EventEIN()
                End Try
                .Anpassung()
            End With
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Hilfsfunktionen Zeit"
    ''' <summary>Minutes since midnight of a time value ("HH:mm[:ss]", TimeSpan or Date); -1 if none.</summary>
    Friend Function ZeitInMinuten(pWert As Object) As Integer
        If pWert Is Nothing OrElse TypeOf pWert Is DBNull Then Return -1
        If TypeOf pWert Is TimeSpan Then Return CInt(Math.Floor(DirectCast(pWert, TimeSpan).TotalMinutes))
        If TypeOf pWert Is Date Then Return CInt(Math.Floor(DirectCast(pWert, Date).TimeOfDay.TotalMinutes))
        Dim vZeit As TimeSpan
        If TimeSpan.TryParse(pWert.ToString.Trim, vZeit) Then Return CInt(Math.Floor(vZeit.TotalMinutes))
        Return -1
    End Function

    ''' <summary>"HH:mm" or, with pSekunden, "HH:mm:ss" as the database delivers TIME values.</summary>
    Friend Function MinutenZuZeit(pMinuten As Integer, pSekunden As Boolean) As String
        Dim vText As String = (pMinuten \ 60).ToString("00") & ":" & (pMinuten Mod 60).ToString("00")
        If pSekunden Then vText &= ":00"
        Return vText
    End Function

    ''' <summary>"HH:mm" of a Date or time text; "" for nothing or Date.MinValue.</summary>
    Private Function ZeitText(pWert As Object) As String
        If pWert Is Nothing Then Return ""
        If TypeOf pWert Is Date AndAlso DirectCast(pWert, Date) = Date.MinValue Then Return ""
        Dim vMinuten As Integer = ZeitInMinuten(pWert)
        If vMinuten < 0 Then Return ""
        Return MinutenZuZeit(vMinuten, False)
    End Function

    ''' <summary>Text of a database value as the readers keep it (TIME as "HH:mm:ss").</summary>
    Friend Function DbText(pWert As Object) As String
        If TypeOf pWert Is TimeSpan Then Return MinutenZuZeit(ZeitInMinuten(pWert), True)
        Return pWert.ToString
    End Function
#End Region

End Module
