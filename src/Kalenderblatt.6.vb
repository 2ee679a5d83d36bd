Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

#Region "Wochenansicht: Zustand"
    ''' <summary>Offset of the first shown day from Monday, set by the day buttons (0 = Monday).</summary>
    Friend vTagesversatz As Integer = 0
    ''' <summary>Result of the last read of the week (DatumAnzeigen returns it).</summary>
    Friend vWocheGelesen As Boolean = False
    ''' <summary>Height in pixels of the drawn day columns and time axes.</summary>
    Friend vKalenderHoehe As Integer = 600

    Private vAnzeigeLaeuft As Boolean = False
    Private vFarben As Dictionary(Of String, Color())
    Private ReadOnly vBgwStopuhr As New Stopwatch

    Private Shared ReadOnly cFarbSchluessel() As String = {"AusserAZ", "Freitermin", "unvollst", "15min", "20min", "25min", "30min", "40min", "45min", "50min", "60min", "90min", "unbekmin", "Rehapat", "aktBlock"}
    Private Shared ReadOnly cMinutenFarben() As Integer = {15, 20, 25, 30, 40, 45, 50, 60, 90}
#End Region

#Region "Wochenansicht: Aufbau und Zeichnen"
    ''' <summary>The grid of day pTag (0..6) and column pSpalte (0..6).</summary>
    Friend Function BehandlerTagHolen(pTag As Integer, pSpalte As Integer) As UC_BehandlerTag
        Dim vTage() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
        Dim vTag As UC_KalenderTag = vTage(pTag)
        Dim vSpalten() As UC_BehandlerTag = {vTag.UC_BehandlerTag1, vTag.UC_BehandlerTag2, vTag.UC_BehandlerTag3, vTag.UC_BehandlerTag4, vTag.UC_BehandlerTag5, vTag.UC_BehandlerTag6, vTag.UC_BehandlerTag7}
        Return vSpalten(pSpalte)
    End Function

    ''' <summary>
    ''' Rebuilds the frame after login, a change of the therapist set or on refresh: menu rights
    ''' from Form5_Anmelden.Userlevel, the therapist list of the edit panel (item 0 = none, item i =
    ''' column i-1), colours and shown columns, title, time axes and colours of the scheme; starts
    ''' the periodic re-read.
    ''' </summary>
    Public Sub Form1NeuAufbauen()
        Try
            SuspendLayout()
            Dim vRechte() As Boolean = Form5_Anmelden.Userlevel

            ' Rechte
            UserControl3_Editierfeld1.Enabled = vRechte(2)
            TerminfolgeAnlegenToolStripMenuItem.Enabled = vRechte(2)
            TerminkalenderLeeren.Enabled = vRechte(4)
            WAZLeeren.Enabled = vRechte(4)
            WAZuebertragen.Enabled = vRechte(4)
            NeuesLeeresKalenderjahrAnlegenToolStripMenuItem.Enabled = vRechte(4)
            SperreintägeVollständigLöschenALLEUndNeuStartenToolStripMenuItem.Enabled = vRechte(4)
            GruppentermineDefinierenToolStripMenuItem.Enabled = vRechte(20) AndAlso vGruppenVerwenden
            TerminAusschneidenToolStripMenuItem.Enabled = vRechte(2)
            TerminLöschenToolStripMenuItem.Enabled = vRechte(2)
            TerminKopierenToolStripMenuItem.Enabled = vRechte(2)
            TerminVerschiebenToolStripMenuItem.Enabled = vRechte(3)
            TerminEinfügenToolStripMenuItem.Enabled = vRechte(2) AndAlso vStatusMarkierung >= 2
            BehandlertagLöschenToolStripMenuItem.Enabled = vRechte(2)
            TerminOKdialogToolStripMenuItem.Enabled = vRechte(2)
            TerminOKdirektToolStripMenuItem.Enabled = vRechte(2)

            ' Behandlerliste des Editierfelds
            With UserControl3_Editierfeld1.Behandler_Neu
                Dim vAlt As Integer = .SelectedIndex
                .BeginUpdate()
                .Items.Clear()
                .Items.Add("")
                For i As Integer = 0 To 6
                    .Items.Add(If(Behandler(i) > 0, Matchcode(Behandler(i)) & "", ""))
                Next
                .EndUpdate()
                .SelectedIndex = If(vAlt > 0 AndAlso vAlt < .Items.Count, vAlt, 0)
            End With

            ' Spalten und Farben
            Dim vKoepfe() As UC_KalenderHeader = {UC_KalenderHeader1, UC_KalenderHeader2, UC_KalenderHeader3, UC_KalenderHeader4, UC_KalenderHeader5, UC_KalenderHeader6, UC_KalenderHeader7}
            Dim vTage() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
            Dim vAktiv(6) As Boolean
            For b As Integer = 0 To 6
                vAktiv(b) = Behandler(b) > 0
            Next
            For d As Integer = 0 To 6
                vKoepfe(d).vWochentag = CByte(d)
                For b As Integer = 0 To 6
                    BehandlerTagHolen(d, b).BackColor = Farbe(b)
                Next
                ' The day table has 7 columns; column styles beyond them take no width.
                For s As Integer = 7 To vTage(d).TableLayoutPanel1.ColumnStyles.Count - 1
                    vTage(d).TableLayoutPanel1.ColumnStyles(s).SizeType = SizeType.Absolute
                    vTage(d).TableLayoutPanel1.ColumnStyles(s).Width = 0
                Next
                vTage(d).InaktiveSpaltenAusblenden(vAktiv)
            Next
            MobileAnsichtToolStripMenuItem.Checked = vHandymodus
            ' The stored number of shown days (⚙ › Fensterbreite) applies from the first build on.
            If vSichtbareSpalten = 0 Then SichtbareSpaltenAnwenden()

            ' Titel
            Dim vTitel As String = Application.ProductName
            If vIKbezeichnung > "" Then vTitel &= " --> [" & vIKbezeichnung & "]"
            If UserAktiv > "" AndAlso Not UserAktiv = "SYSTEM" Then vTitel &= " --> [" & UserAktiv & "]"
            If WAZaktiv Then vTitel &= " - Wochenarbeitszeit/Dauertermine"
            Text = vTitel

            ' Farbschema, periodisches Neulesen der Woche, Zeitachsen
            FarbenLesen()
            SplitContainer2.Panel2.AutoScroll = True
            Timer_Aktualisieren.Start()
            ZeitachsenAngleichen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the week into the 7 × 7 grids. pScrollPosition: -100 keeps the vertical scroll position,
    ''' any other value scrolls there. pNeuLesen reads the week from the database first (WocheLesen).
    ''' pHintergrund is the periodic redraw: the view stays visible while the grids are refilled.
    ''' Grid rows follow the slots; an available slot is split into rows of the booking raster when
    ''' "Darstellung verfügbare Zeiten" is on (vDummyRows). Row heights follow the time axis
    ''' (Pixel_je_Stunde) or, in the table view, Tabellenansicht_ZeilenHeight.
    ''' </summary>
    Public Async Function KalenderAnzeigen(pScrollPosition As Integer, pNeuLesen As Boolean, pHintergrund As Boolean) As Task
        Dim vWarten As Integer = 0
        While vAnzeigeLaeuft AndAlso vWarten < 500
            Await Task.Delay(20)
            vWarten += 1
        End While
        vAnzeigeLaeuft = True
        Dim vPanel As Panel = SplitContainer2.Panel2
        Try
            ' The template week is always a Monday week.
            If WAZaktiv Then monDatum = monDatum.Date.AddDays(-DatumToIndexTag(monDatum))
            If pNeuLesen Then vWocheGelesen = Await WocheLesen()
            If vFarben Is Nothing Then FarbenLesen()

            Dim vScroll As Integer = -vPanel.AutoScrollPosition.Y
            If Not pHintergrund Then vPanel.Visible = False
            vPanel.SuspendLayout()

            Dim vKalender(,,,) As String = If(WAZaktiv, KalenderWAZ, Kalender)
            Dim vBelegt(,) As Integer = If(WAZaktiv, BelegteTermineWAZ, BelegteTermine)

            Dim vStartMinute As Integer = If(vTagesbeginn(0), 5, If(vTagesbeginn(1), 6, 7)) * 60
            Dim vPixelMinute As Double = Val(My.Settings.Pixel_je_Stunde) / 60
            If vPixelMinute <= 0 Then vPixelMinute = 40 / 60
            Dim vZeilenHoehe As Integer = CInt(Val(My.Settings.Tabellenansicht_ZeilenHeight))
            If vZeilenHoehe < 2 Then vZeilenHoehe = 20
            Dim vAufteilen As Boolean = My.Settings.Kalender_AutoansichtAnfuegend

            ' The extra rows are rebuilt for days 0..6; day 7 is the marked copy.
            Array.Clear(vDummyRows, 0, vDummyRows.Length * 7 \ 8)

            Dim vKoepfe() As UC_KalenderHeader = {UC_KalenderHeader1, UC_KalenderHeader2, UC_KalenderHeader3, UC_KalenderHeader4, UC_KalenderHeader5, UC_KalenderHeader6, UC_KalenderHeader7}
            Dim vTage() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
            Dim vHoehe As Integer = If(vTabellenasicht, 0, CInt(Math.Round((22 * 60 - vStartMinute) * vPixelMinute)))

            For d As Integer = 0 To 6
                ' Shown columns: a therapist is set, and with vFreiSpaltenAusblenden the day holds
                ' more than free time. The header reduces them to one column in the mobile view.
                Dim vSichtbar(6) As Boolean
                For b As Integer = 0 To 6
                    vSichtbar(b) = Behandler(b) > 0
                    If vSichtbar(b) AndAlso vFreiSpaltenAusblenden Then vSichtbar(b) = Not NurFreizeit(vKalender, d, b, vBelegt(d, b))
                Next
                vKoepfe(d).vWochentag = CByte(d)
                vKoepfe(d).Aktualisieren(vSichtbar)
                vTage(d).InaktiveSpaltenAusblenden(vSichtbar)

                For b As Integer = 0 To 6
                    Dim vUC As UC_BehandlerTag = BehandlerTagHolen(d, b)
                    vUC.BackColor = Farbe(b)
                    vUC.EreignisStop()
                    Try
                        Dim vOben As Integer = 0
                        Dim vInhalt As Integer = TagZeichnen(vUC.DataGridView1, vKalender, d, b, vBelegt(d, b), vStartMinute, vPixelMinute, vZeilenHoehe, vAufteilen, vOben)
                        vTage(d).PaddingTopSetzen(CByte(b), CShort(Math.Min(vOben, Short.MaxValue)))
                        vHoehe = Math.Max(vHoehe, vOben + vInhalt)
                        MarkierungSetzen(vUC.DataGridView1, d, b)
                    Finally
                        vUC.EreignisEin()
                    End Try
                Next
            Next

            vKalenderHoehe = Math.Max(vHoehe + 4, 100)
            ZeitachsenAngleichen()
            KalenderSpaltenAngleichen()

            vPanel.ResumeLayout()
            vPanel.Visible = True
            vPanel.AutoScrollPosition = New Point(0, If(pScrollPosition = -100, vScroll, Math.Max(pScrollPosition, 0)))
            KalenderSpaltenAngleichen()
            ' A grid that scrolled to its current row while it was still small starts at its first
            ' row again, in line with the time axis.
            For d As Integer = 0 To 6
                For b As Integer = 0 To 6
                    Dim vGrid As DataGridView = BehandlerTagHolen(d, b).DataGridView1
                    If vGrid.Rows.Count > 0 AndAlso vGrid.FirstDisplayedScrollingRowIndex > 0 Then vGrid.FirstDisplayedScrollingRowIndex = 0
                Next
            Next
        Catch ex As Exception
            vPanel.ResumeLayout()
            vPanel.Visible = True
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            vAnzeigeLaeuft = False
        End Try
    End Function

    ''' <summary>
    ''' Both time axes follow day start, row height and table view; an axis whose hour rows are not
    ''' loaded yet (never shown) only takes its visibility.
    ''' </summary>
    Private Sub ZeitachsenAngleichen()
        For Each vAchse As UserControl5_Zeitachse In {UserControl5_Zeitachse1, UserControl5_Zeitachse2}
            If vAchse.DataGridView1.Rows.Count > 2 Then
                vAchse.UserControl5_Zeitachse_ReLoad()
            Else
                vAchse.Visible = Not vTabellenasicht
            End If
        Next
    End Sub

    ''' <summary>True when the Behandler-day holds only free time (@FREI) or no slot at all.</summary>
    Private Function NurFreizeit(pKalender(,,,) As String, pTag As Integer, pSpalte As Integer, pBelegt As Integer) As Boolean
        For i As Integer = 0 To Math.Min(pBelegt, 60) - 1
            If SlotStatus(pKalender, pTag, pSpalte, i, pBelegt) <> "0" Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Fills one grid with the slots of one Behandler-day and records vDummyRows. Returns the height
    ''' of the rows; pOben is the space above the first slot on the time axis.
    ''' </summary>
    Private Function TagZeichnen(pGrid As DataGridView, pKalender(,,,) As String, pTag As Integer, pSpalte As Integer, pBelegt As Integer,
                                 pStartMinute As Integer, pPixelMinute As Double, pZeilenHoehe As Integer, pAufteilen As Boolean, ByRef pOben As Integer) As Integer
        Dim vStarts As New List(Of Integer)
        Dim vEnden As New List(Of Integer)
        Dim vTexte As New List(Of String)
        Dim vTips As New List(Of String)
        Dim vFarbe As New List(Of Color())
        Dim vRaster As Integer = ZeilenRaster(pSpalte)
        Dim n As Integer = Math.Min(pBelegt, 60)

        For i As Integer = 0 To n - 1
            Dim vStatus As String = SlotStatus(pKalender, pTag, pSpalte, i, pBelegt)
            Dim vT As String = Trim(pKalender(pTag, pSpalte, i, 0) & "")
            Dim vN As String = Trim(pKalender(pTag, pSpalte, i, 1) & "")
            Dim vStart As Integer = Math.Max(ZeitInMinuten(pKalender(pTag, pSpalte, i, 2)), 0)
            Dim vDauer As Integer = Math.Max(CInt(Val(pKalender(pTag, pSpalte, i, 3) & "")), 0)
            Dim vFarben As Color() = SlotFarbe(vStatus, vT, vN, vDauer)
            Dim vTip As String = MinutenZuZeit(vStart, False) & " - " & MinutenZuZeit(vStart + vDauer, False) & " (" & vDauer & " Min.)"
            If vT <> "" Then vTip &= vbCrLf & vT
            If vN <> "" Then vTip &= vbCrLf & vN

            ' Available time is offered in rows of the booking raster.
            Dim vZeilen As Integer = 1
            If vStatus = "1" AndAlso pAufteilen AndAlso vDauer > vRaster Then vZeilen = CInt(Math.Ceiling(vDauer / vRaster))
            vDummyRows(pTag, pSpalte, i) = vZeilen - 1

            For z As Integer = 0 To vZeilen - 1
                Dim vVon As Integer = vStart + If(vZeilen > 1, z * vRaster, 0)
                Dim vBis As Integer = If(vZeilen > 1, Math.Min(vVon + vRaster, vStart + vDauer), vStart + vDauer)
                Dim vText As String = MinutenZuZeit(vVon, False)
                If z = 0 AndAlso vStatus <> "1" Then
                    If vT <> "" Then vText &= " " & vT
                    If vN <> "" AndAlso vStatus <> "0" Then vText &= vbCrLf & vN
                End If
                vStarts.Add(vVon)
                vEnden.Add(vBis)
                vTexte.Add(vText)
                vTips.Add(vTip)
                vFarbe.Add(vFarben)
            Next
        Next

        pGrid.SuspendLayout()
        pGrid.Rows.Clear()
        pGrid.DefaultCellStyle.Font = My.Settings.Schriftart
        Dim vAuswahl() As Color = FarbeHolen("aktBlock")
        pGrid.DefaultCellStyle.SelectionBackColor = vAuswahl(0)
        pGrid.DefaultCellStyle.SelectionForeColor = vAuswahl(1)

        pOben = 0
        Dim vSumme As Integer = 0
        If vStarts.Count > 0 Then
            If Not vTabellenasicht Then pOben = Math.Max(CInt(Math.Round((vStarts(0) - pStartMinute) * pPixelMinute)), 0)
            pGrid.Rows.Add(vStarts.Count)
            For r As Integer = 0 To vStarts.Count - 1
                Dim vZeile As DataGridViewRow = pGrid.Rows(r)
                Dim vHoehe As Integer
                If vTabellenasicht Then
                    vHoehe = pZeilenHoehe
                Else
                    ' What lies before the day start is cut off, so every row stands at its own time.
                    vHoehe = CInt(Math.Round((Math.Max(vEnden(r), pStartMinute) - pStartMinute) * pPixelMinute)) - CInt(Math.Round((Math.Max(vStarts(r), pStartMinute) - pStartMinute) * pPixelMinute))
                End If
                vZeile.MinimumHeight = 2
                vZeile.Height = Math.Max(vHoehe, 2)
                vZeile.DividerHeight = 0
                vZeile.Cells(0).Value = vTexte(r)
                vZeile.Cells(0).ToolTipText = vTips(r)
                vZeile.DefaultCellStyle.BackColor = vFarbe(r)(0)
                vZeile.DefaultCellStyle.ForeColor = vFarbe(r)(1)
                vSumme += vZeile.Height
            Next
        End If
        pGrid.ResumeLayout()
        Return vSumme
    End Function

    ''' <summary>Marks the row of markierterTermin again in its grid; every other grid has no selection.</summary>
    Private Sub MarkierungSetzen(pGrid As DataGridView, pTag As Integer, pSpalte As Integer)
        If markierterTermin(0) = pTag AndAlso markierterTermin(1) = pSpalte AndAlso markierterTermin(2) >= 0 AndAlso markierterTermin(2) < pGrid.Rows.Count Then
            pGrid.CurrentCell = pGrid.Rows(markierterTermin(2)).Cells(0)
            pGrid.ClearSelection()
            pGrid.Rows(markierterTermin(2)).Selected = True
        Else
            pGrid.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Colours of the scheme: color.ini [UserFarben], else the built-in UserFarben values. Each
    ''' value is "r,g,b,r,g,b": background, then text.
    ''' </summary>
    Private Sub FarbenLesen()
        vFarben = New Dictionary(Of String, Color())(StringComparer.OrdinalIgnoreCase)
        Dim vSchluessel As New List(Of String)(cFarbSchluessel)
        For c As Integer = Asc("A") To Asc("Z")
            vSchluessel.Add("Col" & Chr(c))
        Next
        For Each vName As String In vSchluessel
            Dim vWert As String = iniLesen("color.ini", "UserFarben", vName, False, "") & ""
            If vWert.Trim = "" Then vWert = GetDefault_ColorINI("UserFarben", vName) & ""
            vFarben(vName) = FarbeParsen(vWert)
        Next
    End Sub

    Private Shared Function FarbeParsen(pWert As String) As Color()
        Dim vTeile() As String = pWert.Split(","c)
        If vTeile.Length < 6 Then Return {Color.White, Color.Black}
        Dim v(5) As Integer
        For i As Integer = 0 To 5
            v(i) = Math.Max(0, Math.Min(255, CInt(Val(vTeile(i)))))
        Next
        Return {Color.FromArgb(v(0), v(1), v(2)), Color.FromArgb(v(3), v(4), v(5))}
    End Function

    Private Function FarbeHolen(pName As String) As Color()
        If vFarben IsNot Nothing AndAlso vFarben.ContainsKey(pName) Then Return vFarben(pName)
        Return {Color.White, Color.Black}
    End Function

    ''' <summary>
    ''' Colour of a slot after the meanings of the scheme: free time, available, a text colour code
    ''' "\A".."\Z" at the end of the name, a Reha prescription (RH), no prescription code, or the
    ''' length (15 .. 90 minutes, other lengths).
    ''' </summary>
    Private Function SlotFarbe(pStatus As String, pT As String, pN As String, pDauer As Integer) As Color()
        If pStatus = "0" Then Return FarbeHolen("AusserAZ")
        If pStatus = "1" Then Return FarbeHolen("Freitermin")
        If pT.Length >= 2 AndAlso pT(pT.Length - 2) = "\"c AndAlso Char.IsLetter(pT(pT.Length - 1)) Then Return FarbeHolen("Col" & Char.ToUpperInvariant(pT(pT.Length - 1)))
        If pN.StartsWith("RH", StringComparison.OrdinalIgnoreCase) Then Return FarbeHolen("Rehapat")
        If pN = "" Then Return FarbeHolen("unvollst")
        If Array.IndexOf(cMinutenFarben, pDauer) >= 0 Then Return FarbeHolen(pDauer.ToString & "min")
        Return FarbeHolen("unbekmin")
    End Function

    ''' <summary>The header columns follow the window width; the day columns follow the header.</summary>
    Private Sub TableLayoutPanel1_SizeChanged(sender As Object, e As EventArgs) Handles TableLayoutPanel1.SizeChanged
        If Not IsHandleCreated OrElse vAnzeigeLaeuft Then Exit Sub
        KalenderSpaltenAngleichen()
    End Sub
#End Region

#Region "Periodisches Neulesen"
    ''' <summary>
    ''' The periodic re-read: the week is read in the background unless a batch holds the shared
    ''' connection, a read or redraw is running, a mouse button is down or a move of templates is
    ''' pending.
    ''' </summary>
    Private Sub Timer_Aktualisieren_Tick(sender As Object, e As EventArgs) Handles Timer_Aktualisieren.Tick
        If ProgrammstartAktiv OrElse gMyConnection IsNot Nothing OrElse bgw_WocheLesen.IsBusy OrElse vAnzeigeLaeuft Then Exit Sub
        If Control.MouseButtons <> MouseButtons.None Then Exit Sub
        ' A dialog opened on the marked row still refers to the grid rows as they are.
        If Application.OpenForms.Cast(Of Form).Any(Function(f) f IsNot Me AndAlso f.Visible AndAlso f.Modal) Then Exit Sub
        ' WochenarbeitszeitLesen clears the marked copy (day 7) that a pending paste uses.
        If WAZaktiv AndAlso vStatusMarkierung >= 2 Then Exit Sub
        vBgwStopuhr.Restart()
        ToolStripProgressBar2.Value = ToolStripProgressBar2.Minimum
        bgw_WocheLesen.RunWorkerAsync()
    End Sub

    Private Sub bgw_WocheLesen_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_WocheLesen.DoWork
        If bgw_WocheLesen.CancellationPending OrElse gMyConnection IsNot Nothing Then
            e.Cancel = True
            Exit Sub
        End If
        e.Result = WocheLesen().GetAwaiter().GetResult()
        If bgw_WocheLesen.CancellationPending Then e.Cancel = True
    End Sub

    Private Async Sub bgw_WocheLesen_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_WocheLesen.RunWorkerCompleted
        vBgwStopuhr.Stop()
        Try
            If e.Error IsNot Nothing Then
                ErrorLogging(e.Error, 0, TraceEventType.Warning, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf Not e.Cancelled Then
                vWocheGelesen = CBool(e.Result)
                Await KalenderAnzeigen(-100, False, True)
                lblStatus_bgwStopuhr.Text = vBgwStopuhr.ElapsedMilliseconds & " mSekunden (" & Now.ToString("HH:mm:ss") & ")"
                ToolStripProgressBar2.Value = ToolStripProgressBar2.Maximum
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Navigation"
    Private Async Sub Button_Tag_left_Click(sender As Object, e As EventArgs) Handles Button_Tag_left.Click
        ' One day back; the week then starts on that weekday (see DatumAnzeigen).
        monDatum = DateAdd("d", -1, monDatum)
        vTagesversatz = DatumToIndexTag(monDatum)
        Await DatumAnzeigen()
    End Sub

    Private Async Sub Button_Tag_rechts_Click(sender As Object, e As EventArgs) Handles Button_Tag_rechts.Click
        monDatum = DateAdd("d", 1, monDatum)
        vTagesversatz = DatumToIndexTag(monDatum)
        Await DatumAnzeigen()
    End Sub

    Private Sub BeliebigesDatumToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeliebigesDatumToolStripMenuItem.Click
        ' The month calendar of the dialog shows the week at once when a day is chosen.
        Form4_Datumwahl.UserControl1_Zubehoer1.MonthCalendar1.SetDate(monDatum)
        Form4_Datumwahl.ShowDialog(Me)
    End Sub

    Private Async Sub MobileAnsichtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MobileAnsichtToolStripMenuItem.Click
        vHandymodus = Not vHandymodus
        MobileAnsichtToolStripMenuItem.Checked = vHandymodus
        If vHandymodus Then
            ' The marked column, else the first column with a therapist.
            If markierterTermin(1) >= 0 AndAlso markierterTermin(1) <= 6 AndAlso Behandler(markierterTermin(1)) > 0 Then
                vHandymodusBehandler = markierterTermin(1)
            ElseIf vHandymodusBehandler < 0 OrElse vHandymodusBehandler > 6 OrElse Behandler(vHandymodusBehandler) = 0 Then
                vHandymodusBehandler = Math.Max(Array.FindIndex(Behandler, Function(x) x > 0), 0)
                If vHandymodusBehandler > 6 Then vHandymodusBehandler = 0
            End If
        End If
        ' Kept for the next start (GlobaleVariablenLesen reads both).
        AnsichtSpeichern("Handymodus", If(vHandymodus, "1", "0"))
        AnsichtSpeichern("HandymodusBehandler", vHandymodusBehandler.ToString)
        Form1NeuAufbauen()
        Await KalenderAnzeigen(-100, True, False)
    End Sub
#End Region

End Class
