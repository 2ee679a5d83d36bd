Option Compare Text

Public Class Form_ZeitbereichTextFestlegen

    Friend vTSmin, vTEmax As DateTime ' Zeitgrenzen
    ''' <summary>
    ''' 0 means no prescribed duration is known, and the duration hints are then skipped.
    ''' </summary>
    Friend vRezeptDauer As Integer 'Ist die Verordnungsdauer vom Rezpikaufruf übernommen worden?

    Private Sub Form_ZeitbereichTextFestlegen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ------------------------------------------------------------------------
        ' Optional: Nur zum Anzeigen, ändern ist hier nicht erlaubt
        vTSmin = TS.MinDate ' min Zeit 06:00 = Ausgabe aus dem Hauptfeld
        vTEmax = TE.MaxDate ' max Zeit 22:00 Uhr = Ausgabe aus dem Hauptfeld

        ' Sichtbarkeit des Terminzettels
        If WAZaktiv = True Then Button_Terminzettel.Visible = False Else Button_Terminzettel.Visible = True

        ' Namensersetzung ist initial nicht aufgerufen worden
        vRezeptDauer = 0

    End Sub

    ''' <summary>
    ''' The OK button has no DialogResult of its own, so the dialog stays open after the warning and
    ''' closes only on valid times.
    ''' </summary>
    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ' ------------------------------------------------------------------------
        ' Beschreibung: Ist die definierte Zeit innerhalb der Min-Max-Grenzen?

        If TS.Value < vTSmin Or TE.Value > vTEmax Or TE.Value <= TS.Value Then ' Grenzen oder Zeitfehler?
            MessageBox.Show("Die gewählte Zeit ist ungültig!" & vbNewLine &
            "Bitte prüfen und korrigieren Sie die Zeiten.",
            "Zeitbereich fehlerhaft", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else ' Zeitwerte akzeptabel:
            DialogResult = DialogResult.OK ' Zurück zum Aufrufer
            Me.Close() ' Forn gültig - Schließen des Formulares.
        End If
    End Sub


    Private Sub ButtonNamenSuchen_Click(sender As Object, e As EventArgs) Handles ButtonNamenSuchen.Click
        ' ------------------------------------------------------------------------
        ' Beschreibung: Hier wird die Matrix oder die DB (lokal oder Extern) durchgemusstert,
        ' ob dieses Rezept bekannt ist.

        Dim NameersetzungForm As New Form_Patientenauswahl
        NameersetzungForm.defaultPatName = TextBox_T.Text
        NameersetzungForm.defaultRezeptcode = TextBox_N.Text
        If NameersetzungForm.ShowDialog = DialogResult.OK Then
            TextBox_T.Text = NameersetzungForm.ReturnT
            TextBox_N.Text = NameersetzungForm.ReturnN
            ' Val gives 0 for non-numeric text, which turns the duration hints off.
            vRezeptDauer = CInt(Val(NameersetzungForm.ReturnTD))
            HinweisAnzeigen()
        End If
    End Sub

    Private Sub Button_Terminzettel_Click(sender As Object, e As EventArgs) Handles Button_Terminzettel.Click
        ' ------------------------------------------------------------------------
        ' Beschreibung: Hier wird ein Terminzettel 
        ' erstellt und dieser kann von hier aus gedruckt werden
        '               • Termin eintragen
        '               • Person eintragen

        Try
            ' Datum
            Terminlistenfeld(0, 1) = monDatum.AddDays(markierterTermin(0)).ToString("dd.MM.yyyy")
            ' Start
            Terminlistenfeld(1, 1) = TS.Value.ToString("HH:mm")
            ' Dauer
            Terminlistenfeld(4, 1) = (TE.Value - TS.Value).TotalMinutes.ToString
            ' Ende
            Terminlistenfeld(5, 1) = TE.Value.ToString("HH:mm")
            ' Matchcode - PatNummer
            Terminlistenfeld(6, 1) = Matchcode(CInt(Behandler(markierterTermin(1))))
            ' PatName
            Terminlistenfeld(2, 1) = TextBox_T.Text
            ' Rezeptcode
            Terminlistenfeld(3, 1) = TextBox_N.Text
            ' Anzahl der Zeilen ändern
            TerminlisteCount = 1
            ' Druck-Ansicht aufrufen
            Terminliste.Show()
            ' Übersicht aufrufen
            Terminliste.Select()
            '' A4-Druck starten
            Terminliste.Button2_Reload.PerformClick()
        Catch ex As Exception
            ' Errors are logged instead of raised, so the dialog stays open.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Both pickers share this handler, so the hint follows either change.
    ''' </summary>
    Private Sub TS_ValueChanged(sender As Object, e As EventArgs) Handles TE.ValueChanged, TS.ValueChanged
        HinweisAnzeigen()
    End Sub
    Private Sub HinweisAnzeigen()
        ' The prescribed-duration hints take precedence over the 5-minute check. Example: 10:00 to
        ' 10:45 against 60 gives a red "45 / 60".
        If (TE.Value - TS.Value).TotalMinutes < vRezeptDauer And vRezeptDauer > 0 Then
            Label_Hinweis.ForeColor = Color.Red
            Label_Hinweis.Text = "Hinweis: Dauer < Verordnung! (" & (TE.Value - TS.Value).TotalMinutes & " / " & vRezeptDauer.ToString & ")"
        ElseIf (TE.Value - TS.Value).TotalMinutes > vRezeptDauer And vRezeptDauer > 0 Then
            Label_Hinweis.ForeColor = Color.Green
            Label_Hinweis.Text = "Hinweis: Dauer > Verordnung! (" & (TE.Value - TS.Value).TotalMinutes & " / " & vRezeptDauer.ToString & ")"
        ElseIf (TE.Value - TS.Value).TotalMinutes < 5 And TextBox_N.Text = vTerminstatusString(3) Then
            Label_Hinweis.ForeColor = Color.Red
            Label_Hinweis.Text = "Hinweis: Fahrt < 5Minuten!"
        Else
            Label_Hinweis.ForeColor = Color.DarkGray
            Label_Hinweis.Text = "Dauer: " & (TE.Value - TS.Value).TotalMinutes.ToString & "Minuten"
        End If
    End Sub

    ''' <summary>
    ''' FormClosed runs on OK and on cancel, so vTastensperre is reset on every close.
    ''' </summary>
    Private Sub Form_ZeitbereichTextFestlegen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '' Tasten wieder frei geben
        vTastensperre = True
    End Sub
End Class
