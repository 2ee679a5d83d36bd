' Reassigns every appointment listed in ListView1 to a patient picked in a search dialog, and
' moves the calendar to the date of whichever row gets focus. The reassignment first asks the user
' to confirm. It then temporarily overrides the Behandler settings in wochenplan_lokal.ini so the
' calendar shows the Behandler numbers found in the list, recreates each appointment with the new
' T and N values, and finally writes the saved settings back and redraws the calendar. Rows must
' hold a 10-character date at the start of column 0, a start time in column 3, minutes in column 9
' and a Behandler byte in column 10.
Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    Private Async Sub Button_BestandZuweisen_Click(sender As Object, e As EventArgs) Handles Button_BestandZuweisen.Click

        ' Dialog öffnen (Suche nach dem Patient)
        Dim SearchDialog As New Form_Patientenauswahl()
        SearchDialog.defaultPatName = Editierpanel_T_Neu.Text
        SearchDialog.defaultRezeptcode = Editierpanel_N_Neu.Text
        ' Cancelling the search ends here, before any INI value is touched, so nothing needs
        ' restoring.
        If SearchDialog.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        Dim i As Integer
        Dim myText As String = "Folgende Termine werden neu zugewiesen:" & vbCrLf
        For i = 0 To ListView1.Items.Count - 1
            ' At most 11 rows (indexes 0 to 10) are listed, and the summary line appears only when
            ' there is a 12th row; for example, 15 rows show 11 lines plus "insgesamt 15".
            If i > 10 Then
                myText &= vbCrLf & "und weitere...(insgesamt " & ListView1.Items.Count.ToString & ")."
                Exit For
            End If
            myText &= vbCrLf & ListView1.Items(i).SubItems(2).Text
            myText &= vbTab & ListView1.Items(i).SubItems(3).Text
            myText &= vbTab & ListView1.Items(i).SubItems(4).Text
        Next
        myText = myText & vbCrLf & vbCrLf & "Neu: " & vbTab & SearchDialog.ReturnT & vbTab & SearchDialog.ReturnN
        myText = myText & Chr(13) + Chr(10) & Chr(13) + Chr(10) + "Sollen diese Termine jetzt geändert werden?"
        ' Button2 (Cancel) is the default, so pressing Enter does not start the change.
        If MessageBox.Show(myText, Application.ProductName & " - Sicherheitsabfrage", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.OK Then
            Exit Sub
        End If


        'INI-Datei temporär anpassen (nur lokal für diesen TerminButton)
        Dim CurrentSetting As String = iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1")
        ' This snapshot of the seven Behandler values in effect is written back after the Try
        ' block, whether or not that block failed.
        Dim CurrentBehandlerSet(6) As Byte
        CurrentBehandlerSet(0) = Behandler(0)
        CurrentBehandlerSet(1) = Behandler(1)
        CurrentBehandlerSet(2) = Behandler(2)
        CurrentBehandlerSet(3) = Behandler(3)
        CurrentBehandlerSet(4) = Behandler(4)
        CurrentBehandlerSet(5) = Behandler(5)
        CurrentBehandlerSet(6) = Behandler(6)

        Try
        ' Set is forced to 0 while the Behandler keys are rewritten; the old value is kept in
        ' CurrentSetting.
        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", "0")

        Dim CheckBehandlerArray(0) As Byte
        For i = 1 To ListView1.Items.Count
            'Prüfen, ob der zugehörige Ausdruck schon in "CheckBehandlerArray()" vorhanden ist
            If Array.IndexOf(CheckBehandlerArray, Convert.ToByte(ListView1.Items(i - 1).SubItems(10).Text)) = -1 Then
                'Ist noch nicht vorhanden > zur Liste  hinzufügen
                ReDim Preserve CheckBehandlerArray(CheckBehandlerArray.Length)
                ' Growing by one and filling Length-2 keeps a zero slot at the end. For example,
                ' column 10 values 3, 5, 3 give {3, 5, 0}; a value of 0 is found in that slot and
                ' never added.
                CheckBehandlerArray(CheckBehandlerArray.Length - 2) = Convert.ToByte(ListView1.Items(i - 1).SubItems(10).Text)
            End If
        Next

        Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
        Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = ListView1.Items.Count
        Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
        Form_Progressbar.Show()
        Me.UseWaitCursor = True

        Form_Backgroundworker.bgw_SQLheaderGlobal.RunWorkerAsync(New Object() {False, 2})

        ' A timeout and a False worker result both abort through the Catch, so no appointment is
        ' touched.
        If Await Form_Backgroundworker.warte_bgw(Form_Backgroundworker.bgw_SQLheaderGlobal, Val(sRight(My.Settings.ConnectionWait, 3) * 500)) = False Then
            Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!"))
        End If
        If Form_Backgroundworker.bgw_SQLheaderGlobalResult = False Then
            Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Fehler beim Öffnen der Datenbank)!"))
        End If

        'Behandlereinstellungswerte anpassen
        For x = 0 To ((CheckBehandlerArray.Length - 1) \ 7)
            'den Schleifendurchlauf auf unter 10ms belassen, da sonst die Form nicht Interaktivierbar ist: Verlangsamen der Schleife von 0 auf 10ms
            Await Task.Delay(10)

            ' Each outer pass maps seven entries of CheckBehandlerArray onto Behandler1 to
            ' Behandler7, and slots past the end are written as 0. For example, {3, 5, 0} gives
            ' one pass with Behandler1=3, Behandler2=5 and the rest 0.
            For bb = 0 To 6
                If (x * 7) + bb < CheckBehandlerArray.Length Then
                    iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (bb + 1).ToString, CheckBehandlerArray(x * 7 + bb).ToString)
                Else
                    iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (bb + 1).ToString, "0")
                End If
            Next


            'Behandlereinstellung durchführen
            GlobaleVariablenLesen(Nothing)

            ' The written keys only take effect after GlobaleVariablenLesen and a rebuild of
            ' Kalenderblatt; the refresh timer is stopped first.
            Kalenderblatt.Timer_Aktualisieren.Stop()
            Kalenderblatt.Form1NeuAufbauen()

            Await Kalenderblatt.KalenderAnzeigen(-100, True, False)
            Await DatumAnzeigen()


            Dim j As Integer
            Dim TerminCount As Integer = ListView1.Items.Count
            ' This loop walks every list row on each outer pass, not only the rows of the current
            ' group.
            For j = 1 To TerminCount

                'den Schleifendurchlauf auf unter 10ms belassen, da sonst die Form nicht Interaktivierbar ist: Verlangsamen der Schleife von 0 auf 10ms
                Await Task.Delay(10)

                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                Form_Progressbar.GroupBox2.Text = "Termin " + j.ToString

                'Termin neu anlegen
                EditierfelderSetzen(ListView1.Items(j - 1).SubItems(11).Text, ListView1.Items(j - 1).SubItems(12).Text, Convert.ToByte(ListView1.Items(j - 1).SubItems(10).Text), Convert.ToDateTime(sLeft(ListView1.Items(j - 1).SubItems(0).Text, 10)), Convert.ToDateTime(ListView1.Items(j - 1).SubItems(3).Text), Val(ListView1.Items(j - 1).SubItems(9).Text), Convert.ToDateTime(ListView1.Items(j - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(j - 1).SubItems(9).Text)), SearchDialog.ReturnT, SearchDialog.ReturnN, Convert.ToByte(ListView1.Items(j - 1).SubItems(10).Text), Convert.ToDateTime(sLeft(ListView1.Items(j - 1).SubItems(0).Text, 10)), Convert.ToDateTime(ListView1.Items(j - 1).SubItems(3).Text), Val(ListView1.Items(j - 1).SubItems(9).Text), Convert.ToDateTime(ListView1.Items(j - 1).SubItems(3).Text).AddMinutes(Val(ListView1.Items(j - 1).SubItems(9).Text)), False)
                ' A False result skips all remaining rows and passes through the Catch below.
                If Await Termin_neuAnlegen("Einzeltermin aus Vormerkliste ändern (Rezept zuweisen)", True, True) = False Then
                    Throw (New Exception("Die Kalenderdatenbank konnte nicht aktualisiert werden (Zeitüberschreitung)!"))
                End If

            Next
        Next


        Catch ex As Exception
            ' The exception is logged and swallowed, so execution always reaches the INI restore
            ' below.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        'INI-Datei Reset
        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", CurrentSetting)
        For bb = 0 To 6
            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (bb + 1).ToString, CurrentBehandlerSet(bb).ToString)
        Next

        'Behandlereinstellung durchführen
        GlobaleVariablenLesen(Nothing)

        Kalenderblatt.Form1NeuAufbauen()

        Await Kalenderblatt.KalenderAnzeigen(0, True, False)
        Await DatumAnzeigen()

        ' The same restore, reread and redraw run a second time.
        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", CurrentSetting)
        For bb = 0 To 6
            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (bb + 1).ToString, CurrentBehandlerSet(bb).ToString)
        Next

        'Behandlereinstellung durchführen
        GlobaleVariablenLesen(Nothing)
        Kalenderblatt.Form1NeuAufbauen()

        Await Kalenderblatt.KalenderAnzeigen(0, True, False)
        Await DatumAnzeigen()

        'MariaDB Freigeben
        If gMyConnection IsNot Nothing Then
            ' The global connection is closed and cleared only after the calendar redraws that
            ' follow.
            gMyConnection.Close()
            gMyConnection.Dispose()
            gMyConnection = Nothing
        End If

        Form_Progressbar.Close()
        Me.UseWaitCursor = False

    End Sub

    Private Async Sub ListView1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        ' The sender is late-bound; without a focused item there is no date to take.
        If sender.FocusedItem Is Nothing Then Exit Sub
        ' The first 10 characters of the focused row's column 0 become the displayed date.
        monDatum = Convert.ToDateTime(Microsoft.VisualBasic.Left(sender.FocusedItem.Text, 10))
        Await DatumAnzeigen()
    End Sub

End Class
