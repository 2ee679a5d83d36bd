' Provides an appointment editor whose inputs are compared against stored original values,
' highlighting each changed field in yellow, and whose buttons create a new calendar entry or move
' the selected one. Every edit funnels into Anpassung, which recolours the fields and enables the
' move button only while a calendar entry is marked. Changes to start time or duration first go
' through Editierpanel_TE_NeuBerechnen, which clamps the duration so the end stays before 22:00
' and then sets the end time. Those two handlers detach themselves with EventAUS while they write
' to the controls, and reattach with EventEIN. With Option Compare Text, the string comparisons
' against the original values ignore case.
Option Compare Text

Public Class UserControl3_Editierfeld
    ''' <summary>
    ''' The original values are kept as text in the formats Anpassung compares against: Datum_Org as
    ''' "dd.MM.yyyy", and TS_Org and TE_Org as "HH:mm". TerminVerschieben_Click parses them back
    ''' with CDate.
    ''' </summary>
    Public T_Org As String
    Public N_Org As String
    Public Behandler_Org As Short
    Public Datum_Org As String
    Public TS_Org As String
    Public TD_Org As Short
    Public TE_Org As String

    ''' <summary>
    ''' Holds 11 menu items, indices 0 to 10.
    ''' </summary>
    Public cmRezeptcode(10) As ToolStripMenuItem

    Public Sub Anpassung()
        Try
            Me.SuspendLayout()
            ' The button is disabled only when all three selection indices are -1. Otherwise it is
            ' enabled and every field is compared with its original.
            If markierterTermin(0) = -1 And markierterTermin(1) = -1 And markierterTermin(2) = -1 Then
                TerminVerschieben.Enabled = False
            Else
                TerminVerschieben.Enabled = True
                If N_Neu.Text = N_Org Then
                    TableLayoutPanel_N.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_N.BackColor = Color.Yellow
                End If
                N_Neu.BackColor = TableLayoutPanel_N.BackColor
                If T_Neu.Text = T_Org Then
                    TableLayoutPanel_T.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_T.BackColor = Color.Yellow
                End If
                T_Neu.BackColor = TableLayoutPanel_T.BackColor
                ' Date and times are compared as formatted text, so a change in seconds or to
                ' another time on the same day is not highlighted.
                If Datum_Neu.Value.ToString("dd.MM.yyyy") = Datum_Org Then
                    TableLayoutPanel_Datum.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_Datum.BackColor = Color.Yellow
                End If
                If TS_Neu.Value.ToString("HH:mm") = TS_Org Then
                    TableLayoutPanel_TS.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_TS.BackColor = Color.Yellow
                End If
                ' A selected index of 0 or -1 leaves the panel colour unchanged. List index i
                ' corresponds to Behandler(i - 1).
                If Behandler_Neu.SelectedIndex > 0 Then
                    If Behandler(Behandler_Neu.SelectedIndex - 1) = Behandler_Org Then
                        TableLayoutPanel_Behandler.BackColor = Me.TableLayoutPanel1.BackColor
                    Else
                        TableLayoutPanel_Behandler.BackColor = Color.Yellow
                    End If
                End If
                ' Val turns non-numeric text into 0, so empty text matches an original duration of
                ' 0.
                If Val(TD_Neu.Text) = TD_Org Then
                    TableLayoutPanel_TD.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_TD.BackColor = Color.Yellow
                End If
                TD_Neu.BackColor = TableLayoutPanel_TD.BackColor
                If TE_Neu.Value.ToString("HH:mm") = TE_Org Then
                    TableLayoutPanel_TE.BackColor = Me.TableLayoutPanel1.BackColor
                Else
                    TableLayoutPanel_TE.BackColor = Color.Yellow
                End If
            End If
            Me.ResumeLayout()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Editierpanel_TE_NeuBerechnen()
        Try
            'wenn dauer oder ende manuell geändert wird, kann das zu einem Wert < 0 führen 
            If Val(TD_Neu.Text) < 0 Then
                TD_Neu.Text = "0"
            End If
            'Behandlungsende neu berechnen 
            Dim today As Date = Convert.ToDateTime("22:00")
            Dim ret As Date = today.AddMinutes(0 - TS_Neu.Value.Minute - TS_Neu.Value.Hour * 60)
            Dim TS_Variable As Integer = CInt(Val(ret.ToString("HH")) * 60 + Val(ret.ToString("mm")))

            If TS_Variable < Val(TD_Neu.Text) Then
                TD_Neu.Text = TS_Variable.ToString
            End If
            ' The end time is the start plus the clamped duration. It is set while the handlers
            ' are detached, so it does not trigger another recalculation.
            TE_Neu.Value = TS_Neu.Value.AddMinutes(Val(TD_Neu.Text))
            Anpassung()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
    Private Sub TD_Neu_ValueChanged(sender As Object, e As EventArgs) Handles TD_Neu.TextChanged
        ' Detaching prevents writing TD_Neu.Text during the recalculation from re-entering this
        ' handler.
        EventAUS()
        Editierpanel_TE_NeuBerechnen()
        EventEIN()
        Anpassung()
    End Sub
    Public Sub EventAUS()
        RemoveHandler TD_Neu.TextChanged, AddressOf TD_Neu_ValueChanged
        RemoveHandler TS_Neu.ValueChanged, AddressOf TS_Neu_ValueChanged
    End Sub

    Public Sub EventEIN()
        AddHandler TD_Neu.TextChanged, AddressOf TD_Neu_ValueChanged
        AddHandler TS_Neu.ValueChanged, AddressOf TS_Neu_ValueChanged
    End Sub

    Private Sub TS_Neu_ValueChanged(sender As Object, e As EventArgs) Handles TS_Neu.ValueChanged
        Try
            ' During program start the value is taken as is, without clamping or recalculation.
            If ProgrammstartAktiv = True Then
                Exit Sub
            End If
            EventAUS()
            ' The flags are tested in order for 5, 6 and 7 o'clock. For example, 05:30 with only
            ' vTagesbeginn(1) set is raised to 06:00.
            If TS_Neu.Value.Hour < 5 AndAlso vTagesbeginn(0) = True Then
                TS_Neu.Value = New DateTime(TS_Neu.Value.Year, TS_Neu.Value.Month, TS_Neu.Value.Day, 5, 0, 0)
            Else
                If TS_Neu.Value.Hour < 6 AndAlso vTagesbeginn(1) = True Then
                    TS_Neu.Value = New DateTime(TS_Neu.Value.Year, TS_Neu.Value.Month, TS_Neu.Value.Day, 6, 0, 0)
                Else
                    If TS_Neu.Value.Hour < 7 AndAlso vTagesbeginn(2) = True Then
                        TS_Neu.Value = New DateTime(TS_Neu.Value.Year, TS_Neu.Value.Month, TS_Neu.Value.Day, 7, 0, 0)
                    End If
                End If
            End If

            ' Starts at 22:00 or later become 21:59. The 22:00 cap in the recalculation then
            ' leaves at most 1 minute of duration.
            If TS_Neu.Value.Hour > 21 Then
                TS_Neu.Value = New DateTime(TS_Neu.Value.Year, TS_Neu.Value.Month, TS_Neu.Value.Day, 21, 59, 0)
            End If
            Editierpanel_TE_NeuBerechnen()
            EventEIN()
            Anpassung()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Behandler_Neu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Behandler_Neu.SelectedIndexChanged
        Anpassung()
    End Sub

    Private Sub Datum_Neu_ValueChanged(sender As Object, e As EventArgs) Handles Datum_Neu.ValueChanged
        Anpassung()
    End Sub

    Private Sub T_Neu_TextChanged(sender As Object, e As EventArgs) Handles T_Neu.TextChanged
        Anpassung()
    End Sub

    Private Sub N_Neu_TextChanged(sender As Object, e As EventArgs) Handles N_Neu.TextChanged
        Anpassung()
    End Sub

    Private Async Sub TerminNeuAnlegen_Click(sender As Object, e As EventArgs) Handles TerminNeuAnlegen.Click
        Cursor = Cursors.WaitCursor
        ' The date is read before the awaited call. The time of day is then dropped through the
        ' "yyyy-MM-dd" round-trip, so monDatum lands on midnight of the date shown when the button
        ' was clicked.
        Dim TT As Date = Datum_Neu.Value
        Dim Datum_Variable As Date = CDate(TT.ToString)

        Await Termin_neuAnlegen("Termin neu anlegen", True, True)
        monDatum = CDate(Datum_Variable.ToString("yyyy-MM-dd"))
        Await DatumAnzeigen()
        Cursor = Cursors.Default
    End Sub

    Private Async Sub TerminVerschieben_Click(sender As Object, e As EventArgs) Handles TerminVerschieben.Click
        Dim MeinTagesplan
        Dim BelegteTermineKalender

        ' Both targets are late-bound, so the calendar and occupied-slot arrays of either mode can
        ' be used with the same indexing below.
        If WAZaktiv = True Then
            MeinTagesplan = KalenderWAZ
            BelegteTermineKalender = BelegteTermineWAZ
        Else
            MeinTagesplan = Kalender
            BelegteTermineKalender = BelegteTermine
        End If
        Dim TT As Date = Datum_Neu.Value
        Dim Datum_Variable As Date = CDate(TT.ToString)
        ' wenn ein termin im Kalender ausgewählt ist 
        If ((markierterTermin(0) <> -1) And (markierterTermin(1) <> -1) And (markierterTermin(2) <> -1)) Then
            ' The fourth index selects the field: 0 gives the entry text and 2 gives its time. The
            ' date shown is monDatum plus markierterTermin(0) days.
            If MessageBox.Show("Der Kalendereintrag '" & MeinTagesplan(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy") & " um " & MeinTagesplan(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " wird verschoben." & vbCrLf & vbCrLf & "Sind Sie sicher?", "Sicherheitsabfrage - Termin verschieben", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = vbOK Then
                Cursor = Cursors.WaitCursor
                Await Termin_ausschneiden()
                ' Creation at the new position runs only when the cut leaves MeinReturnInt at 1.
                If MeinReturnInt = 1 Then
                    Await Termin_neuAnlegen("Termin verschieben", True, True)
                    ' A result of 0 after creation refills the editor with the original values,
                    ' with the column index markierterTermin(1) used to pick the Behandler. After
                    ' confirmation, the entry is created again from those values.
                    If MeinReturnInt = 0 Then
                        Call EditierfelderSetzen(Nothing, Nothing, 0, Date.MinValue, Date.MinValue, 0, Date.MinValue, T_Org, N_Org, Behandler(markierterTermin(1)), CDate(Datum_Org), CDate(TS_Org), TD_Org, CDate(TE_Org), True)
                        If MessageBox.Show("Der Kalendereintrag '" & MeinTagesplan(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(markierterTermin(0), markierterTermin(1), markierterTermin(2)), 0) & "' am " & DateAdd("d", markierterTermin(0), monDatum).ToString("dd.MM.yyyy") & " um " & MeinTagesplan(markierterTermin(0), markierterTermin(1), markierterTermin(2), 2) & " wurde gelöscht und wird jetzt wieder angelegt." & vbCrLf & vbCrLf & "Ist das in Ordnung?", "Sicherheitsabfrage - Termin ausschneiden rückgängig machen", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = vbOK Then
                            Await Termin_neuAnlegen("Termin verschieben rückgängig", False, True)
                        End If
                    End If
                End If
                ' The reset happens whether or not the move or the restore ran, so the display
                ' returns to the edited date. The cursor is only reset inside this confirmed
                ' branch.
                monDatum = CDate(Datum_Variable.ToString("yyyy-MM-dd"))   'das Datum wird wieder auf den benötigen Wert zurückgesetzt
                Await DatumAnzeigen()
                Cursor = Cursors.Default
            End If
        Else
            MessageBox.Show("Termin verschieben nicht möglich, da kein Termin ausgewählt ist.", "Fehlermeldung - Termin verschieben", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
