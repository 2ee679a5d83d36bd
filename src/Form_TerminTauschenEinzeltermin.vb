' Shows a source appointment next to a target appointment in a two-column grid, and swaps their
' patient and prescription data when confirmed. The caller sets the write-only properties before
' the form loads, and Load fills column 0 from them. SetTermin2 then fills column 1 from the
' active calendar array, and it must run only after Load, because it writes into the six rows that
' Load creates. The swap button passes each row's pair of values to TerminTauschen and then
' refreshes the calendar sheet. Option Compare Text makes the "@FREI" and duration comparisons
' ignore case.
Option Compare Text

Public Class Form_TerminTauschenEinzeltermin

    Private pBehandlerIndex As Integer
    Public WriteOnly Property BehandlerIndex() As Integer
        Set(ByVal value As Integer)
            pBehandlerIndex = value
        End Set
    End Property

    Private pWochentag As Integer
    Public WriteOnly Property Wochentag() As Integer
        Set(ByVal value As Integer)
            pWochentag = value
        End Set
    End Property

    Private pTS As Date
    Public WriteOnly Property TS() As Date
        Set(ByVal value As Date)
            pTS = value
        End Set
    End Property
    Private pTE As Date
    Public WriteOnly Property TE() As Date
        Set(ByVal value As Date)
            pTE = value
        End Set
    End Property

    Private pT As String
    Public WriteOnly Property T() As String
        Set(ByVal value As String)
            pT = value
        End Set
    End Property
    Private pN As String
    Public WriteOnly Property N() As String
        Set(ByVal value As String)
            pN = value
        End Set
    End Property

    ''' <summary>
    ''' Becomes True once Load has run. It goes back to False only on cancel, so it stays True after
    ''' a completed swap.
    ''' </summary>
    Private Return_Aktiv As Boolean = False
    Public ReadOnly Property Aktiv() As Boolean
        Get
            Return Return_Aktiv
        End Get
    End Property

    ''' <summary>
    ''' Two-digit practitioner numbers for the swap: index 0 is the source and index 1 the target,
    ''' so 7 becomes "07".
    ''' </summary>
    Private pBehandlerXX(1) As String

#Region "Control & GUI functions"
    Private Sub Form_TerminTauschenEinzeltermin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        pBehandlerXX(0) = Behandler(pBehandlerIndex).ToString("00")

        DataGridView1.Rows.Clear()

        DataGridView1.Rows.Add({monDatum.AddDays(pWochentag).ToString("dd.MM.yyyy"), ""})
        DataGridView1.Rows.Add({Matchcode(Behandler(pBehandlerIndex)), ""})
        DataGridView1.Rows.Add({pTS.ToString("HH:mm")})
        ' The duration is shown in minutes as text; for example, 08:00 to 08:45 gives "45". It is
        ' later compared against the target's calendar value.
        DataGridView1.Rows.Add({(pTE - pTS).TotalMinutes.ToString()})
        DataGridView1.Rows.Add({pT})
        DataGridView1.Rows.Add({pN})

        DataGridView1.Rows(0).HeaderCell.Value = "Datum"
        DataGridView1.Rows(1).HeaderCell.Value = "Behandler"
        DataGridView1.Rows(2).HeaderCell.Value = "Termin"
        DataGridView1.Rows(3).HeaderCell.Value = "Dauer"
        DataGridView1.Rows(4).HeaderCell.Value = "Patient"
        DataGridView1.Rows(5).HeaderCell.Value = "Rezeptcode"

        DataGridView1.ClearSelection()

        Return_Aktiv = True
        TopMost = True

    End Sub
    Private Sub Button_Abbrechen_Click(sender As Object, e As EventArgs) Handles Button_Abbrechen.Click
        Return_Aktiv = False
        Close()
    End Sub

    Friend Sub SetTermin2(ByVal pTag As Short, ByVal pBehandler As Short, ByVal pRow As Short)

        ' Both arrays are indexed as (day, practitioner, row, field), where field 0 is the
        ' patient, 1 the prescription code, 2 the time and 3 the duration.
        Dim kal
        Dim bel

        If WAZaktiv Then
            kal = KalenderWAZ
            bel = BelegteTermineWAZ
        Else
            kal = Kalender
            bel = BelegteTermine
        End If

        pBehandlerXX(1) = Behandler(pBehandler).ToString("00")

        DataGridView1.Rows(0).Cells(1).Value = monDatum.AddDays(pTag).ToString("dd.MM.yyyy")
        DataGridView1.Rows(1).Cells(1).Value = Matchcode(Behandler(pBehandler))
        ' Only the first five characters of the time field are kept, which matches the HH:mm
        ' format used in column 0.
        DataGridView1.Rows(2).Cells(1).Value = sLeft(kal(pTag, pBehandler, pRow, 2), 5)
        DataGridView1.Rows(3).Cells(1).Value = kal(pTag, pBehandler, pRow, 3)
        DataGridView1.Rows(4).Cells(1).Value = kal(pTag, pBehandler, pRow, 0)
        DataGridView1.Rows(5).Cells(1).Value = kal(pTag, pBehandler, pRow, 1)

        ' Swapping is blocked for a free slot, for an empty target, or for a code ending in status
        ' string 2. Any other target enables the button.
        If DataGridView1.Rows(5).Cells(1).Value = "@FREI" Then
            Button_Tauschen.Enabled = False
        ElseIf (DataGridView1.Rows(4).Cells(1).Value & DataGridView1.Rows(5).Cells(1).Value).trim = "" Then
            Button_Tauschen.Enabled = False
        ElseIf DataGridView1.Rows(5).Cells(1).Value.Endswith(vTerminstatusString(2)) Then
            Button_Tauschen.Enabled = False
        Else
            Button_Tauschen.Enabled = True
        End If

    End Sub
#End Region

    Private Sub Form_TerminTauschenEinzeltermin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        vTastensperre = True

    End Sub

#Region "Tasks"
    Private Async Sub Button_Tauschen_Click(sender As Object, e As EventArgs) Handles Button_Tauschen.Click

        Try


            ' This compares the text of the source minutes with the raw calendar value, so values
            ' such as "45" and "045" would count as different and trigger the warning.
            If DataGridView1.Rows(3).Cells(0).Value <> DataGridView1.Rows(3).Cells(1).Value Then

                Dim antwort = MessageBox.Show("Vorsicht, Termindauer ist unterschiedlich! Bei einem Tausch werden nur die Patien- und Rezeptdaten getauscht - die Zeiten bleiben beim Termin." & vbCrLf & vbCrLf & "Trotzdem tauschen?", Application.ProductName & " - Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

                If antwort <> DialogResult.OK Then
                    Return
                End If

            End If

            ' Each argument is a pair in the order (source, target), taken row by row from the
            ' grid and the practitioner array.
            Await TerminTauschen({DataGridView1.Rows(0).Cells(0).Value, DataGridView1.Rows(0).Cells(1).Value}, {pBehandlerXX(0), pBehandlerXX(1)}, {DataGridView1.Rows(2).Cells(0).Value, DataGridView1.Rows(2).Cells(1).Value}, {DataGridView1.Rows(3).Cells(0).Value, DataGridView1.Rows(3).Cells(1).Value}, {DataGridView1.Rows(4).Cells(0).Value, DataGridView1.Rows(4).Cells(1).Value}, {DataGridView1.Rows(5).Cells(0).Value, DataGridView1.Rows(5).Cells(1).Value})

            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()

            ' TopMost is switched off first, so that the "Fertig" message box is not hidden behind
            ' this form.
            TopMost = False
            Form_Progressbar.Close()

            MessageBox.Show("Fertig", Application.ProductName & " - Tauschen", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Close()

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
        End Try

    End Sub
#End Region

End Class
