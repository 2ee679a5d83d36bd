' Shows the group appointment templates (rows of flexkcgruppentermine with vorlage=1) in a grid
' and lets the user pick one. The chosen name, an ID-based code and a participant flag are read
' back through the read-only properties. Both the Load handler and the template-editor button
' refill the grid through GrupenlisteNeuLaden and then prefill the text boxes from the current
' row. vLoadReady stays False during each refill, so selection events raised while rows are
' cleared and added are ignored.
Imports System.ComponentModel

Public Class Form_Gruppenauswahl

    Private vArtGruppe As Integer

    ''' <summary>
    ''' These two are set only by the OK button, so closing the form any other way leaves their
    ''' previous values.
    ''' </summary>
    Private T_Return As String = ""
    Private N_Return As String = ""
    ''' <summary>
    ''' A single flag for the whole form, not per row. It is set True after each successful reload
    ''' that has a current row.
    ''' </summary>
    Private Teilnehmer_Return As Boolean = False

    Public ReadOnly Property ReturnT As String
        Get
            Return T_Return
        End Get
    End Property

    Public ReadOnly Property ReturnN As String
        Get
            Return N_Return
        End Get
    End Property

    Public ReadOnly Property ReturnTeilnehmer As Boolean
        Get
            Return Teilnehmer_Return
        End Get
    End Property

    ''' <summary>
    ''' Guards SelectionChanged and is False while the grid is being rebuilt.
    ''' </summary>
    Private vLoadReady As Boolean

    Private Sub Button_OK_Click(sender As System.Object, e As System.EventArgs) Handles Button_OK.Click

        ' Takes the text boxes rather than the grid, so any edits the user typed are returned.
        T_Return = TextBox_Name.Text
        N_Return = TextBox_Rezeptcode.Text

        Me.Close()

    End Sub

    Private Sub dgv_Gruppen1_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgv_Gruppen1.SelectionChanged

        Try

            If vLoadReady = False Then Exit Sub

            ' sender is late-bound. CurrentRow is Nothing when the grid is empty.
            If sender.CurrentRow Is Nothing Then Exit Sub

            TextBox_Name.Text = sender.Rows(sender.CurrentRow.Index).Cells(1).Value
            ' Cell 0 holds the zero-padded ID, so id 7 gives "007" followed by
            ' vTerminstatusString(2).
            TextBox_Rezeptcode.Text = sender.Rows(sender.CurrentRow.Index).Cells(0).Value & vTerminstatusString(2)

        Catch ex As Exception

            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)

        End Try

        Exit Sub
    End Sub

    Private Sub dgv_Gruppen1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Gruppen1.CellClick

        ' Column 6 is the "ja / nein" column. Every click in it flips the flag, whichever row was
        ' clicked.
        If e.ColumnIndex = 6 Then

            Teilnehmer_Return = Not Teilnehmer_Return
            If Teilnehmer_Return = True Then
                TextBox_Teilnehmer.Text = "Teilnehmer übernehmen"
            Else
                TextBox_Teilnehmer.Text = "keine Teilnehmer"
            End If

        End If

    End Sub


    Private Sub Form_Gruppenauswahl_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Runs on every close, whether or not OK was pressed.
        vTastensperre = True

    End Sub

    Private Async Function GrupenlisteNeuLaden() As Task(Of Boolean)

        ' Yields once before the query. After that, the reading runs synchronously on the UI
        ' thread.
        Await Task.Delay(10)

        Try

            Dim ConnectionB = newSQLconnection()
            Dim SQLCommandB = newSQLcommand()
            SQLCommandB.Connection = ConnectionB
            Dim readerB = newSQLdataReader()
            Dim sqlB As String = ""
            Try

            sqlB = "SELECT * FROM flexkcgruppentermine WHERE vorlage=1 LIMIT 999"
            SQLCommandB.CommandText = sqlB
            readerB = SQLCommandB.ExecuteReader
            ' Clearing raises SelectionChanged, which the callers suppress by setting vLoadReady
            ' False first.
            dgv_Gruppen1.Rows.Clear()
            While readerB.Read

                ' Val plus the format pads numbers, so an id of 7 becomes "007" and a Vorbereitung
                ' of 5 becomes "05". Values wider than the pattern are kept whole.
                dgv_Gruppen1.Rows.Add(Val(readerB("id")).ToString("000"), readerB("Bezeichnung").ToString,
                                       Val(readerB("Vorbereitung")).ToString("00"),
                                       Val(readerB("Nachbereitung")).ToString("00"), Val(readerB("Personenanzahl")).ToString("00"),
                                       readerB("Beschreibung").ToString,
                                       "ja / nein")

                dgv_Gruppen1.Rows.Item(dgv_Gruppen1.RowCount - 1).Cells(6).ToolTipText = "Teilnehmende Personen:" & vbNewLine
                ' Each pass reads two participants, T(iT)/N(iT) and T(iT+1)/N(iT+1), so the table needs
                ' columns T1 to T60 and N1 to N60. A missing column throws, and the method returns False.
                For iT As Integer = 1 To 59 Step 2

                    dgv_Gruppen1.Rows.Item(dgv_Gruppen1.RowCount - 1).Cells(6).ToolTipText = (dgv_Gruppen1.Rows.Item(dgv_Gruppen1.RowCount - 1).Cells(6).ToolTipText &
                                                      readerB("T" & iT.ToString).ToString & vbTab &
                                                     readerB("N" & iT.ToString).ToString & vbTab & vbTab &
                                                     readerB("T" & (iT + 1).ToString).ToString & vbTab &
                                                     readerB("N" & (iT + 1).ToString).ToString & vbNewLine)

                Next

            End While

            ' The Finally block still closes the reader and connection before the result is
            ' returned.
            Return True
            Finally
                If readerB IsNot Nothing Then readerB.Close()

                ConnectionB.Close()
                SQLCommandB.Dispose()
                ConnectionB.Dispose()
            End Try

        Catch ex As Exception

            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)

        End Try

        ' Reached only after an exception has been logged.
        Return False

    End Function


    Private Async Sub Form_Gruppenauswahl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        vLoadReady = False
        ' Stays False if the reload failed, so later selection changes keep being ignored.
        vLoadReady = Await GrupenlisteNeuLaden()

        If vLoadReady = True AndAlso dgv_Gruppen1.CurrentRow IsNot Nothing Then

            TextBox_Name.Text = dgv_Gruppen1.Rows(dgv_Gruppen1.CurrentRow.Index).Cells(1).Value
            TextBox_Rezeptcode.Text = dgv_Gruppen1.Rows(dgv_Gruppen1.CurrentRow.Index).Cells(0).Value & vTerminstatusString(2)
            ' Repeats what SelectionChanged would have done, because that handler was suppressed
            ' during the refill.
            Teilnehmer_Return = True
            TextBox_Teilnehmer.Text = "Teilnehmer übernehmen"

        End If

    End Sub

    Private Async Sub Button_Gruppenvorlagen_Click(sender As Object, e As EventArgs) Handles Button_Gruppenvorlagen.Click

        ' ShowDialog blocks until the editor closes, so the reload picks up its changes.
        Form_GruppenbehandlungenDefinieren.ShowDialog()
        vLoadReady = False
        vLoadReady = Await GrupenlisteNeuLaden()

        If vLoadReady = True AndAlso dgv_Gruppen1.CurrentRow IsNot Nothing Then

            TextBox_Name.Text = dgv_Gruppen1.Rows(dgv_Gruppen1.CurrentRow.Index).Cells(1).Value
            TextBox_Rezeptcode.Text = dgv_Gruppen1.Rows(dgv_Gruppen1.CurrentRow.Index).Cells(0).Value & vTerminstatusString(2)
            Teilnehmer_Return = True
            TextBox_Teilnehmer.Text = "Teilnehmer übernehmen"

        End If

    End Sub
End Class
