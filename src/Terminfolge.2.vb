' Builds the list of suggested appointment times for the marked practitioner and day, and manages
' the sequence of collected appointments shown in ListView1.
' Terminfolge_Vorschlagslisten_initialisieren reads the free rows of the selected calendar column
' and fills DataGridView1 with possible start times. It runs on load, whenever a travel checkbox
' changes, and on text edits once vIsLoaded is set. ListView1 and the array TerminfolgeListe are
' kept in step: row 0 of the array is never filled from the list, and rows 1 onward mirror the
' list items. Time strings are zero-padded "HH:mm:ss", so their string comparisons order them
' correctly.
Option Compare Text
Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    Public Sub Terminfolge_Vorschlagslisten_initialisieren()

        Try

            Dim einkommendeTerminuhrzeit As String                                  'Die eingehende Startzeit des replanenden Stammtermin
            Dim Stammtermin_Terminende As String
            Dim Stammtermin_Endzeit_Der_Vorhergehenden_Zeile As String
            Dim Nachfolgetermin_Terminbeginn As Date
            ' Correction minutes for travel before and after the gap; Double results assigned here
            ' are rounded to whole minutes.
            Dim Anfahrtszeit_korrigiert_True As Short
            Dim Abfahrtszeit_korrigiert_True As Short
            ' Index 0 is set when the gap start was pulled back against the previous row, index 1
            ' when the gap end was pushed out against the next row.
            Dim AnAbfahrt_bearbeitet(1) As Boolean
            Dim SpaltenabstandString As String
            Dim AnzahlEinträge As Short
            ' Travel minutes count only while their box is ticked.
            Dim vAnfahrt As Decimal = If(CheckBox_Anfahrt.Checked, NumericUpDown_AnfahrtDauer.Value, 0)
            Dim vAbfahrt As Decimal = If(CheckBox_Abfahrt.Checked, NumericUpDown_AbfahrtDauer.Value, 0)




            'workingCalTable' Workingset aus der Haupttabelle "Kalender" für die entsprechende WAZ Ausrichtung
            'workingBelegtArray ' Workingset aus der Haupttabelle "BelegteTermine" für die WAZ Ausrichtung

            Dim workingCalTable As Object
            Dim workingBelegtArray As Object

            If WAZaktiv Then
                workingCalTable = KalenderWAZ
                workingBelegtArray = BelegteTermineWAZ
            Else
                workingCalTable = Kalender
                workingBelegtArray = BelegteTermine
            End If

            ' _________________________________________________________________________
            ' Initialisierung des DataGridView (DGV) welches als Anzeigefläche für die Terminvorschläge dient
            DataGridView1.Rows.Clear()                                                  'entleeren des DGV zum Neubefüllen

            ' Abfangen eines Modewechsels auf der gesamten Oberfläche, wenn der die Behandeler spalte eingeblendet wird
            ' In diesem Fall muß das scrap_Fühungsfeld geleert werden 
            If WAZaktiv = lastModeWAZ Or markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then

                ' Spaltenüberschrift
                If WAZaktiv Then
                    ' In WAZ mode the header shows the weekday name of Datum_Org; otherwise it
                    ' shows Datum_Org as stored.
                    DataGridView1.TopLeftHeaderCell.Value = Matchcode(Behandler(7)) & vbCrLf & Convert.ToDateTime(Kalenderblatt.UserControl3_Editierfeld1.Datum_Org).ToString("dddd")

                Else
                    DataGridView1.TopLeftHeaderCell.Value = Matchcode(Behandler(7)) & vbCrLf & Kalenderblatt.UserControl3_Editierfeld1.Datum_Org
                End If

                Dim vVonZeile As Integer                                                                                                '"Stammtermin" Gruppierung - Allerster Zeilenindex des Stammtermin 
                vVonZeile = -1




                If markierterTermin(0) >= 0 And markierterTermin(1) >= 0 Then
                    ' The occupied-row count of the marked day and practitioner, minus one, is the
                    ' last row index the loop visits.
                    vVonZeile = workingBelegtArray(markierterTermin(0), markierterTermin(1)) - 1
                End If
                For i = 0 To vVonZeile
                    ' A row counts as a free gap only when columns 0 and 1 are both blank. Column
                    ' 2 is then read as the gap start, column 4 as the gap end, and column 3 as a
                    ' minute count through Val.
                    If Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i, 0)) = "" And Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i, 1)) = "" Then
                        einkommendeTerminuhrzeit = Kalenderblatt.UserControl3_Editierfeld1.Datum_Org
                        Dim Stammtermin_Startzeit As String = workingCalTable(markierterTermin(0), markierterTermin(1), i, 2)
                        Dim soos As Integer = Val(workingCalTable(markierterTermin(0), markierterTermin(1), i, 3))
                        Dim Stammtermin_PatientenName As String = workingCalTable(markierterTermin(0), markierterTermin(1), i, 4)
                        Dim Stammtermin_Behandler = Behandler(7)
                        Dim Stammtermin_Takt = Takt(markierterTermin(1))

                        TerminStart_Behandler.Text = Matchcode(Behandler(7))
                        TerminStart_BehandlerIndex.Text = markierterTermin(1).ToString

                        '_______________ Anfahrtszeit_______________________________
                        ' Verlegung des Starttermines um die Anfahrtszeit nach vorne.

                        Stammtermin_Endzeit_Der_Vorhergehenden_Zeile = workingCalTable(markierterTermin(0), markierterTermin(1), i, 2)
                        ' Converting a time-only string gives today's date at that time.
                        ' Formatting back with "HH:mm:ss" drops the date, so a shift past midnight
                        ' wraps, for example 23:50 plus 15 gives "00:05:00".
                        Dim Stammtermin_Anfahrtstermin_Endzeit As Date = Convert.ToDateTime(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile)

                        Stammtermin_Anfahrtstermin_Endzeit = Stammtermin_Anfahrtstermin_Endzeit.AddMinutes(vAnfahrt)

                        Stammtermin_Endzeit_Der_Vorhergehenden_Zeile = Stammtermin_Anfahrtstermin_Endzeit.ToString("HH:mm:ss")

                        '_______________ ENDE Anfahrtszeit_______________________________ 

                        'Fall, wo es nicht der erste Durchgang ist
                        If i > 0 _
                            AndAlso (Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i - 1, 0)) = vTerminstatusString(4) _
                            And vTerminstatusString(3) = Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i - 1, 1))) Then

                            ' This applies when the previous row carries status strings 4 and 3.
                            ' The two branches subtract min(vAnfahrt, previous column 3) from the
                            ' already shifted start. With vAnfahrt 15 and previous 10, the
                            ' correction is 5, which becomes -10, so the start is gap start +5.
                            ' With previous 20, it is -5, which becomes -15, so the start is the
                            ' original gap start.
                            Anfahrtszeit_korrigiert_True = CDbl(vAnfahrt) - Val(workingCalTable(markierterTermin(0), markierterTermin(1), i - 1, 3))
                            If Anfahrtszeit_korrigiert_True < 0 Then
                                Anfahrtszeit_korrigiert_True = vAnfahrt * -1       'Anfahrtszeit ist zwar geändert, der Voeheringetermin ist gelöscht
                            Else
                                Anfahrtszeit_korrigiert_True = Anfahrtszeit_korrigiert_True - vAnfahrt
                            End If

                            Nachfolgetermin_Terminbeginn = Convert.ToDateTime(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile).AddMinutes(Anfahrtszeit_korrigiert_True)

                            Stammtermin_Endzeit_Der_Vorhergehenden_Zeile = Nachfolgetermin_Terminbeginn.ToString("HH:mm:ss")
                            AnAbfahrt_bearbeitet(0) = True
                        End If

                        Stammtermin_Terminende = workingCalTable(markierterTermin(0), markierterTermin(1), i, 4)
                        Dim Stammtermin_Terminende_Datum = Convert.ToDateTime(Stammtermin_Terminende)


                        ' The gap end is pulled back by the departure travel time before the bound
                        ' and the neighbour check.
                        Stammtermin_Terminende_Datum = Stammtermin_Terminende_Datum.AddMinutes(vAbfahrt * -1)

                        Stammtermin_Terminende = Stammtermin_Terminende_Datum.ToString("HH:mm:ss")

                        'Abbrechner verhindern
                        If Stammtermin_Terminende > "22:00:00" Then
                            ' The cap keeps the end at or before 22:00:00. The string comparison
                            ' is valid because both sides are zero-padded 24-hour times.
                            Stammtermin_Terminende = "22:00:00"
                        End If

                        Abfahrtszeit_korrigiert_True = 0

                        'Prüfung, ob die Anfahrtszeit = Abfahrtszeit und vorher/nachher eine Patientenbehandlung reinspielt 

                        If i < 59 And Stammtermin_Terminende < "22:00:00" _
                            AndAlso (Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i + 1, 0)) = vTerminstatusString(4) _
                            And vTerminstatusString(3) = Trim(workingCalTable(markierterTermin(0), markierterTermin(1), i + 1, 1))) Then

                            ' The i < 59 guard keeps row i+1 within index 59. The check applies
                            ' when the next row carries status strings 4 and 3. The branches add
                            ' back min(vAbfahrt, next column 3). With vAbfahrt 15 and next 10, the
                            ' correction is 5, which becomes 10. With next 20, it is -5, which
                            ' becomes 15. After the cap, 22:00:00 itself skips this step.
                            Abfahrtszeit_korrigiert_True = CDbl(vAbfahrt) - Val(workingCalTable(markierterTermin(0), markierterTermin(1), i + 1, 3))
                            If Abfahrtszeit_korrigiert_True < 0 Then
                                Abfahrtszeit_korrigiert_True = vAbfahrt
                            Else
                                Abfahrtszeit_korrigiert_True = vAbfahrt - Abfahrtszeit_korrigiert_True
                            End If

                            Dim Stammtermin_Abfahrtstermin_Endzeit As Date = Convert.ToDateTime(Stammtermin_Terminende)

                            Stammtermin_Abfahrtstermin_Endzeit = Stammtermin_Abfahrtstermin_Endzeit.AddMinutes(Abfahrtszeit_korrigiert_True)

                            Stammtermin_Terminende = Stammtermin_Abfahrtstermin_Endzeit.ToString("HH:mm:ss")
                            AnAbfahrt_bearbeitet(1) = True

                        End If
                        '________________________ ENDE Abfahrtszeit _____________________________

                        Dim Stammtermin_Terminende_Dauer As Date = Convert.ToDateTime(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile)
                        ' Suggestions are made only when at least one appointment of length
                        ' NumericUpDown_TD fits between the corrected start and end.
                        If Stammtermin_Terminende_Dauer.AddMinutes(NumericUpDown_TD.Value) <= Convert.ToDateTime(Stammtermin_Terminende) Then
                            ' Count of start times spaced by the practitioner's Takt. For a gap
                            ' from 08:00 to 09:10 with TD 30 and Takt 15, (70 - 30) \ 15 + 1 = 3.
                            ' CLng rounds the minute difference before the integer division.
                            AnzahlEinträge = CLng((Convert.ToDateTime(Stammtermin_Terminende) - Convert.ToDateTime(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile)).TotalMinutes - NumericUpDown_TD.Value) \ Takt(markierterTermin(1)) + 1
                            ' Row header text shows the whole corrected gap, e.g. "08:00 - 09:10".
                            SpaltenabstandString = sLeft(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile, 5) & " - " & Convert.ToDateTime(Stammtermin_Terminende).ToString("HH:mm")
                            For j = 0 To AnzahlEinträge - 1
                                'Einträge tatsächlich erstellen
                                '-j fängt ganz unten an zu nummerieren
                                Dim Termin_Startzeit = Convert.ToDateTime(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile).AddMinutes(j * Takt(markierterTermin(1))).ToString("HH:mm")
                                ' Column 0 counts start times up from the gap start, while this
                                ' column counts them back from the gap end. In the 08:00 to 09:10
                                ' example, column 0 gets 08:00, 08:15 and 08:30, and this column
                                ' gets 08:10, 08:25 and 08:40, so the last one ends exactly at
                                ' 09:10.
                                Dim Termin_Endzeit = Convert.ToDateTime(Stammtermin_Terminende).AddMinutes(CDec(((AnzahlEinträge - j - 1) * Takt(markierterTermin(1))) * -1) - NumericUpDown_TD.Value).ToString("HH:mm")
                                ' Shows the range in which a start is possible, gap start to gap
                                ' end minus TD, e.g. "08:00-08:40".
                                Dim Termin_Termindauer = sLeft(Stammtermin_Endzeit_Der_Vorhergehenden_Zeile, 5) & "-" & Convert.ToDateTime(Stammtermin_Terminende).AddMinutes(NumericUpDown_TD.Value * -1).ToString("HH:mm")

                                DataGridView1.Rows.Add(Termin_Startzeit, ">", Termin_Endzeit, ">", Termin_Termindauer)

                                'Kurze Zeilenbeschriftung nach Stammtermin ähnlich dem Kalenderblatt
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).HeaderCell.Value = SpaltenabstandString

                                'Jetzt kommen die Dauertermie als Farbfliese ins Bild
                                If (DauerterminKollissionCheck(Convert.ToDateTime(einkommendeTerminuhrzeit), markierterTermin(1), Editierpanel_T_Neu.Text, DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value & ":00", NumericUpDown_TD.Value, vAnfahrt, vAbfahrt) = True) Then
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Style.BackColor = Color.Orange
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).ToolTipText = "Kollission mit bisher nicht eingetragenen Dauertermin"
                                End If
                                If (DauerterminKollissionCheck(Convert.ToDateTime(einkommendeTerminuhrzeit), markierterTermin(1), Editierpanel_T_Neu.Text, DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value & ":00", NumericUpDown_TD.Value, vAnfahrt, vAbfahrt) = True) Then
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Style.BackColor = Color.Orange
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).ToolTipText = "Kollission mit bisher nicht eingetragenen Dauertermin"
                                End If
                            Next j
                        End If
                    End If

                    Dim AnzahlListenzeilen As Short = DataGridView1.Rows.Count
                Next i  '-Schleife - Herangehen an die nächste Tabellenzelle ind der Matrix
            Else
                ' Without a valid marker after a mode change, only the practitioner's match code
                ' is shown and the grid stays empty.
                DataGridView1.TopLeftHeaderCell.Value = Matchcode(Behandler(7))
            End If


        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Friend Sub Terminfolge_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Editierpanel_T_Neu_TextChanged does nothing until this flag is set.
            vIsLoaded = True

            'Damit im Terminfolgesystem jeder Termin einzeln nach Kollisionen durchsucht werden kann, holt sich das aufrufende Kalenderblatt
            'sämtliche aufbereitete Informationen.

            ' (Initialisiert die Vorschlagslisten)

            If WAZaktiv <> lastModeWAZ Or markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
                Call Terminfolge_Vorschlagslisten_initialisieren()
            End If

            ListView1.Items.Clear()

            ' Row 0 of TerminfolgeListe is skipped. Column 0 becomes the item text and columns 1
            ' to 10 become subitems, matching the 11 columns written back by
            ' Liste_SortierenUndSichern.
            For i = 1 To TerminfolgeListe.GetLength(0) - 1
                ListView1.Items.Add(TerminfolgeListe(i, 0))
                For j = 1 To 10
                    ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(TerminfolgeListe(i, j))
                Next j

            Next i

            ' The grouping button needs both the user level flag 20 and the grouping setting.
            Button_NameGruppe.Enabled = Form5_Anmelden.Userlevel(20) And vGruppenVerwenden   'Button zur Benennung der Vorschläge als zusammenhängend/Gruppe
            ' Once any collected entry exists, name and patient fields are locked so all entries
            ' stay tied to the same patient.
            If TerminfolgeListe.GetLength(0) > 1 Then
                Eingabefelder_sperren()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of Eingabefelder_freigeben; the delete handlers call that one once
    ''' TerminfolgeListe is back to row 0 only.
    ''' </summary>
    Private Sub Eingabefelder_sperren()
        Try
            Editierpanel_T_Neu.ReadOnly = True
            Editierpanel_N_Neu.ReadOnly = True
            ButtonNamenSuchen.Enabled = False
            Button_NameAusKalenderblatt.Enabled = False
            Button_NameGruppe.Enabled = False
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Eingabefelder_freigeben()
        Try
            Editierpanel_T_Neu.ReadOnly = False
            Editierpanel_N_Neu.ReadOnly = False
            ButtonNamenSuchen.Enabled = True
            Button_NameAusKalenderblatt.Enabled = True
            ' Re-evaluates the permission instead of just enabling, so unlocking never grants the
            ' group button to a user without level 20.
            Button_NameGruppe.Enabled = Form5_Anmelden.Userlevel(20) And vGruppenVerwenden   'Button zur Benennung der Vorschläge als zusammenhängend/Gruppe
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TerminfolgeListe from the current ListView order and renumbers the items. It must
    ''' run after every change to the list, because Terminfolge_Load refills the list only from this
    ''' array.
    ''' </summary>
    Friend Sub Liste_SortierenUndSichern()

        Try
            'alten Listenstand wieder sichern
            ReDim TerminfolgeListe(ListView1.Items.Count, 10)
            For i = 1 To ListView1.Items.Count
                ' Subitem 1 holds the 1-based position and is rewritten on every save, so
                ' numbering closes up after deletions.
                ListView1.Items(i - 1).SubItems(1).Text = i.ToString

                ' Subitem 6 is parsed as a byte index into Behandler. A non-numeric value or one
                ' above 255 throws, and the remaining rows of the new array then stay empty.
                If Matchcode(Behandler(Convert.ToByte(ListView1.Items(i - 1).SubItems(6).Text))) <> ListView1.Items(i - 1).SubItems(4).Text Then
                    If ListView1.Items(i - 1).SubItems(5).Text <> "offen" AndAlso ListView1.Items(i - 1).SubItems(5).Text <> "gebucht" AndAlso ListView1.Items(i - 1).SubItems(5).Text = "FEHLER" Then
                    End If
                ElseIf ListView1.Items(i - 1).SubItems(5).Text <> "offen / nicht aktiv" AndAlso ListView1.Items(i - 1).SubItems(5).Text <> "gebucht / nicht aktiv" Then
                    If ListView1.Items(i - 1).SubItems(5).Text <> "FEHLER / nicht aktiv" Then
                    End If
                End If

                ' All 11 columns are copied as text.
                For s = 0 To 10
                    TerminfolgeListe(i, s) = ListView1.Items(i - 1).SubItems(s).Text

                Next s
            Next i
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button_Loeschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Loeschen.Click
        Try

            Dim alleOffen = True
            ' Runs backwards so removing an item does not shift the indices still to be visited.
            For i = ListView1.Items.Count - 1 To 0 Step -1

                If ListView1.Items(i).Selected = True Then

                    ListView1.Items(i).Remove()
                    ' The array is rebuilt after each single removal, so it always matches the
                    ' list even if a later step throws.
                    Liste_SortierenUndSichern()
                    If TerminfolgeListe.GetLength(0) <= 1 Then  'der Nullte Eintrag in der Liste spiegelt den Bestand beim Kunden wider.
                        Eingabefelder_freigeben()
                    End If

                ElseIf ListView1.Items(i).SubItems(5).Text <> "bestand" Then
                    alleOffen = False
                End If
            Next i

            If alleOffen Then
                Button_Buchen.Visible = False
            Else
                Button_Buchen.Visible = True
            End If


            If alleOffen And ListView1.Items.Count > 0 Then
                Button_BestandZuweisen.Visible = True
            Else
                Button_BestandZuweisen.Visible = False
            End If

            dbLock("", "", -1)  'Sperrung zurücksetzen

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try


    End Sub

    Private Sub CheckBox_Anfahrt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Anfahrt.CheckedChanged
        Try
            ' The travel checkboxes feed vAnfahrt and vAbfahrt, so the grid is rebuilt whenever
            ' the marker is complete.
            If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
                Call Terminfolge_Vorschlagslisten_initialisieren()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub CheckBox_Abfahrt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Abfahrt.CheckedChanged
        Try
            ' Same rebuild as for the arrival checkbox, here for the departure time.
            If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
                Call Terminfolge_Vorschlagslisten_initialisieren()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub Editierpanel_T_Neu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Editierpanel_T_Neu.TextChanged
        If vIsLoaded Then
            Try

                ' Patient data is refreshed first. The grid is then rebuilt because the collision
                ' check receives this text, and finally the assistant control gets both field
                ' texts.
                PatientenStammdatenAktualisieren()
                If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
                    Call Terminfolge_Vorschlagslisten_initialisieren()
                End If


                UC_Assistent1.Aktualisieren(Editierpanel_T_Neu.Text, Editierpanel_N_Neu.Text)


            Catch ex As Exception
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If
    End Sub

    Private Sub Button5_Ende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5_Ende.Click
        ' The form is only hidden, so its list and TerminfolgeListe survive until it is shown
        ' again.
        frm_TerminfolgeAktiv = False
        Me.Hide()
    End Sub

    Private Sub ButtonListeLoeschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonListeLoeschen.Click
        Try

            ' Items are removed one at a time with a save after each. After the last removal
            ' TerminfolgeListe has only row 0, so the fields are unlocked and the assign button is
            ' hidden.
            For i = ListView1.Items.Count - 1 To 0 Step -1


                ListView1.Items(i).Remove()
                Liste_SortierenUndSichern()
                If TerminfolgeListe.GetLength(0) <= 1 Then  'der Nullte Eintrag in der Liste spiegelt den Bestand beim Kunden wider.
                    Eingabefelder_freigeben()
                    Button_BestandZuweisen.Visible = False
                End If


            Next i
            ' With the list empty there is nothing left to book.
            Button_Buchen.Visible = False
            dbLock("", "", -1)  'Sperrung zurücksetzen
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub


End Class
