Option Compare Text

''' <summary>
''' Chooses the therapists of the seven calendar columns, stored in wochenplan_lokal.ini
''' [BEHANDLER] as GlobaleVariablenLesen reads it: Set = 0 with Behandler1..7 (therapist numbers,
''' "0" = empty column), or Set = n for the n-th group of seven active therapists. Returns OK when
''' the columns were changed; the caller then reloads everything.
''' </summary>
Public Class Form6_Behandler_bearbeiten

    ''' <summary>Therapist number of every list item (item 0 = empty column).</summary>
    Private ReadOnly vNummern As New List(Of Integer)
    ''' <summary>Active therapists in number order; group n is the n-th run of seven.</summary>
    Private ReadOnly vAktive As New List(Of Integer)
    Private vSetAlt As Integer

    Private Function Spalten() As ComboBox()
        Return {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6, ComboBox7}
    End Function

    ''' <summary>
    ''' The default instance is shown again after every change, so the lists are built each time
    ''' the window becomes visible.
    ''' </summary>
    Private Sub Form6_Behandler_bearbeiten_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Try
            Initialisieren()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Friend Sub Initialisieren()
        vNummern.Clear()
        vAktive.Clear()
        vNummern.Add(0)
        For nr As Integer = 1 To 99
            If MatchcodeAktiv(nr) Then vAktive.Add(nr)
            ' Inactive therapists stay selectable while a column still shows them.
            If MatchcodeAktiv(nr) OrElse Array.IndexOf(Behandler, CByte(nr), 0, 7) >= 0 Then vNummern.Add(nr)
        Next

        For Each vSpalte As ComboBox In Spalten()
            vSpalte.Items.Clear()
            vSpalte.Items.Add("(leer)")
            For i = 1 To vNummern.Count - 1
                vSpalte.Items.Add(Matchcode(vNummern(i)) & " (" & vNummern(i).ToString & ")")
            Next
        Next

        ' Set 0 = own columns, Set n = group n of the active therapists.
        ComboBox_Set.Items.Clear()
        ComboBox_Set.Items.Add("Spalten frei wählen")
        Dim vGruppen As Integer = Math.Max(1, (vAktive.Count + 6) \ 7)
        For g = 1 To vGruppen
            Dim vNamen As New List(Of String)
            For Each nr In GruppenBehandler(g)
                If nr > 0 Then vNamen.Add(Matchcode(nr))
            Next
            ComboBox_Set.Items.Add("Gruppe " & g.ToString & ": " & String.Join(", ", vNamen))
        Next

        vSetAlt = CInt(Val(iniLesen("wochenplan_lokal.ini", "BEHANDLER", "Set", False, "1")))
        For i = 0 To 6
            Spalten()(i).SelectedIndex = Math.Max(0, vNummern.IndexOf(Behandler(i)))
        Next
        If vSetAlt >= 0 And vSetAlt < ComboBox_Set.Items.Count Then
            ComboBox_Set.SelectedIndex = vSetAlt
        Else
            ComboBox_Set.SelectedIndex = 0
        End If
        SpaltenFreigeben()
    End Sub

    ''' <summary>The seven therapist numbers of group pGruppe (0 where the group has fewer).</summary>
    Private Function GruppenBehandler(pGruppe As Integer) As Integer()
        Dim vErgebnis(6) As Integer
        For i = 0 To 6
            Dim k As Integer = (pGruppe - 1) * 7 + i
            If k >= 0 And k < vAktive.Count Then vErgebnis(i) = vAktive(k)
        Next
        Return vErgebnis
    End Function

    Private Sub ComboBox_Set_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_Set.SelectedIndexChanged
        If ComboBox_Set.SelectedIndex > 0 Then
            Dim vGruppe() As Integer = GruppenBehandler(ComboBox_Set.SelectedIndex)
            For i = 0 To 6
                Spalten()(i).SelectedIndex = Math.Max(0, vNummern.IndexOf(vGruppe(i)))
            Next
        End If
        SpaltenFreigeben()
    End Sub

    ''' <summary>A group fixes the columns; only "Spalten frei wählen" lets them be chosen.</summary>
    Private Sub SpaltenFreigeben()
        For Each vSpalte As ComboBox In Spalten()
            vSpalte.Enabled = (ComboBox_Set.SelectedIndex = 0)
        Next
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Try
            ' The calendar finds a therapist's column by the first match, so a second column of the
            ' same therapist would stay empty.
            Dim vDoppelt As String = DoppelterBehandler()
            If vDoppelt > "" Then
                MessageBox.Show(vDoppelt & " ist mehreren Spalten zugeordnet. Bitte jeden Behandler nur einmal wählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If BehandlerSpeichern(ComboBox_Set.SelectedIndex) Then
                DialogResult = DialogResult.OK
            Else
                DialogResult = DialogResult.Cancel
            End If
            Me.Close()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>Matchcode of a therapist chosen for more than one column, or "".</summary>
    Friend Function DoppelterBehandler() As String
        Dim vGesehen As New List(Of Integer)
        For Each vSpalte As ComboBox In Spalten()
            Dim vIndex As Integer = vSpalte.SelectedIndex
            If vIndex > 0 And vIndex < vNummern.Count Then
                If vGesehen.Contains(vNummern(vIndex)) Then Return Matchcode(vNummern(vIndex))
                vGesehen.Add(vNummern(vIndex))
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes Set and Behandler1..7 (the columns as chosen, also for a group, so that a later
    ''' free choice starts from them). Returns False when nothing changed.
    ''' </summary>
    Friend Function BehandlerSpeichern(pSet As Integer) As Boolean
        Dim vNeu(6) As Integer
        Dim vGeaendert As Boolean = (pSet <> vSetAlt)
        For i = 0 To 6
            Dim vIndex As Integer = Spalten()(i).SelectedIndex
            If vIndex > 0 And vIndex < vNummern.Count Then vNeu(i) = vNummern(vIndex)
            If vNeu(i) <> Behandler(i) Then vGeaendert = True
        Next
        If Not vGeaendert Then Return False

        iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Set", pSet.ToString)
        For i = 0 To 6
            iniSchreiben("wochenplan_lokal.ini", "BEHANDLER", "Behandler" & (i + 1).ToString, vNeu(i).ToString)
        Next
        vSetAlt = pSet
        WriteLogging(cTexte(15), "Behandlerspalten: Set " & pSet.ToString & ", " & String.Join(",", vNeu), 42, TraceEventType.Information)
        Return True
    End Function

    Private Sub Form6_Behandler_bearbeiten_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
