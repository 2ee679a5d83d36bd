' Handles drag-and-drop placement and the context-menu move, copy and insert-marker actions for
' one practitioner's day column in the calendar grid. TerminBlockCheck compares a dragged block
' with the target row's status from TerminStatusErmitteln. The block's durations and buffer flags
' come from vDragBlock, and the function returns five strings: a status code and HH:mm times. The
' move and copy handlers collect the selected rows of the column named by markierterTermin into a
' 'day;practitioner;row…' string and pass it through TerminBlockBildenDragDrop. They store the
' result in KalenderMarkierung(3) and set vStatusMarkierung, which decides whether the insert menu
' is enabled and which colour the status strip on Kalenderblatt shows. markierterTermin is shared
' state written by TerminEinfuegenMarkieren, and the handlers read it to find the right grid.
' Option Compare Text makes every string =, <> and > comparison here case-insensitive.
Option Compare Text
Imports System.Windows.Forms.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data
Imports System.Math

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Returns a String(4) boxed as Object. Entry 0 is the code: "-1" means the block index is too
    ''' short, "0" means no room or an occupied cell, "1" means the block fits, "2" means it fits
    ''' only by dropping a buffer, "3" means an upper neighbour or an overlap warning, and "4" means
    ''' a lower neighbour. Entries 1 to 4 hold HH:mm times, or for 3 and 4 the neighbour's status
    ''' field 15. When an exception is logged the caller receives Nothing.
    ''' </summary>
    Private Function TerminBlockCheck(pTag As Int16, pBehandler As Int16, pRow As Int16, pBlockindex As String, pMove As Boolean) As Object

        Try
            Dim vResult(4) As String
            vResult(0) = "0"
            vResult(1) = ""
            vResult(2) = ""
            vResult(3) = ""
            vResult(4) = ""

            Dim vStatus() As String = TerminStatusErmitteln(pTag, pBehandler, pRow)

            ' Element 0 is the source day text and element 1 the source practitioner index; they
            ' tell a drop into the block's own column from a drop elsewhere.
            Dim vMarkerBehandlerUndTag() = Split(vDragBlock(0, 3), ";")
            Dim v_Datum As String
            Dim v_Behandler As Int16
            Dim v_CellMarker(11) As Int32
            Dim vResult_CellMarker() As Integer
            Dim v_CellMarker_i As UInt32


            ' The day text must match the format held in the source marker: weekday name only in
            ' WAZaktiv mode, otherwise weekday plus full date, or the same-column test never
            ' matches.
            If (WAZaktiv) Then
                v_Datum = monDatum.AddDays(pTag).ToString("dddd")
            Else
                v_Datum = monDatum.AddDays(pTag).ToString("ddd dd.MM.yyyy")
            End If
            v_Behandler = Convert.ToInt16(vMarkerBehandlerUndTag(1).Trim)

            ' Entries 0 to 2 are the block's core length and its lead and trailing buffers, used
            ' as minutes in AddMinutes below; drag entry 4 is a bit set of buffer flags.
            v_CellMarker(0) = Val(vDragBlock(0, 0))
            v_CellMarker(1) = Val(vDragBlock(0, 1))
            v_CellMarker(2) = Val(vDragBlock(0, 2))
            v_CellMarker_i = Val(vDragBlock(0, 4))

            ' Bits 1 and 2 choose the lead-buffer mode, and bit 1 wins if both are set; bits 4 and
            ' 8 below do the same for the trailing buffer. Example: flags 6 give lead mode 2 and
            ' trailing mode 1.
            If (v_CellMarker_i And 1) = 1 Then
                v_CellMarker(3) = 1
            ElseIf (v_CellMarker_i And 2) = 2 Then
                v_CellMarker(3) = 2
            Else
                v_CellMarker(3) = 0
            End If

            If (v_CellMarker_i And 4) = 4 Then
                v_CellMarker(4) = 1
            ElseIf (v_CellMarker_i And 8) = 8 Then
                v_CellMarker(4) = 2
            Else
                v_CellMarker(4) = 0
            End If

            If vStatus(4) = "5" Then
                v_CellMarker(5) = Val(vStatus(5))
            Else
                v_CellMarker(5) = 0
            End If
            ' Entries 5 and 6 end up as status fields 10 and 11 of the target row, the minutes
            ' that row offers for the lead and trailing buffers, as the fit test below compares
            ' them.
            v_CellMarker(5) = Val(vStatus(10))
            If vStatus(6) = "5" Then
                v_CellMarker(6) = Val(vStatus(7))
            Else
                v_CellMarker(6) = 0
            End If
            v_CellMarker(6) = Val(vStatus(11))

            ' Entries 7 and 8 are the buffer minutes still missing after what the row offers,
            ' clamped at zero, and entry 9 is the total span needed. Example: core 30, buffers 10
            ' and 15, offered 4 and 20 give missing 6 and 0, total 36.
            v_CellMarker(7) = v_CellMarker(1) - v_CellMarker(5)
            If v_CellMarker(7) < 0 Then v_CellMarker(7) = 0

            v_CellMarker(8) = v_CellMarker(2) - v_CellMarker(6)
            If v_CellMarker(8) < 0 Then v_CellMarker(8) = 0

            v_CellMarker(9) = v_CellMarker(0) + v_CellMarker(7) + v_CellMarker(8)

            ' In mode 1 a buffer may be dropped, so entry 10 is the total without the missing lead
            ' and entry 11 the total without the missing trail; in the example with lead mode 1,
            ' entry 10 is 30.
            If v_CellMarker(3) = 1 Then
                v_CellMarker(10) = v_CellMarker(9) - v_CellMarker(7)
            Else
                v_CellMarker(10) = v_CellMarker(9)
            End If

            If v_CellMarker(4) = 1 Then
                v_CellMarker(11) = v_CellMarker(9) - v_CellMarker(8)
            Else
                v_CellMarker(11) = v_CellMarker(9)
            End If


            Dim vArray1() = Split(pBlockindex, ";")
            Dim vBereitsBelegt As Boolean
            Dim vMinCell As Integer
            Dim vMaxCell As Integer
            Dim vMinCellStatus() As String, vMaxCellStatus() As String


            vBereitsBelegt = False

            ' The index needs the day, the practitioner and at least one row; otherwise "-1" is
            ' returned before any neighbour lookup.
            If vArray1.Length < 3 Then
                vResult(0) = "-1"
                TerminBlockCheck = vResult
                Exit Function
            End If

            ' Neighbour rows lie one above the first listed row and one below the last, which
            ' assumes top-to-bottom order, and one further out on a side that has a buffer flag.
            ' Example: rows 12;13;14 with flags 1 give 10 and 15.
            vMinCell = Val(vArray1(2)) - 1
            vMaxCell = Val(vArray1(vArray1.Length - 1)) + 1


            If (v_CellMarker_i And 3) > 0 Then
                vMinCell = vMinCell - 1
            End If

            If (v_CellMarker_i And 12) > 0 Then
                vMaxCell = vMaxCell + 1
            End If

            ReDim vMinCellStatus(15)
            ReDim vMaxCellStatus(15)


            ' Neighbours are looked up only for a drop into the block's own column; status field
            ' 15 is compared as a date-time to see whether the target row belongs to the
            ' appointment just above or just below.
            If v_Datum = vMarkerBehandlerUndTag(0) And v_Behandler = pBehandler Then

                vMinCellStatus = TerminStatusErmitteln(pTag, pBehandler, vMinCell)
                vMaxCellStatus = TerminStatusErmitteln(pTag, pBehandler, vMaxCell)

                If Convert.ToDateTime(vStatus(15)) = Convert.ToDateTime(vMinCellStatus(15)) Then      'Markierter Termin würde in einen angrenzenden Termin verschoben
                    '   Dragendete also direkt auf den oberen vorhandenen Termin
                    vResult(0) = "3"
                    vResult(3) = vMinCellStatus(15)
                    ' The array literal replaces every earlier entry, so code 3 carries the upper
                    ' neighbour's field 15 in all four time slots.
                    vResult = {"3", vMinCellStatus(15), vMinCellStatus(15), vMinCellStatus(15), vMinCellStatus(15)}
                    TerminBlockCheck = vResult
                    Exit Function
                ElseIf Convert.ToDateTime(vStatus(15)) = Convert.ToDateTime(vMaxCellStatus(15)) Then      'Markierter Termin würde in einen angrenzenden Termin verschoben
                    '   Dragendete also direkt auf den unteren vorhandenen Termin
                    vResult(0) = "4"
                    ' Next to the lower neighbour the code is 4 only for a move and 1 otherwise;
                    ' the literal below keeps just that code and fills the four slots with the
                    ' lower neighbour's field 15.
                    If pMove = False Then vResult(0) = "1"
                    vResult(1) = vMinCellStatus(15)
                    vResult(3) = Convert.ToDateTime(vStatus(2)).AddMinutes(Val(vStatus(3)) - v_CellMarker(8) - v_CellMarker(0)).ToString("HH:mm")
                    vResult = {vResult(0), vMaxCellStatus(15), vMaxCellStatus(15), vMaxCellStatus(15), vMaxCellStatus(15)}
                    TerminBlockCheck = vResult
                    Exit Function

                Else
                    ' A same-column drop that touches neither neighbour falls through to the
                    ' ordinary free-space test.
                    vBereitsBelegt = True

                End If

            End If

            If v_Datum <> vMarkerBehandlerUndTag(0) Or v_Behandler <> pBehandler Or vBereitsBelegt = True Then

                ' Status field 0 "1" marks a free cell; fields 8 and 9 are summed and compared
                ' with the needed minutes. The tests run in order: an exact core fit with a mode-1
                ' buffer gives 3, a full-span fit gives 1, a fit after dropping a buffer gives 2,
                ' and otherwise the function returns 0.
                If vStatus(0) = "1" Then
                    If Val(vStatus(8)) + Val(vStatus(9)) = v_CellMarker(0) And Val(vStatus(10)) >= v_CellMarker(1) And Val(vStatus(11)) >= v_CellMarker(2) And (v_CellMarker(3) = 1 Or v_CellMarker(4) = 1) Then
                        '   NEU Dragstatus=3 ist eigentlich ein reiner Warnhinweis auf eine Überlappung
                        vResult(0) = "3"
                    ElseIf Val(vStatus(8)) + Val(vStatus(9)) >= v_CellMarker(9) Then
                        '   Feld ist gross genug, Status = 1 Block kann eingefügt werden
                        vResult(0) = "1"
                    ElseIf (v_CellMarker_i = 5 And Val(vStatus(8)) + Val(vStatus(9)) >= v_CellMarker(0)) Or _
                          ((v_CellMarker_i And 1) = 1 And Val(vStatus(8)) + Val(vStatus(9)) >= v_CellMarker(11)) Or _
                          ((v_CellMarker_i And 4) = 4 And Val(vStatus(8)) + Val(vStatus(9)) >= v_CellMarker(10)) Then
                        ' Flags 5, both buffers in mode 1, need only the core length; with lead
                        ' bit 1 the free minutes are compared with entry 11, and with trailing bit
                        ' 4 with entry 10.
                        vResult(0) = "2"
                    Else
                        '   Feld ist zu klein um einen Block einzufügen
                        vResult(0) = "0"
                        TerminBlockCheck = vResult
                        Exit Function
                    End If

                    ' Entry 1 is the start: the target time moved back by field 8 minutes and, in
                    ' lead mode 2, forward by the missing lead. Example: 10:00, field 8 of 15 and
                    ' missing lead 6 give 09:51.
                    If v_CellMarker(3) = 2 Then '   Start darf gedrückt werden
                        vResult(1) = Convert.ToDateTime(vStatus(2)).AddMinutes((Val(vStatus(8)) * -1) + v_CellMarker(7)).ToString("HH:mm")
                    Else   '   Erster Termin, daher nicht vorschieben, aber für Endzeit puffern
                        vResult(1) = Convert.ToDateTime(vStatus(2)).AddMinutes(Val(vStatus(8)) * -1).ToString("HH:mm")
                    End If

                    ' Entry 2 is filled only when a lead buffer mode is set; otherwise it stays
                    ' empty.
                    If v_CellMarker(3) > 0 Then
                        vResult(2) = Convert.ToDateTime(vStatus(2)).AddMinutes((Val(vStatus(8)) * -1)).ToString("HH:mm")
                    End If
                    ' Entries 3 and 4 are the target time plus field 3 minus the core, and entry 3
                    ' also minus the missing trail. Example: 10:00, field 3 of 60, core 30 and
                    ' missing trail 0 give 10:30 for both.
                    vResult(3) = Convert.ToDateTime(vStatus(2)).AddMinutes(Val(vStatus(3)) - v_CellMarker(8) - v_CellMarker(0)).ToString("HH:mm")
                    vResult(4) = Convert.ToDateTime(vStatus(2)).AddMinutes(Val(vStatus(3)) - v_CellMarker(0)).ToString("HH:mm")


                Else   '   Nicht markierte Zelle enthält einen Termin. So dunkelorangerot
                    ' An occupied cell leaves the code at "0" and only informs the user, naming
                    ' the target row.
                    MessageBox.Show("Die gewählte Terminzeit ist belegt bzw. außerhalb der Arbeitszeit. " & pRow.ToString & vbNewLine _
                                & "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)  '   Feld ist belegt

                End If

            Else
                MessageBox.Show("Ein verschieben von Terminblöcken in ein direkt angrenzendes Zeitfenster erfolgt " & _
                                "über 'Termin ändern' oder das Kontextmenü (rechte Maustaste) - " & _
                                "nicht per Drag & Drop." & vbNewLine _
                             & "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                vResult(0) = "-2"
            End If

            ' Codes 1, 2 and 3 from the free-space test, and 0 from an occupied cell, are returned
            ' here.
            TerminBlockCheck = vResult

        Catch ex As Exception
            ' The exception is logged and no result is assigned, so the function yields Nothing.
            Dim vReturn As Integer
            ErrorLogging(ex, vReturn, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' While detached, selection changes do not reach DataGridView1_SelectionChanged; pair each
    ''' call with EreignisEin.
    ''' </summary>
    Public Function EreignisStop()
        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
    End Function

    ''' <summary>
    ''' Each AddHandler adds one more subscription, so calling this without a preceding EreignisStop
    ''' makes the handler run twice per change.
    ''' </summary>
    Public Function EreignisEin()
        AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
    End Function

    Private Sub ContextMenu_TerminVerschieben_Click(sender As Object, e As EventArgs) Handles ContextMenu_TerminVerschieben.Click
        Try
            Dim vString As String
            Dim vArray() As Object
            Dim vForm As Control
            Dim vFormTmp() As Object
            Dim v_Wochentag As Integer
            Dim v_BehandlerIndex As Integer
            Dim i As Object
            Dim vRow_i As Object

            ' These indexes pick one of seven day controls and seven practitioner columns; an
            ' unset marker of -1 ends in the logged exception.
            v_Wochentag = markierterTermin(0)
            v_BehandlerIndex = markierterTermin(1)

            vFormTmp = {Kalenderblatt.UC_KalenderTag1,
                           Kalenderblatt.UC_KalenderTag2,
                           Kalenderblatt.UC_KalenderTag3,
                           Kalenderblatt.UC_KalenderTag4,
                           Kalenderblatt.UC_KalenderTag5,
                           Kalenderblatt.UC_KalenderTag6,
                           Kalenderblatt.UC_KalenderTag7}

            vArray = {vFormTmp(markierterTermin(0)).UC_BehandlerTag1,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag2,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag3,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag4,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag5,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag6,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag7}


            ' Builds 'day;practitioner;row;row…' from the marked column's selected rows, in the
            ' order SelectedRows lists them.
            vString = v_Wochentag.ToString & ";" & v_BehandlerIndex.ToString
            For i = 0 To vArray(v_BehandlerIndex).DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) - 1
                vString = vString & ";" & vArray(v_BehandlerIndex).DataGridView1.SelectedRows(i).Index.ToString
            Next

            ' Under text comparison the string is greater than the bare prefix only once a row was
            ' appended, so an empty selection skips block building.
            If vString > (v_Wochentag).ToString & ";" & v_BehandlerIndex.ToString Then    '- Wert muss größer sein als der erste Markierungswert
                vString = TerminBlockBildenDragDrop(vString)
                ' Substring(4) drops four characters, the length of the 'd;b;' prefix when both
                ' indexes are single digits, as the seven-entry arrays imply.
                KalenderMarkierung(3) = vString.Substring(4)
                Terminspalte_MarkierungMerken(v_Wochentag, v_BehandlerIndex, vString.Substring(4))
                ' Status 3 marks a pending move shown in yellow; copy uses 2 in light green, and
                ' any other value disables inserting.
                vStatusMarkierung = 3

            End If

            If vStatusMarkierung = 2 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.LightGreen

            ElseIf vStatusMarkierung = 3 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.Yellow

            Else
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = False
                Kalenderblatt.StatusStrip1.BackColor = Control.DefaultBackColor

            End If
            vTastensperre = True

        Catch ex As Exception
            Dim vReturn As Integer
            ErrorLogging(ex, vReturn, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ContextMenu_TerminKopieren_Click(sender As Object, e As EventArgs) Handles ContextMenu_TerminKopieren.Click
        Try
            Dim vString As String
            Dim vArray() As Object
            Dim vForm As Control
            Dim vFormTmp() As Object
            Dim v_Wochentag As Integer
            Dim v_BehandlerIndex As Integer
            Dim i As Object
            Dim vRow_i As Object

            v_Wochentag = markierterTermin(0)
            v_BehandlerIndex = markierterTermin(1)

            vFormTmp = {Kalenderblatt.UC_KalenderTag1,
                           Kalenderblatt.UC_KalenderTag2,
                           Kalenderblatt.UC_KalenderTag3,
                           Kalenderblatt.UC_KalenderTag4,
                           Kalenderblatt.UC_KalenderTag5,
                           Kalenderblatt.UC_KalenderTag6,
                           Kalenderblatt.UC_KalenderTag7}

            vArray = {vFormTmp(markierterTermin(0)).UC_BehandlerTag1,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag2,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag3,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag4,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag5,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag6,
            vFormTmp(markierterTermin(0)).UC_BehandlerTag7}


            ' Unlike the move handler, copy returns at once with no selection, leaving the menu
            ' and status strip unchanged.
            If vArray(v_BehandlerIndex).DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) < 1 Then
                Exit Sub
            End If


            vString = v_Wochentag.ToString & ";" & v_BehandlerIndex.ToString
            For i = 0 To vArray(v_BehandlerIndex).DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) - 1
                vString = vString & ";" & vArray(v_BehandlerIndex).DataGridView1.SelectedRows(i).Index.ToString
            Next

            If vString > (v_Wochentag).ToString & ";" & v_BehandlerIndex.ToString Then    '- Wert muss größer sein als der erste Markierungswert
                vString = TerminBlockBildenDragDrop(vString)
                KalenderMarkierung(3) = vString.Substring(4)
                Terminspalte_MarkierungMerken(v_Wochentag, v_BehandlerIndex, vString.Substring(4))
                ' Status 2 marks a pending copy; the insert menu is enabled for both 2 and 3.
                vStatusMarkierung = 2

            End If

            If vStatusMarkierung = 2 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.LightGreen

            ElseIf vStatusMarkierung = 3 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.Yellow

            Else
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = False
                Kalenderblatt.StatusStrip1.BackColor = Control.DefaultBackColor

            End If
            vTastensperre = True
        Catch ex As Exception
            Dim vReturn As Integer
            ErrorLogging(ex, vReturn, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the insert marker: clears the divider lines in the previously marked column, draws
    ''' thick lines around the new row of this control and records day, practitioner and row in
    ''' markierterTermin.
    ''' </summary>
    Private Sub TerminEinfuegenMarkieren(vWochentag As Integer, vBehandlerIndex As Integer, vRow As Integer)

        Try

            Dim vArray() As Object
            Dim vFormTmp() As Object
            Dim i As Object
            Dim vRow_i As Object

            '   Markierung rückgängig machen
            If markierterTermin(0) <> -1 And markierterTermin(1) <> -1 And markierterTermin(2) <> -1 Then

                ' The old marker may be in another day or practitioner control, so it is found
                ' through Kalenderblatt by the stored indexes; all three must differ from -1.
                vFormTmp = {Kalenderblatt.UC_KalenderTag1,
                           Kalenderblatt.UC_KalenderTag2,
                           Kalenderblatt.UC_KalenderTag3,
                           Kalenderblatt.UC_KalenderTag4,
                           Kalenderblatt.UC_KalenderTag5,
                           Kalenderblatt.UC_KalenderTag6,
                           Kalenderblatt.UC_KalenderTag7}

                vArray = {vFormTmp(markierterTermin(0)).UC_BehandlerTag1,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag2,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag3,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag4,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag5,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag6,
                    vFormTmp(markierterTermin(0)).UC_BehandlerTag7}


                ' Every row's divider in that column is reset, not just the two set earlier.
                For vRow_i = 0 To vArray(markierterTermin(1)).DataGridView1.Rows.Count - 1

                    vArray(markierterTermin(1)).DataGridView1.Rows(vRow_i).DividerHeight = 0

                Next

            End If

            ' DividerHeight draws below its row, so row vRow-1 gives the upper line and row vRow
            ' the lower one; row 0 gets only the lower line. Example: vRow 5 sets rows 4 and 5.
            If vRow > 0 Then
                Me.DataGridView1.Rows(vRow - 1).DividerHeight = 2
            End If
            Me.DataGridView1.Rows(vRow).DividerHeight = 2
            ' The indexes must name this control within Kalenderblatt, because the next call
            ' clears lines through that lookup, not through Me.
            markierterTermin(0) = vWochentag
            markierterTermin(1) = vBehandlerIndex
            markierterTermin(2) = vRow
            ' Shows the marker as 'day,practitioner,row' in the status label.
            Kalenderblatt.lblStatus2.Text = markierterTermin(0).ToString & "," & markierterTermin(1).ToString & "," & markierterTermin(2).ToString


        Catch ex As Exception
            Dim vReturn As Integer
            ErrorLogging(ex, vReturn, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Cancelling sets the marking status to 0 and returns the insert menu and status strip to
    ''' idle; KalenderMarkierung and markierterTermin are left as they are.
    ''' </summary>
    Private Sub ContextMenu2_Abbrechen_Click(sender As Object, e As EventArgs) Handles ContextMenu2_Abbrechen.Click
        vStatusMarkierung = 0

        Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = False
        Kalenderblatt.StatusStrip1.BackColor = Control.DefaultBackColor
        vTastensperre = True

    End Sub


End Class
