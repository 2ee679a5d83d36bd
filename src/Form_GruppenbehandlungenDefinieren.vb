Option Compare Text

''' <summary>
''' Editor of the group templates: rows of flexkcgruppentermine with vorlage = 1 (label,
''' description, preparation, follow-up, maximum number of persons, participants T1..T60/N1..N60).
''' Booked groups are copies with vorlage = 0 and are not touched here.
''' </summary>
Public Class Form_GruppenbehandlungenDefinieren

    ' id of the template shown on the right, -1 = none
    Private vAktuelleID As Integer = -1
    ' fields changed since loading
    Private vGeaendert As Boolean
    ' no change tracking while the fields are filled
    Private vLaden As Boolean

    ''' <summary>
    ''' The editor is one shared instance that is shown again and again, so the list is read each
    ''' time it becomes visible.
    ''' </summary>
    Private Sub Form_GruppenbehandlungenDefinieren_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Runs only when the form becomes visible, not when it is hidden. Passing -1 shows the
        ' first template in the list.
        If Not Me.Visible Then Exit Sub
        Try
            VorlagenLesen(-1)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the template list and shows pID (or the first template when pID is not listed).
    ''' </summary>
    Friend Sub VorlagenLesen(pID As Integer)

        ' vLaden stays True while the grid is cleared and filled. The SelectionChanged events this
        ' raises then exit early instead of loading a template or prompting to save halfway
        ' through the rebuild.
        vLaden = True
        dgv_Gruppen.Rows.Clear()

        Dim vConnection = newSQLconnection()
        Dim vCommand = newSQLcommand()
        vCommand.Connection = vConnection
        vCommand.CommandText = "SELECT id, Bezeichnung FROM flexkcgruppentermine WHERE vorlage=1 ORDER BY id LIMIT 999"
        Dim vReader = vCommand.ExecuteReader()
        While vReader.Read()
            ' The id is shown as three digits, so id 7 appears as "007". Val turns the cell back
            ' into 7 for the lookups below.
            dgv_Gruppen.Rows.Add(Val(vReader("id").ToString).ToString("000"), vReader("Bezeichnung").ToString)
        End While
        vReader.Close()
        vCommand.Dispose()
        vConnection.Close()
        vConnection.Dispose()
        vLaden = False

        ' vZeile stays -1 when pID is not listed, for example -1 or an id deleted meanwhile. It
        ' then falls back to row 0, and only an empty list keeps -1, which leads to
        ' VorlageLaden(-1) and a disabled editor.
        Dim vZeile As Integer = -1
        For i As Integer = 0 To dgv_Gruppen.Rows.Count - 1
            If Val(dgv_Gruppen.Rows(i).Cells(0).Value) = pID Then vZeile = i
        Next
        If vZeile = -1 AndAlso dgv_Gruppen.Rows.Count > 0 Then vZeile = 0

        If vZeile > -1 Then
            ' Setting CurrentCell raises SelectionChanged. vLaden suppresses that event, so the
            ' template is loaded once by the explicit call below and without the save prompt.
            vLaden = True
            dgv_Gruppen.CurrentCell = dgv_Gruppen.Rows(vZeile).Cells(1)
            vLaden = False
            VorlageLaden(CInt(Val(dgv_Gruppen.Rows(vZeile).Cells(0).Value)))
        Else
            VorlageLaden(-1)
        End If

    End Sub

    ''' <summary>Shows the template pID on the right; -1 empties and disables the fields.</summary>
    Friend Sub VorlageLaden(pID As Integer)

        ' Everything is reset first. If pID is not found, for example because it was deleted
        ' meanwhile, the editor is left empty with vAktuelleID -1.
        vLaden = True
        vAktuelleID = -1
        TextBox_Bezeichnung.Text = ""
        TextBox_Beschreibung.Text = ""
        NumericUpDown_Vorbereitung.Value = 0
        NumericUpDown_Nachbereitung.Value = 0
        NumericUpDown_Personenanzahl.Value = 0
        dgv_Teilnehmer.Rows.Clear()
        ' The grid always gets 60 rows, one per participant slot. VorlageSpeichern relies on rows
        ' 0..59 existing.
        For i As Integer = 1 To 60
            dgv_Teilnehmer.Rows.Add(i.ToString, "", "")
        Next

        If pID > -1 Then
            Dim vConnection = newSQLconnection()
            Dim vCommand = newSQLcommand()
            vCommand.Connection = vConnection
            ' The vorlage = 1 condition keeps booked copies from ever being opened as a template.
            vCommand.CommandText = "SELECT * FROM flexkcgruppentermine WHERE id=@id AND vorlage=1"
            vCommand.Parameters.AddWithValue("@id", pID)
            Dim vReader = vCommand.ExecuteReader()
            If vReader.Read() Then
                vAktuelleID = pID
                TextBox_Bezeichnung.Text = vReader("Bezeichnung").ToString
                TextBox_Beschreibung.Text = vReader("Beschreibung").ToString
                ' Each value is clamped to the control's Maximum, because assigning a larger
                ' stored value to Value would throw. A non-numeric value becomes 0 through Val.
                NumericUpDown_Vorbereitung.Value = Math.Min(NumericUpDown_Vorbereitung.Maximum, CDec(Val(vReader("Vorbereitung").ToString)))
                NumericUpDown_Nachbereitung.Value = Math.Min(NumericUpDown_Nachbereitung.Maximum, CDec(Val(vReader("Nachbereitung").ToString)))
                NumericUpDown_Personenanzahl.Value = Math.Min(NumericUpDown_Personenanzahl.Maximum, CDec(Val(vReader("Personenanzahl").ToString)))
                For i As Integer = 1 To 60
                    ' Row i-1 takes column Ti into cell 1 and column Ni into cell 2. NULL columns
                    ' show as empty text.
                    dgv_Teilnehmer.Rows(i - 1).Cells(1).Value = vReader("T" & i.ToString).ToString
                    dgv_Teilnehmer.Rows(i - 1).Cells(2).Value = vReader("N" & i.ToString).ToString
                Next
            End If
            vReader.Close()
            vCommand.Dispose()
            vConnection.Close()
            vConnection.Dispose()
        End If

        ' The panel and both buttons are enabled only when a template was actually read.
        Panel2.Enabled = vAktuelleID > -1
        Button_Speichern.Enabled = vAktuelleID > -1
        Button_Loeschen.Enabled = vAktuelleID > -1
        ' vGeaendert is cleared after filling. The change handlers that fired during filling were
        ' already ignored through vLaden.
        vGeaendert = False
        vLaden = False

    End Sub

    ''' <summary>Writes the fields into the template pID. True when the row was found.</summary>
    Friend Function VorlageSpeichern(pID As Integer) As Boolean

        ' EndEdit commits a participant cell that is still being edited, so its text is in Value
        ' before the rows are read.
        dgv_Teilnehmer.EndEdit()

        Dim vConnection = newSQLconnection()
        Dim vCommand = newSQLcommand()
        vCommand.Connection = vConnection

        Dim vSQL As String = "UPDATE flexkcgruppentermine SET Bezeichnung=@Bezeichnung, Beschreibung=@Beschreibung, Vorbereitung=@Vorbereitung, Nachbereitung=@Nachbereitung, Personenanzahl=@Personenanzahl"
        vCommand.Parameters.AddWithValue("@Bezeichnung", Trim(TextBox_Bezeichnung.Text))
        vCommand.Parameters.AddWithValue("@Beschreibung", TextBox_Beschreibung.Text)
        vCommand.Parameters.AddWithValue("@Vorbereitung", CInt(NumericUpDown_Vorbereitung.Value))
        vCommand.Parameters.AddWithValue("@Nachbereitung", CInt(NumericUpDown_Nachbereitung.Value))
        vCommand.Parameters.AddWithValue("@Personenanzahl", CInt(NumericUpDown_Personenanzahl.Value))
        ' Empty participant cells are stored as NULL, the column default.
        For i As Integer = 1 To 60
            ' The SET list grows by 60 pairs, each with its own parameter. For i = 3 it adds ",
            ' T3=@T3, N3=@N3".
            vSQL &= ", T" & i.ToString & "=@T" & i.ToString & ", N" & i.ToString & "=@N" & i.ToString
            ' Trim turns an empty or never-set cell into "", and the next lines store that as
            ' NULL.
            Dim vT As String = Trim(CStr(dgv_Teilnehmer.Rows(i - 1).Cells(1).Value))
            Dim vN As String = Trim(CStr(dgv_Teilnehmer.Rows(i - 1).Cells(2).Value))
            vCommand.Parameters.AddWithValue("@T" & i.ToString, If(vT = "", CObj(DBNull.Value), CObj(vT)))
            vCommand.Parameters.AddWithValue("@N" & i.ToString, If(vN = "", CObj(DBNull.Value), CObj(vN)))
        Next
        vSQL &= " WHERE id=@id AND vorlage=1"
        vCommand.Parameters.AddWithValue("@id", pID)
        vCommand.CommandText = vSQL
        Dim vAnzahl As Integer = vCommand.ExecuteNonQuery()

        vCommand.Parameters.Clear()
        ' The COMMIT runs on the same connection as the UPDATE, after the parameters have been
        ' cleared.
        vCommand.CommandText = "COMMIT"
        vCommand.ExecuteNonQuery()
        vCommand.Dispose()
        vConnection.Close()
        vConnection.Dispose()

        ' vGeaendert is cleared only when a row was updated. After a failed save the changes still
        ' count as unsaved and will be prompted for again.
        If vAnzahl > 0 Then vGeaendert = False
        Return vAnzahl > 0

    End Function

    ''' <summary>Creates a new template with the table defaults and returns its id.</summary>
    Friend Function VorlageNeu() As Integer

        Dim vConnection = newSQLconnection()
        Dim vCommand = newSQLcommand()
        vCommand.Connection = vConnection
        ' Only vorlage is supplied, so all other columns, including the label, start with the
        ' table defaults.
        vCommand.CommandText = "INSERT INTO flexkcgruppentermine (vorlage) VALUES (@vorlage)"
        vCommand.Parameters.AddWithValue("@vorlage", 1)
        vCommand.ExecuteNonQuery()
        vCommand.Parameters.Clear()
        ' LAST_INSERT_ID is per connection, so it runs on the connection of the insert.
        vCommand.CommandText = "SELECT LAST_INSERT_ID()"
        ' Val converts the scalar to the new id, which VorlagenLesen then selects.
        Dim vID As Integer = CInt(Val(vCommand.ExecuteScalar().ToString))
        vCommand.CommandText = "COMMIT"
        vCommand.ExecuteNonQuery()
        vCommand.Dispose()
        vConnection.Close()
        vConnection.Dispose()
        Return vID

    End Function

    ''' <summary>Deletes the template pID (only a row with vorlage = 1).</summary>
    Friend Function VorlageLoeschen(pID As Integer) As Boolean

        Dim vConnection = newSQLconnection()
        Dim vCommand = newSQLcommand()
        vCommand.Connection = vConnection
        ' The vorlage = 1 condition means a booked group can never be deleted from here, even when
        ' given its id.
        vCommand.CommandText = "DELETE FROM flexkcgruppentermine WHERE id=@id AND vorlage=1"
        vCommand.Parameters.AddWithValue("@id", pID)
        Dim vAnzahl As Integer = vCommand.ExecuteNonQuery()
        vCommand.Parameters.Clear()
        vCommand.CommandText = "COMMIT"
        vCommand.ExecuteNonQuery()
        vCommand.Dispose()
        vConnection.Close()
        vConnection.Dispose()
        Return vAnzahl > 0

    End Function

    ''' <summary>Asks whether unsaved changes are kept. False: the user cancelled.</summary>
    Private Function AenderungenSichern() As Boolean
        ' Nothing is asked when nothing changed or no template is shown.
        If Not vGeaendert OrElse vAktuelleID = -1 Then Return True
        Select Case MessageBox.Show("Die Änderungen an der Gruppe '" & TextBox_Bezeichnung.Text & "' speichern?", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                ' Yes saves into the template being edited and lets the caller go on.
                VorlageSpeichern(vAktuelleID)
                Return True
            Case DialogResult.No
                vGeaendert = False
                Return True
            Case Else
                ' Cancel, or closing the message box, returns False so the caller stays on the
                ' current template.
                Return False
        End Select
    End Function

    Private Sub dgv_Gruppen_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Gruppen.SelectionChanged
        ' Changes made while the grid is being filled are ignored, as is a selection with no
        ' current row.
        If vLaden OrElse dgv_Gruppen.CurrentRow Is Nothing Then Exit Sub
        Dim vID As Integer = CInt(Val(dgv_Gruppen.CurrentRow.Cells(0).Value))
        ' Reselecting the template already shown does nothing. This also covers VorlagenLesen
        ' reselecting it after the user cancels.
        If vID = vAktuelleID Then Exit Sub
        Try
            If Not AenderungenSichern() Then
                ' back to the template being edited
                VorlagenLesen(vAktuelleID)
                Exit Sub
            End If
            VorlageLaden(vID)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button_Neu_Click(sender As Object, e As EventArgs) Handles Button_Neu.Click
        Try
            If Not AenderungenSichern() Then Exit Sub
            ' The id returned by VorlageNeu is passed on so that the new row is selected and
            ' loaded into the editor.
            VorlagenLesen(VorlageNeu())
            TextBox_Bezeichnung.Select()
            TextBox_Bezeichnung.SelectAll()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button_Speichern_Click(sender As Object, e As EventArgs) Handles Button_Speichern.Click
        Try
            If vAktuelleID = -1 Then Exit Sub
            ' An empty or blank label is not saved.
            If Trim(TextBox_Bezeichnung.Text) = "" Then
                MessageBox.Show("Bitte geben Sie eine Bezeichnung ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Not VorlageSpeichern(vAktuelleID) Then
                MessageBox.Show("Die Gruppe konnte nicht gespeichert werden (zwischenzeitlich gelöscht?).", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The list is reread even after a failed save. This shows a changed label and reloads
            ' the fields, which clears vGeaendert.
            VorlagenLesen(vAktuelleID)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button_Loeschen_Click(sender As Object, e As EventArgs) Handles Button_Loeschen.Click
        Try
            If vAktuelleID = -1 Then Exit Sub
            If MessageBox.Show("Die Gruppenvorlage '" & TextBox_Bezeichnung.Text & "' wird gelöscht. Bereits gebuchte Gruppentermine bleiben erhalten." & vbNewLine & vbNewLine & "Sind Sie sicher?",
                               "Sicherheitsabfrage - Gruppe löschen", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then Exit Sub
            ' vGeaendert is reset after deletion, and the list is then reread with the first
            ' remaining template shown.
            VorlageLoeschen(vAktuelleID)
            vGeaendert = False
            VorlagenLesen(-1)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Felder_Changed(sender As Object, e As EventArgs) Handles TextBox_Bezeichnung.TextChanged, TextBox_Beschreibung.TextChanged,
        NumericUpDown_Vorbereitung.ValueChanged, NumericUpDown_Nachbereitung.ValueChanged, NumericUpDown_Personenanzahl.ValueChanged
        ' Any edit made after loading marks the template as changed.
        If Not vLaden Then vGeaendert = True
    End Sub

    Private Sub dgv_Teilnehmer_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Teilnehmer.CellValueChanged
        ' Rows.Add in VorlageLaden also raises this event, which vLaden filters out.
        If Not vLaden Then vGeaendert = True
    End Sub

    Private Sub Form_GruppenbehandlungenDefinieren_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Choosing Cancel in the save prompt keeps the form open.
            If Not AenderungenSichern() Then e.Cancel = True
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Form_GruppenbehandlungenDefinieren_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Sets the shared flag vTastensperre on every close of the editor.
        vTastensperre = True
    End Sub

End Class
