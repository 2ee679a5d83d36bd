Option Compare Text

''' <summary>
''' Multi-select of therapists (active ones, as the Matchcode list holds them). After OK,
''' CheckBox_Alle(nr) tells for every therapist NUMBER 0..99 whether it was chosen.
''' </summary>
Public Class Form_BehandlerAuswahl

    Private vAuswahl(99) As Boolean
    ''' <summary>Therapist number of every list item.</summary>
    Private ReadOnly vNummern As New List(Of Integer)
    Private vAlleSetzen As Boolean

    Public ReadOnly Property CheckBox_Alle(pNummer As Integer) As Boolean
        Get
            If pNummer < 0 Or pNummer > 99 Then Return False
            Return vAuswahl(pNummer)
        End Get
    End Property

    ''' <summary>
    ''' The default instance is shown again for every new year, so the list is built each time
    ''' the window becomes visible; the therapists of the shown columns are preselected.
    ''' </summary>
    Private Sub Form_BehandlerAuswahl_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        vAuswahl = New Boolean(99) {}
        vNummern.Clear()
        CheckedListBox1.Items.Clear()
        For nr As Integer = 1 To 99
            If MatchcodeAktiv(nr) Then
                vNummern.Add(nr)
                CheckedListBox1.Items.Add(Matchcode(nr) & " (" & nr.ToString & ")", Array.IndexOf(Behandler, CByte(nr), 0, 7) >= 0)
            End If
        Next
        vAlleSetzen = True
        CheckBox_AlleAuswaehlen.Checked = CheckedListBox1.Items.Count > 0 And CheckedListBox1.CheckedItems.Count = CheckedListBox1.Items.Count
        vAlleSetzen = False
    End Sub

    Private Sub CheckBox_AlleAuswaehlen_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_AlleAuswaehlen.CheckedChanged
        If vAlleSetzen Then Exit Sub
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, CheckBox_AlleAuswaehlen.Checked)
        Next
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        If CheckedListBox1.CheckedIndices.Count = 0 Then
            MessageBox.Show("Bitte mindestens einen Behandler auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        For Each i As Integer In CheckedListBox1.CheckedIndices
            vAuswahl(vNummern(i)) = True
        Next
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Form_BehandlerAuswahl_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
