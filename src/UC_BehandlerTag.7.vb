' Handles key releases in the appointment grid of one practitioner's day column. Enter opens the
' detail dialog that matches the slot's status, Right opens a context menu, and any other key just
' selects and marks the current row. Slot data comes from TerminStatusErmitteln and, through
' KalenderIndexErmitteln, from either the WAZ calendar array or the regular one, chosen by
' WAZaktiv. Outside WAZ mode, editing needs dbLock to succeed first. Every path that does not exit
' early ends by storing markierterTermin and updating the status bar text and colour from
' vStatusMarkierung.
Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp

        ' sender is an untyped Object, so every member is late-bound. An empty grid stops here
        ' because the code below reads CurrentRow.
        If sender.RowCount = 0 Then
            Exit Sub
        End If
        ' vTastensperre is a one-shot guard: it swallows exactly one key release and then clears
        ' itself.
        If vTastensperre Then
            vTastensperre = False
            Exit Sub
        End If


        ' KGDB is indexed as (day, practitioner, calendar index, field). Field 0 is the label and
        ' field 1 is the code shown in the status bar.
        Dim KGDB
        Dim BTGDB
        If WAZaktiv Then
            KGDB = KalenderWAZ
            BTGDB = BelegteTermineWAZ
        Else
            KGDB = Kalender
            BTGDB = BelegteTermine
        End If
        ' The day index is the last character of the fourth ancestor's name, turned from one-based
        ' to zero-based. A name ending in "3" gives Val 3 and WTag 2, i.e. monDatum plus two days.
        ' A non-digit gives Val 0 and WTag -1.
        Dim WTag As Integer = Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1

        ' The practitioner index is derived the same way from the last character of this control's
        ' own name.
        Dim BehIndex As Integer = Val(sRight(Me.Name, 1)) - 1
        Dim tStatus() As String = New String(15) {}
        If e.KeyCode = Keys.Enter Then

            ' On Enter, vRowEnter takes precedence when it is set (not -1) and differs from the
            ' current row. The current cell is moved back to that row, so the status read and all
            ' later CurrentRow.Index uses refer to it.
            If sender.CurrentRow.Index <> vRowEnter AndAlso vRowEnter > -1 Then
                sender.CurrentCell = sender.rows(vRowEnter).Cells(0)
                tStatus = TerminStatusErmitteln(WTag, BehIndex, vRowEnter) 'Status abrufen
            Else
                tStatus = TerminStatusErmitteln(WTag, BehIndex, sender.CurrentRow.Index)
            End If
        Else
            tStatus = TerminStatusErmitteln(WTag, BehIndex, sender.CurrentRow.Index)
        End If


        If e.KeyCode = Keys.Enter Then

            ' In regular mode the lock must be held before Enter can edit anything. The refusal
            ' message shows the slot as tStatus(15) plus tStatus(3) minutes, e.g. "10:00" and 30
            ' gives "10:00 - 10:30".
            If Not WAZaktiv AndAlso Not dbLock("", "", -1) Then

                Dim Msg As String = "Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren."
                Msg += vbCrLf + vbCrLf + Kalenderblatt.lblStatus_Termin.Text
                Msg += vbCrLf & "Datum, Behandler: " & monDatum.AddDays(WTag).ToString("ddd dd.MM.yyyy") & ", " & Matchcode(Behandler(BehIndex)) & vbCrLf & "Zeit: " & tStatus(15) & " - " & Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm")
                MessageBox.Show(Msg, "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If
            ' Status "0" opens the free-time dialog. On OK, the slot's start and computed end are
            ' passed to TerminDialog_VERFUEGBAR.
            If tStatus(0) = "0" Then
                If WAZaktiv Then
                    ' In WAZ mode the label shows only the weekday name; regular mode shows the
                    ' full date. The same pattern appears in every dialog caption below.
                    Form_TerminDetailsFreizeit.lbl_Text.Text = monDatum.AddDays(WTag).ToString("dddd") & "," & Matchcode(Behandler(BehIndex)) & vbCrLf & tStatus(15) & " - " & Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm")
                    Form_TerminDetailsFreizeit.ShowDialog()
                    If Form_TerminDetailsFreizeit.DialogResult = DialogResult.OK Then
                        TerminDialog_VERFUEGBAR(WTag, BehIndex, sender.CurrentRow.Index, tStatus(15), Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm"))
                    End If
                Else

                    Form_TerminDetailsFreizeit.lbl_Text.Text = monDatum.AddDays(WTag).ToString("ddd dd.MM.yyyy") & "," & Matchcode(Behandler(BehIndex)) & vbCrLf & tStatus(15) & " - " & Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm")
                    ' dbLock is asked again here. Its refusal message only appears if the lock
                    ' fails now after succeeding at the check above.
                    If dbLock("", "", -1) Then

                        Form_TerminDetailsFreizeit.ShowDialog()

                        If Form_TerminDetailsFreizeit.DialogResult = DialogResult.OK Then
                            TerminDialog_VERFUEGBAR(WTag, BehIndex, sender.CurrentRow.Index, tStatus(15), Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm"))
                        End If
                    Else
                        MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren.", "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If

            ElseIf tStatus(0) = "1" Then
                ' Status "1" shows the start tStatus(2), the end at start plus tStatus(12)
                ' minutes, and in brackets a window from start minus tStatus(8) to start plus
                ' tStatus(9). With 09:00, 20, 15 and 30 this gives "09:00 - 09:20" and "(08:45 -
                ' 09:30)".
                If WAZaktiv Then
                    Form_TerminDetailsVerfuegbar.lbl_Text.Text = monDatum.AddDays(WTag).ToString("dddd") & "," & Matchcode(Behandler(BehIndex)) & vbCrLf & tStatus(2) & " - " & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(12))).ToString("HH:mm") & vbCrLf & "(" & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(8)) * -1).ToString("HH:mm") & " - " & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(9))).ToString("HH:mm") & ")"
                Else
                    Form_TerminDetailsVerfuegbar.lbl_Text.Text = monDatum.AddDays(WTag).ToString("ddd dd.MM.yyyy") & "," & Matchcode(Behandler(BehIndex)) & vbCrLf & tStatus(2) & " - " & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(12))).ToString("HH:mm") & vbCrLf & "(" & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(8)) * -1).ToString("HH:mm") & " - " & Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(9))).ToString("HH:mm") & ")"
                    ' The result of this lock call is not checked; the dialog opens either way.
                    dbLock("", "", -1)
                End If

                ' The dialog result selects the follow-up: OK opens the appointment sequence form,
                ' No goes to FAHRT, Retry to SONSTIGES, Ignore to FREI. Any other result does
                ' nothing.
                Form_TerminDetailsVerfuegbar.ShowDialog()

                If Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.OK Then
                    'nach Bearbeitung des Termins einen Vorschlag für die Anschlusstermine durch die Terminfolge prüfen und Vorschläge unterbreiten
                    frm_Terminfolge.Show()
                    frm_Terminfolge.Terminfolge_Vorschlagslisten_initialisieren()   ' Load makes them only at the first Show
                    ' Setting TopMost true and then false brings the sequence form to the front
                    ' without keeping it above other windows.
                    frm_Terminfolge.TopMost = True
                    frm_Terminfolge.TopMost = False

                ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.No Then
                    ' Unlike the other branches, the end time here is start plus
                    ' vTerminstatusString(5) minutes instead of tStatus(12).
                    TerminDialog_FAHRT(WTag, BehIndex, sender.CurrentRow.Index, tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(vTerminstatusString(5))).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(9))).ToString("HH:mm"))

                ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.Retry Then
                    TerminDialog_SONSTIGES(WTag, BehIndex, sender.CurrentRow.Index, tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(12))).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(9))).ToString("HH:mm"))
                ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.Ignore Then
                    TerminDialog_FREI(WTag, BehIndex, sender.CurrentRow.Index, tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(12))).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(Val(tStatus(9))).ToString("HH:mm"))

                End If
            ElseIf tStatus(0) = "9" Then

                ' Status "9" is a group appointment. ZeitgrenzenSetzen receives the lower bound,
                ' upper bound, start and end as "HH:mm" strings.
                Form_TerminDetailsGruppe.ZeitgrenzenSetzen(Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))


                ' For the first calendar entry of the day (index 0), the lower bound is widened.
                ' It becomes 05:00 when vTagesbeginn(0) is set, else 06:00 when vTagesbeginn(1) is
                ' set and TS is later than 06:00.
                If KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index) = 0 Then
                    If vTagesbeginn(0) Then
                        Form_TerminDetailsGruppe.ZeitgrenzenSetzen("05:00", Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))
                    Else
                        ' The times are compared as zero-padded 24-hour strings, so text order
                        ' equals time order ("06:00" < "07:15"). And evaluates both sides.
                        If vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                            Form_TerminDetailsGruppe.ZeitgrenzenSetzen("06:00", Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))
                        End If
                    End If
                End If


                ' KalenderIndexErmitteln maps the grid row to the calendar index. It is called
                ' again for each field read.
                Form_TerminDetailsGruppe.Bezeichnung.Text = KGDB(WTag, BehIndex, KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 0)
                Form_TerminDetailsGruppe.Rezeptcode.Text = KGDB(WTag, BehIndex, KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 1) '--> VFGIndex / Rezeptcode
                ' The course ID is the code with every occurrence of vTerminstatusString(2)
                ' removed, then read by Val, which stops at the first non-numeric character.
                Dim TerminID As Integer = Val(Replace(Form_TerminDetailsGruppe.Rezeptcode.Text, vTerminstatusString(2), ""))
                Form_TerminDetailsGruppe.Wochentag = WTag
                Form_TerminDetailsGruppe.KursID = TerminID
                Form_TerminDetailsGruppe.BehandlerIndex = BehIndex
                Form_TerminDetailsGruppe.ShowDialog()
                ' The calendar sheet is refreshed after the dialog closes, whatever its result.
                Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick() '--> Kalenderblatt aktualisieren

            Else
                ' Any status other than "0", "1" or "9" is treated as a single appointment, with
                ' the same bounds logic as the group branch.
                Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen(Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))

                If KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index) = 0 Then
                    If vTagesbeginn(0) Then
                        Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen("05:00", Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))
                    Else
                        If vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                            Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen("06:00", Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(9))).ToString("HH:mm"), tStatus(2), Convert.ToDateTime(tStatus(2)).AddMinutes(CDbl(tStatus(12))).ToString("HH:mm"))
                        End If
                    End If
                End If

                Form_TerminDetailsEinzeltermin.Bezeichnung.Text = KGDB(WTag, BehIndex, KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 0)
                Form_TerminDetailsEinzeltermin.Rezeptcode.Text = KGDB(WTag, BehIndex, KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 1) '--> VFGIndex / Rezeptcode
                Form_TerminDetailsEinzeltermin.Wochentag = WTag
                Form_TerminDetailsEinzeltermin.BehandlerIndex = BehIndex
                If WAZaktiv Then
                    Form_TerminDetailsEinzeltermin.Text = "Details - Einzeltermin [" & monDatum.AddDays(WTag).ToString("dddd") & "] [" & Matchcode(Behandler(BehIndex)) & "]"
                Else
                    Form_TerminDetailsEinzeltermin.Text = "Details - Einzeltermin [" & monDatum.AddDays(WTag).ToString("ddd dd.MM.yyyy") & "] [" & Matchcode(Behandler(BehIndex)) & "]"
                End If
                Form_TerminDetailsEinzeltermin.ShowDialog()

                Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick() '--> Kalenderblatt aktualisieren

            End If
        ElseIf e.KeyCode = Keys.Right Then

            ' Right arrow needs the same lock as Enter in regular mode before any menu opens.
            If Not WAZaktiv AndAlso Not dbLock("", "", -1) Then

                Dim Msg As String = "Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren."
                Msg += vbCrLf + vbCrLf + Kalenderblatt.lblStatus_Termin.Text
                Msg += vbCrLf & "Datum, Behandler: " & monDatum.AddDays(WTag).ToString("ddd dd.MM.yyyy") & ", " & Matchcode(Behandler(BehIndex)) & vbCrLf & "Zeit: " & tStatus(15) & " - " & Convert.ToDateTime(tStatus(15)).AddMinutes(Val(tStatus(3))).ToString("HH:mm")
                MessageBox.Show(Msg, "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            ' Below 2, nothing is marked for pasting, so the normal appointment menu is prepared.
            ' Otherwise ContextMenu2 handles the marked state.
            If vStatusMarkierung < 2 Then
                ContextMenu_TerminKopieren.Enabled = True
                ContextMenu_Zusammenfassen.Enabled = True
                ' Userlevel(3) gates moving appointments in both menus. Userlevel(6) decides
                ' whether merging is visible at all.
                ContextMenu_TerminVerschieben.Enabled = Form5_Anmelden.Userlevel(3)
                Kalenderblatt.TerminVerschiebenToolStripMenuItem.Enabled = Form5_Anmelden.Userlevel(3)
                ContextMenu_TerminKopieren.Visible = True
                ContextMenu_Zusammenfassen.Visible = Form5_Anmelden.Userlevel(6)
                ContextMenu_TerminVerschieben.Visible = Form5_Anmelden.Userlevel(3)
                ' If any selected row's code ends with vTerminstatusString(2), copy and merge are
                ' disabled and hidden. A missing code yields Nothing through ?., which the
                ' condition treats as False.
                For i = 1 To sender.Rows.Count
                    If sender.Rows(i - 1).Selected AndAlso KGDB(WTag, BehIndex, KalenderIndexErmitteln(WTag, BehIndex, i - 1), 1)?.EndsWith(vTerminstatusString(2)) Then '--> nur Termine darf der Kontextmenüoption Kopieren zugänglich sein.
                        ContextMenu_TerminKopieren.Enabled = False
                        ContextMenu_Zusammenfassen.Enabled = False
                        ContextMenu_TerminKopieren.Visible = False
                        ContextMenu_Zusammenfassen.Visible = False
                    End If
                Next

                ' Early-appointment insertion needs Userlevel(3) and no vTagesbeginn(2). It also
                ' needs either mode 0 with the first row not starting at "05:00", or mode 1 with
                ' the first row after "06:00". A first row of "06:30" under mode 1 enables it.
                ToolStripMenuItem_Fruehtermin.Enabled = ((Form5_Anmelden.Userlevel(3)) And Not vTagesbeginn(2)) And ((vTagesbeginn(0) And sLeft(DataGridView1.Rows(0).Cells(0).Value, 5) <> "05:00") Or (vTagesbeginn(1) And sLeft(DataGridView1.Rows(0).Cells(0).Value, 5) > "06:00"))


                ' The menu is shown first and then moved to the screen position of the current
                ' row's first cell.
                ContextMenu.Show()
                ContextMenu.Location = sender.PointToScreen(sender.GetCellDisplayRectangle(0, sender.CurrentCellAddress.Y, False).Location)

            Else
                sender.currentrow().Selected = True
                ' This branch uses a lock keyed by practitioner and date. It opens only when the
                ' reservation list is not in use, and records the row in markierterTermin and
                ' vRowDGV for the menu's handlers.
                If WAZaktiv OrElse (dbLock(BehIndex.ToString, monDatum.AddDays(WTag).ToString("dd.MM.yyyy"), -1) AndAlso vVormerklistenverwendung = False) Then
                    markierterTermin = {WTag, BehIndex, sender.CurrentRow.Index}
                    vRowDGV = sender.CurrentRow.Index
                    ContextMenu2.Show()
                    ContextMenu2.Location = sender.PointToScreen(sender.GetCellDisplayRectangle(0, sender.CurrentCellAddress.Y, False).Location)
                ElseIf WAZaktiv = False Then
                    MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren.", "Kontextmenü gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Else
            ' Any other key (e.g. Up/Down) just selects and marks the row the grid moved to.
            sender.currentrow().Selected = True
            markierterTermin = {WTag, BehIndex, sender.CurrentRow.Index}
        End If

        'markierten Termin setzen
        markierterTermin = {WTag, BehIndex, sender.CurrentRow.Index}

        ' The status text shows the label and code of the current row, read through the
        ' markierterTermin that was just set.
        Kalenderblatt.lblStatus_Termin.Text = "Termindetails: " & KGDB(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 0) & " | " & KGDB(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(WTag, BehIndex, sender.CurrentRow.Index), 1)
        ' A pending paste (2 = green, 3 = yellow) enables the insert item and tints the status
        ' strip. Any other value disables it and restores the default colour.
        If vStatusMarkierung = 2 Then
            Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
            Kalenderblatt.StatusStrip1.BackColor = Color.LightGreen
        ElseIf vStatusMarkierung = 3 Then
            Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
            Kalenderblatt.StatusStrip1.BackColor = Color.Yellow
        Else
            Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = False
            Kalenderblatt.StatusStrip1.BackColor = DefaultBackColor
        End If

    End Sub

End Class
