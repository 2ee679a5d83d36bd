' Lets the user pick a time from a grid of candidate slots, checks times typed into that grid, and
' copies a chosen slot together with the edit fields into the pending list ListView1. Grid cell
' back colors carry state between the handlers: CellEndEdit paints a time cell red when it cannot
' be used, and CellClick refuses red cells and asks for confirmation on orange ones.
' VerfuegbarkeitslisteAktualisieren fills ListView2 with one row per day showing each Behandler's
' free hour range, grouped by week; the current week comes from in-memory calendar arrays and
' later weeks come from the flexkc table. DauerterminKollissionCheck tests a proposed start,
' duration, arrival and departure against recurring appointments on the same weekday for the same
' Behandler. Option Compare Text makes every string comparison here case-insensitive, including
' the zero-padded time strings compared as text.
Option Compare Text

Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    '********************************** Liste auf Eingabefehler prüfen und Farben korrigieren
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Only clicks on data rows in columns 1 and 3 act, and the time is read from the cell just
        ' to the left (columns 0 and 2, the columns CellEndEdit validates). A time cell painted
        ' red makes the click do nothing.
        Try
            '*** Terminzeit (Oper./Cave(Ok/Soll)) mit einer markierten Zelle wird übernommen in Vormerkliste (wenn Editierfelder vollständig)
            If e.RowIndex >= 0 AndAlso (e.ColumnIndex = 1 Or e.ColumnIndex = 3) AndAlso
               (DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Style.BackColor <> Color.Red) Then
                ' Orange marks a time that is free but overlaps recurring appointments; any answer
                ' other than OK aborts before anything is locked or added.
                If (DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Style.BackColor = Color.Orange) AndAlso
                   (MessageBox.Show("Termin zu diesem Zeitpunkt möglich... aber kollidiert mit (bisher) nicht eingetragenen Dauertermin(en)!" & vbNewLine & "Termin trotzdem vormerken?", "Warnung",
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.OK) Then Exit Sub
                '*** Keine Namensübernahme versucht
                If (Editierpanel_T_Neu.Text.Trim.Length = 0) Then
                    ' The check stops before dbLock and before any list entry exists, so an empty
                    ' T field leaves ListView1 unchanged.
                    MessageBox.Show("Bitte bearbeiten Sie erst die Terminstammdatenfelder (Namensuche/Gruppe)!",
                                    Application.ProductName & " - Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                '*** baue einen Lock für diesen Termin auf
                dbLock(TerminStart_BehandlerIndex.Text, Convert.ToDateTime(Kalenderblatt.UserControl3_Editierfeld1.Datum_Org).ToString("dd.MM.yyyy"), -1)
                '*** Sortierung abschalten
                ListView1.Sorting = SortOrder.None
                '*** Termindaten in Liste eintragen
                ListView1.Items.Add(Convert.ToDateTime(Kalenderblatt.UserControl3_Editierfeld1.Datum_Org).ToString("yyyy-MM-dd ") &
                                    sLeft(DataGridView1.Item(e.ColumnIndex - 1, e.RowIndex).Value, 5))
                ' Sorting is switched off just before the Add so the new item stays at the last
                ' index, which every following SubItems.Add reaches through Items.Count - 1; under
                ' ascending sort that index could point at another item. The item text "yyyy-MM-dd
                ' HH:mm" (time cut to five characters, "08:30:00" becomes "08:30") sorts
                ' chronologically as text. The order of the SubItems.Add calls fixes the column
                ' layout of an entry.
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("neu")
                ' With WAZaktiv only the weekday name is stored, otherwise the short weekday plus
                ' the full date.
                If WAZaktiv Then
                    '*** Wochentag
                    ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Convert.ToDateTime(Kalenderblatt.UserControl3_Editierfeld1.Datum_Org).ToString("dddd"))
                Else
                    '*** Wochentag/Datum
                    ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Convert.ToDateTime(Kalenderblatt.UserControl3_Editierfeld1.Datum_Org).ToString("ddd dd.MM.yyyy"))
                End If
                '*** Startzeit
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(sLeft(DataGridView1.Item(e.ColumnIndex - 1, e.RowIndex).Value, 5))
                '*** Behandler
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(TerminStart_Behandler.Text)
                '*** Terminstatus
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("offen")
                '*** Behandlerindex
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(TerminStart_BehandlerIndex.Text)
                '*** Anfahrtdauer
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(If(CheckBox_Anfahrt.Checked, NumericUpDown_AnfahrtDauer.Value, 0).ToString)
                '*** Abfahrtdauer
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(If(CheckBox_Abfahrt.Checked, NumericUpDown_AbfahrtDauer.Value, 0).ToString)
                '*** Dauer
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(NumericUpDown_TD.Value.ToString)
                '*** zuordnenMonitorNr
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Behandler(Convert.ToByte(Val(TerminStart_BehandlerIndex.Text))).ToString)
                '*** Textfelder dazu
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Editierpanel_T_Neu.Text)
                ' Arrival and departure above are stored as 0 when their checkbox is off. The
                ' monitor number uses Val of the index text, so non-numeric text gives index 0 and
                ' a value outside 0 to 255 makes Convert.ToByte throw into the Catch.
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Editierpanel_N_Neu.Text)
                '*** Zusatzfelder
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.vRezeptDatum)
                ' The two UC_Assistent1 values are appended last, after the T and N texts.
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.vRezeptDringlich)
                '*** Sortierung wieder anschalten
                ListView1.Sorting = SortOrder.Ascending
                ' Sorting is turned back on before this call, so ListView1 is already in ascending
                ' item-text order when it runs.
                Liste_SortierenUndSichern()
                '*** datengrid inaktiv schalten, buttons umstellen
                Eingabefelder_sperren()
                ' Once an entry is pending, Buchen replaces BestandZuweisen as the visible button.
                Button_BestandZuweisen.Visible = False
                Button_Buchen.Visible = True
                vSperreRechteAktiv = False
            End If
        Catch ex As Exception
            ' Conversion failures (Convert.ToDateTime of Datum_Org, Convert.ToByte) end here and
            ' are logged. Subitems already added stay in place, and if the failure came after
            ' Sorting was set to None, sorting stays off.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The only result of this check is the cell back color: red blocks CellClick for the
    ''' neighbouring column, and the grid background color lets it through.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Try
            '******************************* alles außer SollEinlese/EntnahmeZeit ist tabu
            If e.ColumnIndex <> 0 And e.ColumnIndex <> 2 Then Exit Sub
            '************ versuchte nur die Zeit zu extrahieren und setze Textfarbe auf "Ok"
            Dim vZeit As Date
            ' TryParse accepts any date or time text the current culture understands; an empty
            ' cell (Nothing) or unparsable text takes the Else branch.
            If Date.TryParse(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value, vZeit) Then
                ' The cell is rewritten as zero-padded "HH:mm" so the text comparisons below order
                ' correctly; "9:5" becomes "09:05".
                DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = vZeit.ToString("HH:mm")
                '*** Eingabeversuch der Zeit innerhalb der zulässigen Zeitgrenzen?
                If (DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value < sLeft(DataGridView1.Rows(e.RowIndex).Cells(4).Value, 5) Or
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value > sRight(DataGridView1.Rows(e.RowIndex).Cells(4).Value, 5)) Then
                    ' Column 4 holds the block window, with its first and last five characters as
                    ' bounds. For a window "08:00-12:00", input "07:45" is below "08:00" and turns
                    ' red. "12:00" is accepted because both bounds are inclusive.
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Red
                    MessageBox.Show("Die Zeit liegt außerhalb des Zeitfensters des Terminblocks!" & vbNewLine &
                                    "Ein Eintrag in die Vormerkliste ist nicht möglich.", "Fehler Zeiteingabe", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' Restoring the grid background also drops an orange marking, so CellClick
                    ' will no longer ask for confirmation on this cell.
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = DataGridView1.BackgroundColor
                End If
            Else
                ' The cell stays red, and the click column beside it stays blocked, until a valid
                ' time is entered.
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.Red
                MessageBox.Show("Die Zeit enspricht nicht dem geforderten Format (HH:MM)!" & vbNewLine &
                                "Ein Eintrag in die Vormerkliste ist nicht möglich.", "Fehler Zeiteingabe", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '******************************************************** Namen aus Kalenderblatt Editierpanel übernehmen
    Private Sub Button_NameAusKalenderblatt_Click(sender As Object, e As EventArgs) Handles Button_NameAusKalenderblatt.Click
        '************************************************* ... in Textfelder eintragen
        Editierpanel_T_Neu.Text = Kalenderblatt.UserControl3_Editierfeld1.T_Org
        ' T and N are copied from the calendar editor's original values, overwriting whatever was
        ' typed into the edit fields.
        Editierpanel_N_Neu.Text = Kalenderblatt.UserControl3_Editierfeld1.N_Org
        ' Val turns non-numeric TD text into 0. TD is set before the refresh because
        ' VerfuegbarkeitslisteAktualisieren reads NumericUpDown_TD as the minimum free-slot
        ' length. The suggestion lists are rebuilt only when all three markierterTermin entries
        ' are not -1.
        NumericUpDown_TD.Value = Val(Kalenderblatt.UserControl3_Editierfeld1.TD_Org)
        '********************************************** Kollission + Verfügbarkeit anzeigen
        VerfuegbarkeitslisteAktualisieren()
        '***** Verfügbarkeitsliste initialisieren
        If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then Terminfolge_Vorschlagslisten_initialisieren()
    End Sub

    ''' <summary>
    ''' Returns True at the first recurring appointment with matching weekday and Behandler that
    ''' overlaps one of three windows: arrival (start minus pAn to start), the appointment itself
    ''' (start to start plus pTD), or departure (end to end plus pAb).
    ''' </summary>
    Private Function DauerterminKollissionCheck(pDatum As Date, pBehandlerIndex As Integer,
                                                pT_Neu As String, pTS As String, pTD As Integer, pAn As Integer, pAb As Integer) As Boolean
        ' Despite their names, vTSZeitstringOhneAnfahrt holds start minus arrival and
        ' vTSZeitEndeOhneAbfahrt holds end plus departure. For pTS "10:00:00", pTD 30, pAn 15 and
        ' pAb 10, the three strings are "09:45:00", "10:30:00" and "10:40:00".
        Dim vTSZeitstringOhneAnfahrt, vTETSZeitstring, vTSZeitEndeOhneAbfahrt As String,
            vTSZeit As Date
        '******************** Terminstartzeit inkl. Anfahrt/Abfahrt und Text in Zeitstring umrechnen
        '**** Startzeit + Anfahrt
        vTSZeit = Convert.ToDateTime(pTS)
        ' Multiplying by -1 moves the start back by the arrival minutes.
        vTSZeit = vTSZeit.AddMinutes(pAn * -1)
        vTSZeitstringOhneAnfahrt = vTSZeit.ToString("HH:mm:ss")
        '**** Startzeit + Terminendzeit
        vTSZeit = Convert.ToDateTime(pTS)
        vTSZeit = vTSZeit.AddMinutes(pTD)
        vTETSZeitstring = vTSZeit.ToString("HH:mm:ss")
        '**** Terminendzeit + Abfahrt
        vTSZeit = Convert.ToDateTime(vTETSZeitstring)
        vTSZeit = vTSZeit.AddMinutes(pAb)
        ' All three values keep only "HH:mm:ss", so a time past midnight wraps: "23:50:00" plus 20
        ' minutes gives "00:10:00". pTS and vDauertermine columns 5 (start) and 7 (end) must use
        ' the same format because every test below compares text.
        vTSZeitEndeOhneAbfahrt = vTSZeit.ToString("HH:mm:ss")
        '*********************************** Dauertermine laden, wenn Wochentag übereinstimmt
        For I As Integer = 0 To vDauertermineCount
            '************* alle Dauertermine prüfen, deren Wochentag und Behandler mit dem derzeitigen übereinstimmen
            If I > 0 AndAlso Convert.ToDateTime(vDauertermine(4, I - 1)).DayOfWeek = pDatum.DayOfWeek AndAlso
               Behandler(pBehandlerIndex) = vDauertermine(3, I - 1) Then
                ' Each test has the form Not(ownStart >= otherEnd Or ownEnd <= otherStart), a
                ' strict overlap, so windows that only touch do not collide. Against a recurring
                ' 10:35 to 11:00 with the example values, the appointment ends "10:30:00" <=
                ' "10:35:00" and is free. The departure window, however, reaches "10:40:00", so
                ' the third test fires.
                If Not ((pTS >= vDauertermine(7, I - 1)) Or (Convert.ToDateTime(pTS).AddMinutes(pTD).ToString("HH:mm:ss") <= vDauertermine(5, I - 1))) Then
                    ' A recurring entry whose text equals the new appointment's text is skipped
                    ' entirely; Continue For also skips its arrival and departure tests.
                    If vDauertermine(1, I - 1).Trim = pT_Neu.Trim Then Continue For
                    Return True
                ElseIf Not (vTSZeitstringOhneAnfahrt >= vDauertermine(7, I - 1) Or pTS <= vDauertermine(5, I - 1)) Then
                    If vDauertermine(1, I - 1).Trim = vTerminstatusString(4) Then Continue For
                    ' Arrival overlaps are ignored for entries whose text equals
                    ' vTerminstatusString(4).
                    Return True
                ElseIf Not (vTETSZeitstring >= vDauertermine(7, I - 1) Or vTSZeitEndeOhneAbfahrt <= vDauertermine(5, I - 1)) AndAlso
                        vDauertermine(1, I - 1).Trim <> vTerminstatusString(4) Then
                    ' The departure test uses the same vTerminstatusString(4) exception, joined
                    ' with AndAlso.
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    '*************************** Programmeinstellung Einblenden Infokomponente "Kollision/Verfügbarkeit" an/aus
    Private Sub Button_InfoEinAus_Click(sender As Object, e As EventArgs) Handles Button_InfoEinAus.Click
        '*** nach Änderung
        Dim iProgrammbreiteinhAnderung As Integer = 504
        ' Layout is suspended so collapsing the panel and resizing the form are laid out once, at
        ' ResumeLayout.
        SplitContainer1.SuspendLayout()
        '*** einblenden
        If SplitContainer1.Panel1Collapsed Then
            SplitContainer1.Panel1Collapsed = False
            ' The form widens by 504 pixels and moves left by the same amount, so its right edge
            ' stays in place while Panel1 appears.
            Me.Width = Me.Width + iProgrammbreiteinhAnderung
            Me.Location = New Point(Me.Location.X - iProgrammbreiteinhAnderung, Me.Location.Y)
            '*** ausblenden
        Else
            ' This reverses the showing step exactly: the form narrows and moves right by the same
            ' 504 pixels.
            SplitContainer1.Panel1Collapsed = True
            Me.Width = Me.Width - iProgrammbreiteinhAnderung
            Me.Location = New Point(Me.Location.X + iProgrammbreiteinhAnderung, Me.Location.Y)
        End If
        SplitContainer1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds ListView2 from scratch: column headers from Behandler, week labels, then the
    ''' current week from memory, then the following weeks from the database, each date row removed
    ''' when it has no free slot or is a blocked day.
    ''' </summary>
    Friend Sub VerfuegbarkeitslisteAktualisieren()
        '************************************************ Kollission + Verfügbarkeit anzeigen
        Dim vBelegt, vDatenTermine, vConnection, vCommand, vDBreader As Object,
            vTimedifferenz As System.TimeSpan,
            vFrei(7), vWochenText(20), vSQL, vFeldNr, vTE As String,
            vMindestDauer, vTageAnzahl, vGruppenIndex, vStartzeit, vEndezeit, vBehandlerIndex As Integer,
            vWochenAbstand As Long
        Dim vGefunden As Boolean
        Dim vTestDatum As Date
        ' While ProgrammstartAktiv is set the method does nothing and ListView2 keeps its previous
        ' content.
        If Not ProgrammstartAktiv Then
            '******************************** Tablepointer auf WAZ / Kalenderwochenanzeige umstellen
            If WAZaktiv Then
                ' vDatenTermine and vBelegt are late-bound Object so either the WAZ or the
                ' calendar arrays can be used. They are indexed (day, Behandler, slot, field),
                ' with the slot count in vBelegt(day, Behandler).
                vDatenTermine = KalenderWAZ
                vBelegt = BelegteTermineWAZ
            Else
                vDatenTermine = Kalender
                vBelegt = BelegteTermine
            End If

            Try
                '*** Spaltenüberschriften der Behandler setzen
                For ix As Integer = 0 To 7 - 1
                    ' Column ix + 1 belongs to Behandler slot ix; a Behandler value of 0 leaves
                    ' the column header empty.
                    If Behandler(ix) > 0 Then
                        ListView2.Columns(ix + 1).Text = Matchcode(Behandler(ix))
                    Else
                        ListView2.Columns(ix + 1).Text = ""
                    End If
                Next
                '*** Terminfolge-Ansprechzeit abrufen und evtl. anpassen
                vMindestDauer = CInt(NumericUpDown_TD.Value)
                ' Only free slots at least this long count, and never less than 15 minutes.
                If vMindestDauer < 15 Then vMindestDauer = 15

                '*** belege Titelleisteninfo der Gruppen
                For ix As Integer = 0 To 20
                    vTimedifferenz = monDatum - Today
                    ' The week offset is whole weeks from today to monDatum plus ix. With monDatum
                    ' 9 days ahead, 9 \ 7 = 1, so ix 0 is "nächste Woche" and ix 1 is "in 2
                    ' Wochen".
                    vWochenAbstand = vTimedifferenz.TotalDays \ 7 + ix
                    vWochenText(ix) = vWochenAbstand.ToString
                    ' Offsets 0, -1 and 1 get fixed labels, and all others become "in N Wochen".
                    If Val(vWochenText(ix)) = 0 Then
                        vWochenText(ix) = "diese Woche"
                    ElseIf Val(vWochenText(ix)) = -1 Then
                        vWochenText(ix) = "letzte Woche"
                    ElseIf Val(vWochenText(ix)) = 1 Then
                        vWochenText(ix) = "nächste Woche"
                    Else
                        vWochenText(ix) = "in " & vWochenText(ix) & " Wochen"
                    End If
                Next
                '********************************************************* extrahiere Terminfreizeitblocks
                '*** erstelle Gruppen und Eintragungen in der Verfügbarkeitsliste
                ListView2.Items.Clear()
                ' The current week is read from the in-memory arrays, one row per day from
                ' monDatum to monDatum + 6.
                For ixDay As Integer = 0 To 6
                    ' vGefunden becomes True for the day as soon as any Behandler has a qualifying
                    ' free slot.
                    vGefunden = False
                    '*** erstelle Kopfdaten der Spalten
                    '*** setze Datum(index:0) in der Liste 2
                    vFrei(0) = monDatum.AddDays(ixDay).ToString("ddd dd.MM.yy")
                    ListView2.Items.Add(vFrei(0))
                    '*************************************** dekodiere pro Tag die Behandlerdaten
                    For ixBehandler As Integer = 0 To 6
                        vStartzeit = 0
                        vEndezeit = 0
                        '******************************************************* extrahiere den Terminzeitrahmen
                        '*** suche verfügbare Terminfreiblocks mit übereinstimmendem Datums- und Behandlerbezug
                        For ix As Object = 0 To vBelegt(ixDay, ixBehandler) - 1
                            '*** finde freie Zeitfelder
                            If vDatenTermine(ixDay, ixBehandler, ix, 0) = "" AndAlso vDatenTermine(ixDay, ixBehandler, ix, 1) = "" AndAlso
                                Val(vDatenTermine(ixDay, ixBehandler, ix, 3)) >= vMindestDauer Then
                                ' A slot counts as free when fields 0 and 1 are empty and duration
                                ' field 3 reaches the minimum. The first such slot sets the start
                                ' hour and each later one moves the end hour, so free slots
                                ' 08:00-09:00 and 14:00-15:30 show as "08-15".
                                If vStartzeit = 0 Then _
                                    vStartzeit = Val(sLeft(vDatenTermine(ixDay, ixBehandler, ix, 2), 2))
                                vEndezeit = Val(sLeft(vDatenTermine(ixDay, ixBehandler, ix, 4), 2))
                                vGefunden = True
                            End If
                        Next
                        '******* Eintragung vorhandener Terminfreizeiten, Linie wenn nichts gefunden wurde
                        If vStartzeit > 0 Then
                            ' Only hours are shown, taken from the first two characters of the
                            ' start and end times.
                            vFrei(ixBehandler + 1) = vStartzeit.ToString("00") & "-" & vEndezeit.ToString("00")
                            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(vFrei(ixBehandler + 1))
                        Else
                            ' A blank subitem keeps every Behandler in its own column when it has
                            ' no free slot.
                            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(" ")
                        End If
                        '****** bereite die freie Spaltennummer per Datachange für die Formatzuweisung der Behandlerfarbe in der Liste2 vor 
                        ListView2.Items(ListView2.Items.Count - 1).SubItems(ListView2.Items(ListView2.Items.Count - 1).SubItems.Count - 1).Tag = ixBehandler
                    Next
                    '*** füge SubItems und Gruppen entsprechend den Spaltendaten ein 
                    ListView2.Groups(0).Header = vWochenText(0)
                    ' Every current-week row goes into group 0 with the first week label.
                    ListView2.Items(ListView2.Items.Count - 1).Group = ListView2.Groups(0)
                    '*** Sperrtagbedingung abfragen
                    If Not vGrupensperrtage Is Nothing Then
                        ' A date listed in vGrupensperrtage (compared as "dd.MM.yyyy") is removed
                        ' even if it has free slots.
                        If vGrupensperrtage.Contains(monDatum.AddDays(ixDay).ToString("dd.MM.yyyy")) Then vGefunden = False
                    End If
                    '*** Zeile löschen, wenn sie keinen Verfügbarkeitstermin beinhaltete
                    If Not vGefunden Then ListView2.Items(ListView2.Items.Count - 1).Remove()
                Next
                '************************************************************************* nächste Woche anzeigen
                If gMyConnection Is Nothing Then
                    ' The shared gMyConnection is reused when present; a connection created here
                    ' is closed and disposed at the end.
                    vConnection = newSQLconnection()
                Else
                    vConnection = gMyConnection
                End If
                vCommand = newSQLcommand()
                vCommand.Connection = vConnection
                vDBreader = newSQLdataReader()
                ' The setting counts weeks, and BETWEEN makes both ends inclusive. A setting of 4
                ' gives 28, so the query covers monDatum + 7 through monDatum + 28.
                vTageAnzahl = CInt(Val(My.Settings.Terminfolge_Berechnungszeitraum) * 7)
                '**** erweitere SQL-Ausdruck um Behandler-EigenschaftenFilter
                vSQL = "SELECT * FROM flexkc WHERE "
                vSQL = vSQL & "("
                vSQL = vSQL & "( DATUM BETWEEN '" & monDatum.AddDays(7).ToString("yyyy-MM-dd") &
                        "' AND '" & monDatum.AddDays(vTageAnzahl).ToString("yyyy-MM-dd") & "') "
                vSQL = vSQL & "AND "
                vSQL = vSQL & "("
                '*** weise Behandlerabfragbedingung zu
                For ix As Integer = 0 To 7 - 1
                    ' Each of the seven Behandler numbers becomes a two-digit prefix filter, so 5
                    ' becomes LIKE '05%'.
                    vSQL = vSQL & "BEHANDLER LIKE '" & Format(Behandler(ix), "00") & "%' "
                    If ix < 7 - 1 Then vSQL = vSQL & "OR "
                Next
                ' ORDER BY DATUM keeps all rows of one date together, which the date-change logic
                ' in the read loop depends on.
                vSQL = vSQL & ")) ORDER BY DATUM ASC"

                '***********************Termin-Datensätze vorschauen
                '********************* suche verfügbare Terminfreiblocks
                vCommand.CommandText = vSQL
                vDBreader = vCommand.ExecuteReader  '***** führe SQL-Abfrage aus
                ' Starting with monDatum and vGefunden = True means the first date change removes
                ' nothing and only reassigns the last current-week row to group 0.
                vTestDatum = monDatum
                vGefunden = True
                While vDBreader.Read()
                    ' Each distinct DATUM opens one new ListView2 row; the following records of
                    ' that date, one per Behandler, fill the same row. The previous row is kept or
                    ' removed at this point.
                    If Not vDBreader.Item("DATUM") Is DBNull.Value AndAlso Convert.ToDateTime(vDBreader.Item("DATUM")) <> vTestDatum Then
                        '***************************** Spalte löschen, wenn nix verfügbar war
                        If Not vGefunden Then
                            ListView2.Items(ListView2.Items.Count - 1).Remove()
                        Else '*********************************** zeige die Wochengruppe an
                            If vTestDatum >= monDatum AndAlso ListView2.Items.Count > 0 Then
                                vTimedifferenz = vTestDatum - monDatum
                                ' The group index is the number of whole weeks after monDatum; a
                                ' date 10 days later gives 10 \ 7 = 1.
                                vGruppenIndex = CInt(vTimedifferenz.TotalDays \ 7)
                                ListView2.Groups(vGruppenIndex).Header = vWochenText(vGruppenIndex)
                                ListView2.Items(ListView2.Items.Count - 1).Group = ListView2.Groups(vGruppenIndex)
                            End If
                        End If
                        '***************************************** prepariere den neuen Kopfdatensatz
                        vTestDatum = Convert.ToDateTime(vDBreader.Item("DATUM"))
                        vFrei(0) = vTestDatum.ToString("ddd dd.MM.yy")
                        ListView2.Items.Add(vFrei(0))
                        vGefunden = False
                    End If
                    If Not vDBreader.Item("BEHANDLER") Is DBNull.Value Then
                        ' The Behandler number is read from the first two characters of BEHANDLER,
                        ' and a null value gives 0.
                        vTE = Val(Mid(CStr(vDBreader.Item("BEHANDLER")), 1, 2))
                    Else
                        vTE = 0
                    End If
                    '************************************** Ermittle den Behandlerindex
                    For I As Integer = 0 To 6
                        ' If no Behandler matches, vBehandlerIndex keeps the value from the
                        ' previous record, or 0 on the first.
                        If Behandler(I) = vTE Then
                            vBehandlerIndex = I
                        End If
                    Next
                    '************************ dbreader reservieren für Terminextraktion aus Termininhalt übernehmen und übertragen
                    vStartzeit = 0
                    vEndezeit = 0
                    '********************************************** extrahiere aus dem SQL den Terminfreiblock
                    For ix As Integer = 1 To 60 '******** letzter Index
                        vFeldNr = ix.ToString

                        ' The rule matches the in-memory part: T and N empty, and TD at least the
                        ' minimum duration.
                        If vDBreader.Item("T" & vFeldNr) Is DBNull.Value OrElse
                           vDBreader.Item("T" & vFeldNr) = "" Then
                            If vDBreader.Item("N" & vFeldNr) Is DBNull.Value OrElse
                               vDBreader.Item("N" & vFeldNr) = "" Then
                                If Not vDBreader.Item("TD" & vFeldNr) Is DBNull.Value AndAlso
                                  Val(vDBreader.Item("TD" & vFeldNr)) >= vMindestDauer Then
                                    If Not vDBreader.Item("TS" & vFeldNr) Is DBNull.Value AndAlso vStartzeit = 0 Then
                                        vStartzeit = Val(sLeft(vDBreader.Item("TS" & vFeldNr), 2))
                                    End If
                                    If Not vDBreader.Item("TE" & vFeldNr) Is DBNull.Value Then
                                        vEndezeit = Val(sLeft(vDBreader.Item("TE" & vFeldNr), 2))
                                    End If
                                    ' A date counts as available only when the qualifying slot has
                                    ' both TS and TE.
                                    If Not vDBreader.Item("TS" & vFeldNr) Is DBNull.Value AndAlso
                                       Not vDBreader.Item("TE" & vFeldNr) Is DBNull.Value Then vGefunden = True
                                End If
                            End If
                        End If
                        '*** bei Tagesendzeit Schleife beenden
                        If Not vDBreader.Item("TE" & vFeldNr) Is DBNull.Value AndAlso
                           vDBreader.Item("TE" & vFeldNr) = "22:00:00" Then ix = 60
                    Next
                    '*********************************************** erweitere Spalten um Zusatzinfoarial
                    For ix As Integer = 0 To 6
                        ' Seven blank subitems make sure SubItems(vBehandlerIndex + 1) exists;
                        ' they are added again for every record of the same date.
                        ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(" ")
                    Next
                    '******************************************* erweitere die Verfügbarkeitszeit
                    If vStartzeit > 0 Then
                        ' Each record writes only its own Behandler column, so the records of one
                        ' date fill different columns of the same row.
                        vFrei(vBehandlerIndex + 1) = vStartzeit.ToString("00") & "-" & vEndezeit.ToString("00")
                        ListView2.Items(ListView2.Items.Count - 1).SubItems(vBehandlerIndex + 1).Text = vFrei(vBehandlerIndex + 1)
                    End If
                    '****** Datachange der freien Spaltennummer für die Formatzuweisung der Behandlerfarbe in der Liste2 
                    ListView2.Items(ListView2.Items.Count - 1).SubItems(vBehandlerIndex + 1).Tag = vBehandlerIndex
                    ' A blocked day resets vGefunden, but a later record of the same date with a
                    ' free slot sets it back to True.
                    If Not vGrupensperrtage Is Nothing AndAlso _
                       vGrupensperrtage.Contains(vTestDatum.ToString("dd.MM.yyyy")) Then vGefunden = False
                End While
                '*** Entfernen der letztmalgen Zeile, wenn sie keinen Verfügbarkeitstermin beinhaltete
                '*** Vorgriff auf folgende Inbetriebnahme der Wochenvergleichsanzeige
                If Not vGefunden Then
                    ' The last date is finished here because the loop only finishes a row when it
                    ' sees the next date.
                    ListView2.Items(ListView2.Items.Count - 1).Remove()
                ElseIf ListView2.Items.Count > 0 Then
                    vTimedifferenz = vTestDatum - monDatum
                    vGruppenIndex = CInt(vTimedifferenz.TotalDays \ 7)
                    ListView2.Groups(vGruppenIndex).Header = vWochenText(vGruppenIndex)
                    ListView2.Items(ListView2.Items.Count - 1).Group = ListView2.Groups(vGruppenIndex)
                End If

                ' The reader and command are released on the normal path; the connection is closed
                ' only when created locally.
                vDBreader.Close()
                vCommand.Dispose()
                If gMyConnection Is Nothing Then
                    vConnection.close()
                    vConnection.dispose()
                End If
            Catch ex As Exception
                ' The TypeOf check covers failures before ExecuteReader, when vDBreader may not
                ' yet hold an open reader.
                If TypeOf vDBreader Is System.Data.IDataReader AndAlso Not vDBreader.IsClosed Then vDBreader.Close()
                If gMyConnection Is Nothing AndAlso vConnection IsNot Nothing Then vConnection.close()
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    '**************************************************** Button zur Kollissions-/Verfügbarkeitsdetailanzeige
    Private Sub ToolStripMenuItem_Aktualisieren_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Aktualisieren.Click
        ' The menu item re-runs the same full rebuild of ListView2.
        VerfuegbarkeitslisteAktualisieren()
    End Sub

End Class
