' Handles the patient panel of the Terminfolge form, saving the Berechnungszeitraum choice,
' filling the Terminliste window and switching layout on activation.
' PatientenStammdatenAktualisieren takes the number after the backslash in Editierpanel_T_Neu,
' loads that record and copies it into two shared arrays. vTerminfolgePatRead is the loaded
' snapshot that each TextChanged or ValueChanged handler compares against, marking a field red and
' enabling its section's cancel and save buttons on a difference. vTerminfolgePatWrite is the
' buffer the save buttons fill and pass to PatStammdatenSpeichern with section 1, 2 or 3. Cancel
' restores from the snapshot, and each save reloads the record. Option Compare Text makes the
' string comparisons here case-insensitive.
Option Compare Text

Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Persists the selected period and rebuilds the availability list each time the selection
    ''' changes.
    ''' </summary>
    Private Sub Berechnungszeitraum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Berechnungszeitraum.SelectedIndexChanged
        ' While ProgrammstartAktiv is set, the combo box is being filled at startup, so nothing is
        ' saved or recalculated.
        If ProgrammstartAktiv = True Then
            Exit Sub
        End If
        Try
            My.Settings.Terminfolge_Berechnungszeitraum = Berechnungszeitraum.Text
            ' Saving immediately keeps the choice even if the program ends without a normal
            ' shutdown of settings.
            My.Settings.Save()
            VerfuegbarkeitslisteAktualisieren()
        Catch ex As Exception
            Dim lv_Methode As Integer
            ErrorLogging(ex, lv_Methode, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the patient named in Editierpanel_T_Neu into both arrays and all editors, or clears
    ''' the editors and disables three tab pages when no patient number can be found.
    ''' </summary>
    Private Sub PatientenStammdatenAktualisieren()
        Try
            ' Splits at the first backslash only, so "Meier\123" gives two parts and the second
            ' parses to 123; text without a backslash yields one part and takes the clearing
            ' branch.
            Dim TerminStringEdit() As String = Split(Editierpanel_T_Neu.Text, "\", 2)
            Dim vStammdaten(25) As Object
            ' Val reads the leading digits, so "123x" counts as 123, while an empty or non-numeric
            ' second part gives 0 and clears the panel.
            If TerminStringEdit.Length = 2 AndAlso Val(TerminStringEdit(1)) > 0 Then
                vStammdaten = PatStammdatenLesen(CInt(Val(TerminStringEdit(1))))
                ' Both arrays get the same values so the snapshot and the edit buffer start out
                ' equal. They are filled before any text box is set, so the TextChanged handlers
                ' raised below compare against the new record and leave the fields in default
                ' colour.
                For X = 0 To vStammdaten.Length - 1
                    vTerminfolgePatRead(X) = vStammdaten(X)
                    vTerminfolgePatWrite(X) = vStammdaten(X)
                Next
                TextBox_Notizen.Text = vTerminfolgePatRead(13)
                TextBox_Notizen.ForeColor = Control.DefaultForeColor
                TextBox_Fehldaten.Text = vTerminfolgePatRead(12)
                TextBox_Fehldaten.ForeColor = Control.DefaultForeColor
                TextBox_StammTitel.Text = vTerminfolgePatRead(1)
                TextBox_StammAnrede.Text = vTerminfolgePatRead(2)
                TextBox_StammGeboren.Text = vTerminfolgePatRead(20)
                TextBox_StammVorname.Text = vTerminfolgePatRead(3)
                TextBox_StammName.Text = vTerminfolgePatRead(4)
                TextBox_StammLand.Text = vTerminfolgePatRead(6)
                TextBox_StammPLZ.Text = vTerminfolgePatRead(7)
                TextBox_StammOrt.Text = vTerminfolgePatRead(8)
                TextBox_StammStrasse.Text = vTerminfolgePatRead(5)
                TextBox_StammTelP.Text = vTerminfolgePatRead(9)
                TextBox_StammTelP.ForeColor = Control.DefaultForeColor
                TextBox_StammTelG.Text = vTerminfolgePatRead(10)
                TextBox_StammTelG.ForeColor = Control.DefaultForeColor
                TextBox_StammTelM.Text = vTerminfolgePatRead(11)
                TextBox_StammTelM.ForeColor = Control.DefaultForeColor
                ' Element 14 holds the flag as text such as "True" or "False", as written by
                ' Button_AkutSpeichern_Click, and is converted to Boolean on assignment.
                CheckBox_AkutPat.Checked = vTerminfolgePatRead(14)
                CheckBox_AkutPat.ForeColor = Control.DefaultForeColor
                ' Stored dates are "yyyy-MM-dd" strings or empty; an empty or unparsable value
                ' shows today's date with the picker unchecked, meaning no date.
                If IsDate(vTerminfolgePatRead(15)) = True Then
                    DateTimePicker_AkutVon.Value = Convert.ToDateTime(vTerminfolgePatRead(15))
                    DateTimePicker_AkutVon.Checked = True
                Else
                    DateTimePicker_AkutVon.Value = Today
                    DateTimePicker_AkutVon.Checked = False
                End If
                Label20.ForeColor = Control.DefaultForeColor
                TextBox_AkutBehandler.Text = vTerminfolgePatRead(16)
                If IsDate(vTerminfolgePatRead(17)) = True Then
                    DateTimePicker_AkutBis.Value = Convert.ToDateTime(vTerminfolgePatRead(17))
                    DateTimePicker_AkutBis.Checked = True
                Else
                    DateTimePicker_AkutBis.Value = Today
                    DateTimePicker_AkutBis.Checked = False
                End If
                Label19.ForeColor = Control.DefaultForeColor
                TextBox_AkutTermin1.Text = vTerminfolgePatRead(18)
                TextBox_AkutTermin2.Text = vTerminfolgePatRead(19)
                TabPage1.Enabled = True
                TabPage3.Enabled = True
                TabPage4.Enabled = True
                ' The acute-patient detail fields are editable only while the flag is set,
                ' matching the rule in CheckBox_AkutPat_CheckedChanged.
                If CheckBox_AkutPat.Checked = True Then
                    DateTimePicker_AkutVon.Enabled = True
                    DateTimePicker_AkutBis.Enabled = True
                    TextBox_AkutTermin1.Enabled = True
                    TextBox_AkutTermin2.Enabled = True
                    TextBox_AkutBehandler.Enabled = True
                Else
                    DateTimePicker_AkutVon.Enabled = False
                    DateTimePicker_AkutBis.Enabled = False
                    TextBox_AkutTermin1.Enabled = False
                    TextBox_AkutTermin2.Enabled = False
                    TextBox_AkutBehandler.Enabled = False
                End If
                ' Setting the controls above may have raised change handlers that enabled these
                ' buttons, so they are disabled last to leave the acute section clean after a
                ' load.
                Button_AkutAbbruch.Enabled = False
                Button_AkutSpeichern.Enabled = False
            Else
                TextBox_Notizen.Text = ""
                TextBox_Fehldaten.Text = ""
                TextBox_StammTitel.Text = ""
                TextBox_StammAnrede.Text = ""
                TextBox_StammGeboren.Text = ""
                TextBox_StammVorname.Text = ""
                TextBox_StammName.Text = ""
                TextBox_StammLand.Text = ""
                TextBox_StammPLZ.Text = ""
                TextBox_StammOrt.Text = ""
                TextBox_StammStrasse.Text = ""
                TextBox_StammTelP.Text = ""
                TextBox_StammTelG.Text = ""
                TextBox_StammTelM.Text = ""
                CheckBox_AkutPat.Checked = False
                DateTimePicker_AkutVon.Value = Today
                DateTimePicker_AkutVon.Checked = False
                TextBox_AkutBehandler.Text = ""
                DateTimePicker_AkutBis.Value = Today
                DateTimePicker_AkutBis.Checked = False
                TextBox_AkutTermin1.Text = ""
                TextBox_AkutTermin2.Text = ""
                TabPage1.Enabled = False
                TabPage3.Enabled = False
                TabPage4.Enabled = False
            End If
        Catch ex As Exception
            Dim lv_Methode As Integer
            ErrorLogging(ex, lv_Methode, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Restores notes and Fehldaten from the snapshot; the resulting TextChanged events see equal
    ''' text and reset the colour before the buttons are disabled.
    ''' </summary>
    Private Sub Button_PatInfoAbbruch_Click(sender As Object, e As EventArgs) Handles Button_PatInfoAbbruch.Click
        TextBox_Notizen.Text = vTerminfolgePatRead(13)
        TextBox_Fehldaten.Text = vTerminfolgePatRead(12)
        Button_PatInfoAbbruch.Enabled = False
        Button_PatInfoSpeichern.Enabled = False
    End Sub

    ''' <summary>
    ''' The handlers of this kind only ever enable the section buttons. Typing the original text
    ''' back resets the colour but leaves the buttons enabled until cancel or save.
    ''' </summary>
    Private Sub TextBox_Notizen_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Notizen.TextChanged
        If TextBox_Notizen.Text = vTerminfolgePatRead(13) Then
            TextBox_Notizen.ForeColor = Control.DefaultForeColor
        Else
            TextBox_Notizen.ForeColor = Color.Red
            Button_PatInfoAbbruch.Enabled = True
            Button_PatInfoSpeichern.Enabled = True
        End If
    End Sub

    Private Sub TextBox_Fehldaten_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Fehldaten.TextChanged
        If TextBox_Fehldaten.Text = vTerminfolgePatRead(12) Then
            TextBox_Fehldaten.ForeColor = Control.DefaultForeColor
        Else
            TextBox_Fehldaten.ForeColor = Color.Red
            Button_PatInfoAbbruch.Enabled = True
            Button_PatInfoSpeichern.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only elements 12 and 13 of the buffer change here; section number 1 tells
    ''' PatStammdatenSpeichern which part of the record to write for the patient in element 0.
    ''' </summary>
    Private Sub Button_PatInfoSpeichern_Click(sender As Object, e As EventArgs) Handles Button_PatInfoSpeichern.Click
        vTerminfolgePatWrite(12) = TextBox_Fehldaten.Text
        vTerminfolgePatWrite(13) = TextBox_Notizen.Text
        If PatStammdatenSpeichern(vTerminfolgePatRead(0), 1) = True Then
            Button_PatInfoAbbruch.Enabled = False
            Button_PatInfoSpeichern.Enabled = False
        End If
        ' The reload runs whether or not the save succeeded and replaces the snapshot with what is
        ' now stored, so the editors show the saved state.
        PatientenStammdatenAktualisieren()
    End Sub

    ''' <summary>
    ''' The three phone boxes share one cancel/save pair; a change in any of them enables both.
    ''' </summary>
    Private Sub TextBox_StammTelP_TextChanged(sender As Object, e As EventArgs) Handles TextBox_StammTelP.TextChanged
        If TextBox_StammTelP.Text = vTerminfolgePatRead(9) Then
            TextBox_StammTelP.ForeColor = Control.DefaultForeColor
        Else
            TextBox_StammTelP.ForeColor = Color.Red
            Button_StammAbbruch.Enabled = True
            Button_StammSpeichern.Enabled = True
        End If
    End Sub

    Private Sub TextBox_StammTelG_TextChanged(sender As Object, e As EventArgs) Handles TextBox_StammTelG.TextChanged
        If TextBox_StammTelG.Text = vTerminfolgePatRead(10) Then
            TextBox_StammTelG.ForeColor = Control.DefaultForeColor
        Else
            TextBox_StammTelG.ForeColor = Color.Red
            Button_StammAbbruch.Enabled = True
            Button_StammSpeichern.Enabled = True
        End If
    End Sub

    Private Sub TextBox_StammTelM_TextChanged(sender As Object, e As EventArgs) Handles TextBox_StammTelM.TextChanged
        If TextBox_StammTelM.Text = vTerminfolgePatRead(11) Then
            TextBox_StammTelM.ForeColor = Control.DefaultForeColor
        Else
            TextBox_StammTelM.ForeColor = Color.Red
            Button_StammAbbruch.Enabled = True
            Button_StammSpeichern.Enabled = True
        End If
    End Sub

    Private Sub Button_StammAbbruch_Click(sender As Object, e As EventArgs) Handles Button_StammAbbruch.Click
        TextBox_StammTelP.Text = vTerminfolgePatRead(9)
        TextBox_StammTelG.Text = vTerminfolgePatRead(10)
        TextBox_StammTelM.Text = vTerminfolgePatRead(11)
        Button_StammAbbruch.Enabled = False
        Button_StammSpeichern.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the three phone numbers into buffer elements 9 to 11 and saves them as section 2.
    ''' </summary>
    Private Sub Button_StammSpeichern_Click(sender As Object, e As EventArgs) Handles Button_StammSpeichern.Click
        vTerminfolgePatWrite(9) = TextBox_StammTelP.Text
        vTerminfolgePatWrite(10) = TextBox_StammTelG.Text
        vTerminfolgePatWrite(11) = TextBox_StammTelM.Text
        If PatStammdatenSpeichern(vTerminfolgePatRead(0), 2) = True Then
            Button_StammAbbruch.Enabled = False
            Button_StammSpeichern.Enabled = False
        End If
        PatientenStammdatenAktualisieren()
    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the colour stays default when checked with stored "TRUE" or
    ''' unchecked with stored "FALSE". With Option Compare Text, stored "True" or "False" matches
    ''' these literals too.
    ''' </summary>
    Private Sub CheckBox_AkutPat_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_AkutPat.CheckedChanged
        If CheckBox_AkutPat.Checked = True And vTerminfolgePatRead(14) = "TRUE" Or vTerminfolgePatRead(14) = "FALSE" And CheckBox_AkutPat.Checked = False Then
            CheckBox_AkutPat.ForeColor = Control.DefaultForeColor
        Else
            CheckBox_AkutPat.ForeColor = Color.Red
            Button_AkutAbbruch.Enabled = True
            Button_AkutSpeichern.Enabled = True
        End If
        ' Enabling follows the current check state regardless of whether it differs from the
        ' stored value.
        If CheckBox_AkutPat.Checked = True Then
            DateTimePicker_AkutVon.Enabled = True
            DateTimePicker_AkutBis.Enabled = True
            TextBox_AkutTermin1.Enabled = True
            TextBox_AkutTermin2.Enabled = True
            TextBox_AkutBehandler.Enabled = True
        Else
            DateTimePicker_AkutVon.Enabled = False
            DateTimePicker_AkutBis.Enabled = False
            TextBox_AkutTermin1.Enabled = False
            TextBox_AkutTermin2.Enabled = False
            TextBox_AkutBehandler.Enabled = False
        End If
    End Sub

    Private Sub TextBox_AkutTermin1_TextChanged(sender As Object, e As EventArgs) Handles TextBox_AkutTermin1.TextChanged
        If TextBox_AkutTermin1.Text = vTerminfolgePatRead(18) Then
            TextBox_AkutTermin1.ForeColor = Control.DefaultForeColor
        Else
            TextBox_AkutTermin1.ForeColor = Color.Red
            Button_AkutAbbruch.Enabled = True
            Button_AkutSpeichern.Enabled = True
        End If
    End Sub

    Private Sub TextBox_AkutTermin2_TextChanged(sender As Object, e As EventArgs) Handles TextBox_AkutTermin2.TextChanged
        If TextBox_AkutTermin2.Text = vTerminfolgePatRead(19) Then
            TextBox_AkutTermin2.ForeColor = Control.DefaultForeColor
        Else
            TextBox_AkutTermin2.ForeColor = Color.Red
            Button_AkutAbbruch.Enabled = True
            Button_AkutSpeichern.Enabled = True
        End If
    End Sub

    Private Sub TextBox_AkutBehandler_TextChanged(sender As Object, e As EventArgs) Handles TextBox_AkutBehandler.TextChanged
        If TextBox_AkutBehandler.Text = vTerminfolgePatRead(16) Then
            TextBox_AkutBehandler.ForeColor = Control.DefaultForeColor
        Else
            TextBox_AkutBehandler.ForeColor = Color.Red
            Button_AkutAbbruch.Enabled = True
            Button_AkutSpeichern.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Created is false while the form is still being constructed, so designer value assignments do
    ''' not mark the label red.
    ''' </summary>
    Private Sub DateTimePicker_AkutVon_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_AkutVon.ValueChanged
        If Me.Created = True Then
            ' AndAlso keeps Convert.ToDateTime from running on a stored value that is not a date.
            If IsDate(vTerminfolgePatRead(15)) = True AndAlso DateTimePicker_AkutVon.Value = Convert.ToDateTime(vTerminfolgePatRead(15)) Then
                Label20.ForeColor = Control.DefaultForeColor
            ElseIf IsDate(vTerminfolgePatRead(15)) = False And Not DateTimePicker_AkutVon.Checked Then
                Label20.ForeColor = Control.DefaultForeColor
            Else
                Label20.ForeColor = Color.Red
                Button_AkutAbbruch.Enabled = True
                Button_AkutSpeichern.Enabled = True
            End If
        End If
    End Sub

    Private Sub DateTimePicker_AkutBis_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_AkutBis.ValueChanged
        If Me.Created = True Then
            If IsDate(vTerminfolgePatRead(17)) = True AndAlso DateTimePicker_AkutBis.Value = Convert.ToDateTime(vTerminfolgePatRead(17)) Then
                Label19.ForeColor = Control.DefaultForeColor
            ElseIf IsDate(vTerminfolgePatRead(17)) = False And Not DateTimePicker_AkutBis.Checked Then
                Label19.ForeColor = Control.DefaultForeColor
            Else
                Label19.ForeColor = Color.Red
                Button_AkutAbbruch.Enabled = True
                Button_AkutSpeichern.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the acute section in the buffer: the flag as Boolean text, each date as "yyyy-MM-dd"
    ''' or empty when its picker is unchecked, then saves it as section 3 and reloads.
    ''' </summary>
    Private Sub Button_AkutSpeichern_Click(sender As Object, e As EventArgs) Handles Button_AkutSpeichern.Click
        vTerminfolgePatWrite(14) = CheckBox_AkutPat.Checked.ToString
        If DateTimePicker_AkutVon.Checked = True Then
            ' The fixed pattern keeps the stored date independent of the current culture, and it
            ' round-trips through the IsDate check on reload.
            vTerminfolgePatWrite(15) = DateTimePicker_AkutVon.Value.ToString("yyyy-MM-dd")
        Else
            vTerminfolgePatWrite(15) = ""
        End If
        vTerminfolgePatWrite(16) = TextBox_AkutBehandler.Text
        If DateTimePicker_AkutBis.Checked = True Then
            vTerminfolgePatWrite(17) = DateTimePicker_AkutBis.Value.ToString("yyyy-MM-dd")
        Else
            vTerminfolgePatWrite(17) = ""
        End If
        vTerminfolgePatWrite(18) = TextBox_AkutTermin1.Text
        vTerminfolgePatWrite(19) = TextBox_AkutTermin2.Text
        If PatStammdatenSpeichern(vTerminfolgePatRead(0), 3) = True Then
            Button_AkutAbbruch.Enabled = False
            Button_AkutSpeichern.Enabled = False
        End If
        PatientenStammdatenAktualisieren()
    End Sub

    ''' <summary>
    ''' Rebuilds the acute section from the snapshot as a load does. Setting Checked raises
    ''' CheckedChanged, which sets the fields' enabled state, and the labels are reset because the
    ''' picker assignments can raise ValueChanged.
    ''' </summary>
    Private Sub Button_AkutAbbruch_Click(sender As Object, e As EventArgs) Handles Button_AkutAbbruch.Click
        CheckBox_AkutPat.Checked = vTerminfolgePatRead(14)
        CheckBox_AkutPat.ForeColor = Control.DefaultForeColor
        If IsDate(vTerminfolgePatRead(15)) = True Then
            DateTimePicker_AkutVon.Value = Convert.ToDateTime(vTerminfolgePatRead(15))
            DateTimePicker_AkutVon.Checked = True
        Else
            DateTimePicker_AkutVon.Value = Today
            DateTimePicker_AkutVon.Checked = False
        End If
        Label20.ForeColor = Control.DefaultForeColor
        TextBox_AkutBehandler.Text = vTerminfolgePatRead(16)
        If IsDate(vTerminfolgePatRead(17)) = True Then
            DateTimePicker_AkutBis.Value = Convert.ToDateTime(vTerminfolgePatRead(17))
            DateTimePicker_AkutBis.Checked = True
        Else
            DateTimePicker_AkutBis.Value = Today
            DateTimePicker_AkutBis.Checked = False
        End If
        Label19.ForeColor = Control.DefaultForeColor
        TextBox_AkutTermin1.Text = vTerminfolgePatRead(18)
        TextBox_AkutTermin2.Text = vTerminfolgePatRead(19)
        Button_AkutAbbruch.Enabled = False
        Button_AkutSpeichern.Enabled = False
    End Sub

    Private Sub UC_Assistent1_MouseClick(sender As Object, e As MouseEventArgs) Handles UC_Assistent1.MouseClick

    End Sub

    ''' <summary>
    ''' Copies the list view rows into Terminlistenfeld rows 1 to 99, clears the unused rows and
    ''' opens or refreshes the Terminliste window. Rows past 99 are not transferred, and
    ''' TerminlisteCount ends as the smaller of the item count and 99.
    ''' </summary>
    Private Sub Button_Terminzettel_Click(sender As Object, e As EventArgs) Handles Button_Terminzettel.Click
        Try
            TerminlisteCount = 0
            For n = 1 To 99
                If n <= ListView1.Items.Count Then
                    TerminlisteCount = n
                    ' Column 0 takes sRight of sub-item 2 with length 10; column 1 takes the start
                    ' time in sub-item 3.
                    Terminlistenfeld(0, n) = sRight(ListView1.Items.Item(n - 1).SubItems(2).Text, 10)
                    Terminlistenfeld(1, n) = ListView1.Items.Item(n - 1).SubItems(3).Text
                    Terminlistenfeld(4, n) = ListView1.Items.Item(n - 1).SubItems(9).Text
                    ' The end time is the start time plus the duration in minutes from sub-item 9,
                    ' so "09:30" with "45" gives "10:15". A start text that is not a time raises
                    ' an exception that the Catch logs.
                    Terminlistenfeld(5, n) = (Convert.ToDateTime(ListView1.Items.Item(n - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items.Item(n - 1).SubItems(9).Text))).ToString("HH:mm")
                    Terminlistenfeld(6, n) = ListView1.Items.Item(n - 1).SubItems(4).Text
                    ' For a row with status "gebucht" the name columns come from the current
                    ' editor. "bestand" rows use their own sub-items 11 and 12, and any other
                    ' status text is put in both columns.
                    If ListView1.Items.Item(n - 1).SubItems(5).Text = "gebucht" Then
                        Terminlistenfeld(2, n) = Editierpanel_T_Neu.Text
                        Terminlistenfeld(3, n) = Editierpanel_N_Neu.Text
                    ElseIf ListView1.Items.Item(n - 1).SubItems(5).Text = "bestand" Then
                        Terminlistenfeld(2, n) = ListView1.Items.Item(n - 1).SubItems(11).Text
                        Terminlistenfeld(3, n) = ListView1.Items.Item(n - 1).SubItems(12).Text
                    Else
                        Terminlistenfeld(2, n) = ListView1.Items.Item(n - 1).SubItems(5).Text
                        Terminlistenfeld(3, n) = ListView1.Items.Item(n - 1).SubItems(5).Text
                    End If
                Else
                    ' Clearing rows beyond the list keeps entries from an earlier, longer list out
                    ' of the slip.
                    For k = 0 To 6
                        Terminlistenfeld(k, n) = ""
                    Next
                End If
            Next

            ' Select brings the window to the front, and the reload click makes it read the
            ' Terminlistenfeld rows just filled.
            Terminliste.Show()
            Terminliste.Select()
            Terminliste.Button2_Reload.PerformClick()
        Catch ex As Exception
            Dim lv_Methode As Integer
            ErrorLogging(ex, lv_Methode, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the group picker modally; a non-empty ReturnT replaces the editor's T and N text and
    ''' the participant list, then availability is recalculated.
    ''' </summary>
    Private Sub Button_NameGruppe_Click(sender As Object, e As EventArgs) Handles Button_NameGruppe.Click
        Dim neuerTermin As New Form_Gruppenauswahl
        neuerTermin.ShowDialog()
        If neuerTermin.ReturnT > "" Then
            Editierpanel_T_Neu.Text = neuerTermin.ReturnT
            Editierpanel_N_Neu.Text = neuerTermin.ReturnN
            vGruppenteilnehmer = neuerTermin.ReturnTeilnehmer
            VerfuegbarkeitslisteAktualisieren()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' after its return values have been read.
        neuerTermin.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every activation, shapes the window for the WAZ or normal mode and reloads the form
    ''' when the mode changed since the previous activation.
    ''' </summary>
    Private Sub Terminfolge_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If WAZaktiv = True Then
            ' The window narrows by 504 pixels and moves right by the same amount, so the right
            ' edge stays put: X 100 and width 1200 become X 604 and width 696, still ending at
            ' 1300.
            Dim nFensterdifferenz = 504
            SplitContainer1.SuspendLayout()
            ' The collapsed check keeps repeated activations from shrinking and shifting the
            ' window again.
            If SplitContainer1.Panel1Collapsed = False Then
                SplitContainer1.Panel1Collapsed = True
                Me.Width -= nFensterdifferenz
                Me.Location = New Point(Me.Location.X + nFensterdifferenz, Me.Location.Y)
            End If
            SplitContainer1.ResumeLayout()
            Button_InfoEinAus.Visible = False
            Button_Terminzettel.Visible = False
        Else
            ' Activated fires every time the window regains focus, so outside WAZ mode the list
            ' is refreshed on each return, and the patient data too while no edit is unsaved.
            Button_InfoEinAus.Visible = True
            Button_Terminzettel.Visible = True
            VerfuegbarkeitslisteAktualisieren()
            ' The three save buttons serve as unsaved-edit flags for their sections.
            If Not (Button_PatInfoSpeichern.Enabled Or Button_StammSpeichern.Enabled Or Button_AkutSpeichern.Enabled) Then
                PatientenStammdatenAktualisieren()
            End If
        End If
        ' Xor is true only when the mode differs from the one recorded at the last switch. The
        ' form is then loaded again and the list cleared, and the mode is recorded last so the
        ' next activation does not repeat this.
        If WAZaktiv Xor lastModeWAZ Then
            Call Terminfolge_Load(sender, e)
            ButtonListeLoeschen.PerformClick()
            lastModeWAZ = WAZaktiv
        End If
    End Sub
End Class
