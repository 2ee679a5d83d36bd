' Handles a double-click on a row of a behandler's day grid and opens the details dialog that
' matches the clicked slot: free time, available, group or single appointment. The day and
' behandler indexes come from the names of surrounding controls. TerminStatusErmitteln supplies
' the slot's status fields, and the dialogs' time bounds are computed from them. Outside WAZ mode
' a database lock is taken via dbLock first, and the handler stops with a message if that fails.
' In WAZ mode it reads the WAZ calendar arrays and shows weekday names instead of dates. After the
' available, group and single dialogs, the calendar sheet is refreshed by clicking its
' Aktualisieren menu item.
Option Compare Text
Partial Public Class UC_BehandlerTag
    Inherits UserControl

    ''' <summary>
    ''' Member access through sender, which is typed Object, is late-bound and relies on Option
    ''' Strict being off; sender is DataGridView1 itself, so sender.CurrentRow is the double-clicked
    ''' row.
    ''' </summary>
    Private Async Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' The day offset comes from the last character of the name of the control five parents
        ' above the grid, and the behandler index from the last character of the grid's direct
        ' parent. Both are made zero-based, so a name ending in "3" gives index 2, and only a
        ' single trailing character is read.
        Dim BEHANDLERTAG As Integer = Val(sRight(sender.Parent.Parent.Parent.Parent.Parent.Name, 1)) - 1
        Dim BehandlerNr As Integer = Val(sRight(sender.Parent.Name, 1)) - 1
        ' In TAGdaten, element 0 selects the branch below. Element 2 (or 15 for free time) is a
        ' start time as "HH:mm", and elements 3, 8, 9 and 12 are minute counts added to or
        ' subtracted from it.
        Dim TAGdaten As String() = TerminStatusErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index)
        vTastensperre = False

        ' Both selections are typed Object, so KalenderAuswahl(day, behandler, index, field) below
        ' is a late-bound array access on whichever calendar matches the mode.
        Dim KalenderAuswahl As Object
        Dim BelegteTermineAuswahl As Object
        If WAZaktiv Then
            KalenderAuswahl = KalenderWAZ
            BelegteTermineAuswahl = BelegteTermineWAZ
        Else
            KalenderAuswahl = Kalender
            BelegteTermineAuswahl = BelegteTermine
        End If

        If Not WAZaktiv Then 'SQL Lock nur beim Hauptbehandler
            ' When the lock cannot be taken, the handler returns before any dialog opens, so none
            ' of the branches below run for that day.
            If Not dbLock() Then
                Dim txt As String = "Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren."
                txt &= ControlChars.NewLine & ControlChars.NewLine
                txt &= Kalenderblatt.lblStatus_Termin.Text
                ' Example: start "08:30" in TAGdaten(15) and 45 in TAGdaten(3) give "Zeit: 08:30 -
                ' 09:15"; the sheet's status label text is included above it.
                MessageBox.Show(txt & vbCrLf & "Datum, Behandler: " & monDatum.AddDays(BEHANDLERTAG).ToString("ddd dd.MM.yyyy") & ", " & Matchcode(Behandler(BehandlerNr)) & vbCrLf & "Zeit: " & TAGdaten(15) & " - " & Convert.ToDateTime(TAGdaten(15)).AddMinutes(Val(TAGdaten(3))).ToString("HH:mm"), "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        ' Status codes "0", "1" and "9" are compared as text; any other code falls through to the
        ' single-appointment branch.
        If TAGdaten(0) = "0" Then 'FREIZEIT
            If WAZaktiv Then
                ' WAZ mode shows only the weekday name, while normal mode shows the short day name
                ' plus the full date.
                Form_TerminDetailsFreizeit.lbl_Text.Text = monDatum.AddDays(BEHANDLERTAG).ToString("dddd") & "," & Matchcode(Behandler(BehandlerNr)) & vbCrLf & TAGdaten(15) & " - " & Convert.ToDateTime(TAGdaten(15)).AddMinutes(Val(TAGdaten(3))).ToString("HH:mm")
            Else
                Form_TerminDetailsFreizeit.lbl_Text.Text = monDatum.AddDays(BEHANDLERTAG).ToString("ddd dd.MM.yyyy") & "," & Matchcode(Behandler(BehandlerNr)) & vbCrLf & TAGdaten(15) & " - " & Convert.ToDateTime(TAGdaten(15)).AddMinutes(Val(TAGdaten(3))).ToString("HH:mm")
            End If
            ' OrElse keeps dbLock from being called in WAZ mode; in normal mode the lock is
            ' requested again here, and TerminDialog_VERFUEGBAR runs only when the dialog returns
            ' OK.
            If WAZaktiv OrElse dbLock() Then
                Form_TerminDetailsFreizeit.ShowDialog()
                If Form_TerminDetailsFreizeit.DialogResult = DialogResult.OK Then
                    TerminDialog_VERFUEGBAR(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(15), Convert.ToDateTime(TAGdaten(15)).AddMinutes(Val(TAGdaten(3))).ToString("HH:mm"))
                End If
            Else
                MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren.", "Bearbeitung gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf TAGdaten(0) = "1" Then 'VERFÜGBAR
            If WAZaktiv Then
                ' Example: start 10:00 with TAGdaten(12)=30, TAGdaten(8)=15 and TAGdaten(9)=60
                ' gives "10:00 - 10:30" and below it "(09:45 - 11:00)", the same outer bounds
                ' later passed to the follow-up dialogs.
                Form_TerminDetailsVerfuegbar.lbl_Text.Text = monDatum.AddDays(BEHANDLERTAG).ToString("dddd") & "," & Matchcode(Behandler(BehandlerNr)) & vbCrLf & TAGdaten(2) & " - " & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm") & vbCrLf & "(" & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm") & " - " & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm") & ")"
            Else
                Form_TerminDetailsVerfuegbar.lbl_Text.Text = monDatum.AddDays(BEHANDLERTAG).ToString("ddd dd.MM.yyyy") & "," & Matchcode(Behandler(BehandlerNr)) & vbCrLf & TAGdaten(2) & " - " & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm") & vbCrLf & "(" & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm") & " - " & Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm") & ")"
                dbLock()
            End If
            ' The dialog's result picks the follow-up: OK opens frm_Terminfolge, No calls
            ' TerminDialog_FAHRT, Retry calls TerminDialog_SONSTIGES and Ignore calls
            ' TerminDialog_FREI; any other result only leads to the refresh below.
            Form_TerminDetailsVerfuegbar.ShowDialog()
            If Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.OK Then
                frm_Terminfolge.Show()
                frm_Terminfolge.Terminfolge_Vorschlagslisten_initialisieren()   ' Load makes them only at the first Show
                ' Setting TopMost and clearing it right away brings the window to the front once
                ' without keeping it above other windows.
                frm_Terminfolge.TopMost = True
                'sonst sieht man den Terminfolgedatensatz nicht (Minimiert beim Anmelden) - erst wenn man das Fenster-AUF/ZU-Klickt
                frm_Terminfolge.TopMost = False
            ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.No Then
                ' For the first row, the lower bound can be widened. vTagesbeginn(0) allows 05:00,
                ' and vTagesbeginn(1) allows 06:00 only when Form_ZeitbereichFestlegen.TS is
                ' strictly later than 06:00. Zero-padded "HH:mm" strings sort like times, so
                ' "06:30" qualifies and "06:00" does not. Otherwise the bound is the start minus
                ' TAGdaten(8) minutes.
                If sender.CurrentRow.Index = 0 Then 'bei erstem Termin
                    If vTagesbeginn(0) Then
                        ' Unlike the other follow-up dialogs, the end time here is the start plus
                        ' the minutes in vTerminstatusString(5) rather than TAGdaten(12).
                        TerminDialog_FAHRT(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(vTerminstatusString(5))).ToString("HH:mm"), Convert.ToDateTime("05:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    ElseIf vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                        TerminDialog_FAHRT(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(vTerminstatusString(5))).ToString("HH:mm"), Convert.ToDateTime("06:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    Else
                        TerminDialog_FAHRT(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(vTerminstatusString(5))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    End If
                Else
                    TerminDialog_FAHRT(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(vTerminstatusString(5))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                End If
            ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.Retry Then
                If sender.CurrentRow.Index = 0 Then 'bei erstem Termin
                    If vTagesbeginn(0) Then
                        ' The lower-bound rule is the same as for TerminDialog_FAHRT, but the end
                        ' is the start plus TAGdaten(12) minutes.
                        TerminDialog_SONSTIGES(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime("05:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    ElseIf vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                        TerminDialog_SONSTIGES(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime("06:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    Else
                        TerminDialog_SONSTIGES(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    End If
                Else
                    TerminDialog_SONSTIGES(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                End If
            ElseIf Form_TerminDetailsVerfuegbar.DialogResult = DialogResult.Ignore Then
                If sender.CurrentRow.Index = 0 Then 'bei erstem Termin
                    If vTagesbeginn(0) Then
                        ' The same bound selection applies again, handing the slot to
                        ' TerminDialog_FREI.
                        TerminDialog_FREI(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime("05:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    ElseIf vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                        TerminDialog_FREI(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime("06:00"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    Else
                        TerminDialog_FREI(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                    End If
                Else
                    TerminDialog_FREI(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index, TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(12))).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(8)) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(Val(TAGdaten(9))).ToString("HH:mm"))
                End If
            End If
            ' The refresh runs after every result of the available-slot dialog, including cancel,
            ' by simulating a click on the sheet's Aktualisieren menu item.
            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        ElseIf TAGdaten(0) = "9" Then 'GRUPPE
            ' Default bounds are set first; for the first calendar entry of the day, a second
            ' ZeitgrenzenSetzen call replaces only the lower bound with 05:00 or 06:00.
            ' TAGdaten(8), (9) and (12) go to AddMinutes without Val here, so they are converted
            ' implicitly, and a non-numeric value throws instead of becoming 0.
            Form_TerminDetailsGruppe.ZeitgrenzenSetzen(Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(8) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
            ' The first-entry test here uses the calendar index from KalenderIndexErmitteln, not
            ' the grid row index used in the available-slot branch.
            If KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, Me.DataGridView1.CurrentRow.Index) = 0 Then 'bei erstem Termin
                If vTagesbeginn(0) Then
                    Form_TerminDetailsGruppe.ZeitgrenzenSetzen("05:00", Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
                ElseIf vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                    Form_TerminDetailsGruppe.ZeitgrenzenSetzen("06:00", Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
                End If
            End If
            ' Field 0 of the calendar entry fills Bezeichnung and field 1 fills Rezeptcode; the
            ' entry index is resolved from the grid row again on each access.
            Form_TerminDetailsGruppe.Bezeichnung.Text = KalenderAuswahl(BEHANDLERTAG, BehandlerNr, KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index), 0)
            Form_TerminDetailsGruppe.Rezeptcode.Text = KalenderAuswahl(BEHANDLERTAG, BehandlerNr, KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index), 1)
            ' Every occurrence of vTerminstatusString(2) is removed, and Val reads the leading
            ' digits of what remains. A remainder starting with 42 gives KursID 42, and a
            ' remainder without leading digits gives 0.
            Dim RZCODE As Integer = Val(Replace(Form_TerminDetailsGruppe.Rezeptcode.Text, vTerminstatusString(2), ""))
            Form_TerminDetailsGruppe.Wochentag = BEHANDLERTAG
            Form_TerminDetailsGruppe.KursID = RZCODE
            Form_TerminDetailsGruppe.BehandlerIndex = BehandlerNr
            Form_TerminDetailsGruppe.ShowDialog()
            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        Else 'EINZELTERMIN
            ' The bound logic matches the group branch, with the first-entry test again based on
            ' KalenderIndexErmitteln.
            Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen(Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(8) * -1).ToString("HH:mm"), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
            If KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index) = 0 Then 'bei erstem Termin
                If vTagesbeginn(0) Then
                    Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen("05:00", Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
                ElseIf vTagesbeginn(1) And "06:00" < Form_ZeitbereichFestlegen.TS.Value.ToString("HH:mm") Then
                    Form_TerminDetailsEinzeltermin.ZeitgrenzenSetzen("06:00", Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(9)).ToString("HH:mm"), TAGdaten(2), Convert.ToDateTime(TAGdaten(2)).AddMinutes(TAGdaten(12)).ToString("HH:mm"))
                End If
            End If
            Form_TerminDetailsEinzeltermin.Bezeichnung.Text = KalenderAuswahl(BEHANDLERTAG, BehandlerNr, KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index), 0)
            Form_TerminDetailsEinzeltermin.Rezeptcode.Text = KalenderAuswahl(BEHANDLERTAG, BehandlerNr, KalenderIndexErmitteln(BEHANDLERTAG, BehandlerNr, sender.CurrentRow.Index), 1)
            Form_TerminDetailsEinzeltermin.Wochentag = BEHANDLERTAG
            Form_TerminDetailsEinzeltermin.BehandlerIndex = BehandlerNr
            ' The window title carries only the weekday in WAZ mode and the short day plus date
            ' otherwise, matching the labels of the other dialogs.
            If WAZaktiv Then
                Form_TerminDetailsEinzeltermin.Text = "Details - Einzeltermin [" & monDatum.AddDays(BEHANDLERTAG).ToString("dddd") & "] [" & Matchcode(Behandler(BehandlerNr)) & "]"
            Else
                Form_TerminDetailsEinzeltermin.Text = "Details - Einzeltermin [" & monDatum.AddDays(BEHANDLERTAG).ToString("ddd dd.MM.yyyy") & "] [" & Matchcode(Behandler(BehandlerNr)) & "]"
            End If
            Form_TerminDetailsEinzeltermin.ShowDialog()
            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        End If
        ' The key-lock flag is cleared again after the modal dialogs close; the early exit on a
        ' failed lock skips this second reset.
        vTastensperre = False

    End Sub

End Class
