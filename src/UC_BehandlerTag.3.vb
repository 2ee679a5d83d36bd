' Handles mouse input on one grid of the calendar sheet. A click selects or extends appointment
' rows, opens one of two context menus, and reports the chosen slot to the calendar sheet. Leaving
' a cell after a press can start a drag of the selected rows. CellMouseDown sets vMouseDown, and
' CellMouseLeave consumes and clears it, so a drag needs a fresh press in this grid. The click
' handler reads and writes shared state such as markierterTermin, vRowDGV and vStatusMarkierung,
' and it picks the WAZ or the regular calendar arrays by WAZaktiv. Option Compare Text makes the
' string comparisons below case-insensitive text comparisons.
Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick

        ' Cleared on every click, even when the grid has no rows.
        vTastensperre = False

        If sender.Rows.Count = 0 Then
        Else
            Dim NI As Integer
            Dim MI As Integer
            Dim rZahl As Integer
            ' Declared as Object so that either array pair can be bound. Only kalender is read
            ' below.
            Dim kalender, belegtertermin As Object

            If WAZaktiv = True Then
                kalender = KalenderWAZ
                belegtertermin = BelegteTermineWAZ
            Else
                kalender = Module_Allgemein.Kalender
                belegtertermin = BelegteTermine
            End If

            ' Both indexes come from the last character of a name, so a container name ending in
            ' "3" gives NI = 2. Only one digit is read.
            NI = Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1
            MI = Val(sRight(Me.Name, 1)) - 1
            ''''''Holt die Rownummer zwischen
            'Wenn sich die Markierung innerhalb eines Blocks ereignet
            rZahl = sender.HitTest(e.X, e.Y).RowIndex
            vRowDGV = rZahl

            ' Slot 0 holds the first selected row and slot 1 the last, with -1 meaning none was
            ' found. Slot 2 sums the heights of the rows strictly between them.
            Dim rndDown(2) As Integer
            rndDown(0) = -1
            rndDown(1) = -1
            rndDown(2) = 0

            If e.Button = MouseButtons.Left Then
                If Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1 = markierterTermin(0) Then
                    ' Trace for selected rows 3 to 6: at i = 5 the height of row 4 is added, and
                    ' at i = 6 the height of row 5, so the first and last rows are never counted.
                    For i = 0 To sender.RowCount - 1 'Dient der Vorbereitung des Drag&Drop-Vorgangs
                        If sender.Rows(i).Cells(0).Selected = True Then
                            If rndDown(0) = -1 Then ' Ermittelt den oberen Rand nach oben
                                rndDown(0) = i
                            End If
                            rndDown(1) = i
                            If rndDown(1) > rndDown(0) + 1 Then
                                rndDown(2) += sender.Rows(i - 1).height
                            End If
                        End If
                    Next

                    ' A click on the top row of the block makes the bottom row current, and a
                    ' click on the bottom row does the reverse. In the bottom case the height is
                    ' negated so that the later scroll moves up. A click anywhere else keeps the
                    ' hit row.
                    If sender.HitTest(e.X, e.Y).RowIndex = rndDown(0) Then
                        rZahl = rndDown(1)
                    ElseIf sender.HitTest(e.X, e.Y).RowIndex = rndDown(1) Then
                        rZahl = rndDown(0)
                        rndDown(2) = rndDown(2) * -1
                    End If

                    ' A HitTest of -1, such as a click below the last row, makes the last row
                    ' current instead.
                    If rZahl <> -1 Then
                        sender.CurrentCell = DataGridView1.Rows(rZahl).Cells(0)
                    Else
                        sender.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0)
                    End If
                End If
            End If

            vRowDGV = rZahl
            KalenderSelektionReset(NI, MI)

            ' Applies only to a right click on a row. Other buttons on a row fall through to the
            ' ElseIf branch further down.
            If e.Button = MouseButtons.Right And rZahl > -1 Then
                If vStatusMarkierung < 2 Then 'keine Auswahl eines Termins 
                    sender.Rows(rZahl).Cells(0).Selected = True
                    sender.CurrentCell = sender.Rows(rZahl).Cells(0)
                    sender.FirstDisplayedCell = sender.Rows(0).Cells(0)
                Else
                    TerminEinfuegenMarkieren(NI, MI, rZahl)
                End If

                If vStatusMarkierung < 2 And vSperreRechteAktiv = True Then
                    'Enablen für Bearbeitung. 

                    ContextMenu_TerminKopieren.Enabled = True
                    ContextMenu_Zusammenfassen.Enabled = True
                    ContextMenu_TerminVerschieben.Enabled = Form5_Anmelden.Userlevel(3)

                    Kalenderblatt.TerminVerschiebenToolStripMenuItem.Enabled = Form5_Anmelden.Userlevel(3)

                    ContextMenu_TerminKopieren.Visible = True
                    ContextMenu_Zusammenfassen.Visible = Form5_Anmelden.Userlevel(6)
                    ContextMenu_TerminVerschieben.Visible = Form5_Anmelden.Userlevel(3)

                    ' A selected row whose calendar text ends with vTerminstatusString(2) hides
                    ' and disables copy and summarise. KalenderIndexErmitteln maps the grid row to
                    ' its calendar slot.
                    For I2 = 1 To sender.Rows.Count
                        If sender.Rows(I2 - 1).Selected = True AndAlso kalender(NI, MI, KalenderIndexErmitteln(NI, MI, I2 - 1), 1) IsNot Nothing _
                           AndAlso kalender(NI, MI, KalenderIndexErmitteln(NI, MI, I2 - 1), 1).EndsWith(vTerminstatusString(2)) Then
                            ContextMenu_TerminKopieren.Enabled = False
                            ContextMenu_Zusammenfassen.Enabled = False
                            ContextMenu_TerminKopieren.Visible = False
                            ContextMenu_Zusammenfassen.Visible = False
                        End If
                    Next

                    ' And binds tighter than Or here. Zero-padded "HH:MM" text compares in time
                    ' order, so "06:30" > "06:00" is true.
                    ToolStripMenuItem_Fruehtermin.Enabled = Form5_Anmelden.Userlevel(3) And Not vTagesbeginn(2) And
                                                            (vTagesbeginn(0) And sLeft(DataGridView1.Rows(0).Cells(0).Value, 5) <> "05:00" Or
                                                            vTagesbeginn(1) And sLeft(DataGridView1.Rows(0).Cells(0).Value, 5) > "06:00")

                    ' The menu is shown first and then moved to the mouse position.
                    Me.ContextMenu.Show()
                    Me.ContextMenu.Location = MousePosition

                ElseIf vStatusMarkierung >= 2 Then
                    ' A mark is active here, so the clicked row becomes the marked target.
                    markierterTermin = {NI, MI, rZahl}

                    vRowDGV = rZahl

                    ' AndAlso binds tighter than OrElse. In WAZ mode ContextMenu2 opens directly.
                    ' Otherwise dbLock must return True for this column and for the date monDatum
                    ' plus NI days, and the reservation list must be unused.
                    If WAZaktiv = True OrElse dbLock(MI.ToString, monDatum.AddDays(NI).ToString("dd.MM.yyyy"), -1) = True AndAlso vVormerklistenverwendung = False Then
                        Me.ContextMenu2.Show()
                        Me.ContextMenu2.Location = MousePosition
                    Else
                        If WAZaktiv = False Then
                            MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren.", "Kontextmenü gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    ' This branch means no mark is active and vSperreRechteAktiv is False. The
                    ' message is suppressed in WAZ mode.
                    If WAZaktiv = False Then
                        MessageBox.Show("Der Behandlertag ist derzeit in der Datenbank gesperrt und kann deshalb hier nicht bearbeitet weren.", "Kontextmenü gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf rZahl > -1 Then
                ' True only when the left-click path found a multi-row block, because both slots
                ' otherwise stay -1.
                If rndDown(0) <> rndDown(1) Then
                    Dim rz As Integer = rZahl
                    ' The row under the cursor is re-read from the current MousePosition, which
                    ' can differ from the click point in e.
                    If (rz > DataGridView1.HitTest(DataGridView1.PointToClient(New Point(MousePosition)).X, DataGridView1.PointToClient(New Point(MousePosition)).Y).RowIndex) Then
                        ' Beim Verschieben nach oben, wird die Oberkante verwendet
                        If Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value + rndDown(2) < Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Minimum Then
                            ' The scroll value is clamped only at Minimum. For example, Value 20
                            ' plus rndDown(2) = -50 sets it to Minimum.
                            Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value = Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Minimum
                        Else : Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value += rndDown(2)
                        End If
                    End If

                    If rZahl > sender.HitTest(sender.PointToClient(New Point(MousePosition)).X, sender.PointToClient(New Point(MousePosition)).Y).RowIndex Then
                        Dim rect As Rectangle = DataGridView1.GetCellDisplayRectangle(0, rZahl, False)
                        Dim p As Point = Me.PointToScreen(rect.Location)
                        ' Places the cursor at the centre of rZahl's first cell, sized by
                        ' CurrentCell.
                        Cursor.Position = p + New Point(DataGridView1.CurrentCell.Size.Width / 2, DataGridView1.CurrentCell.Size.Height / 2)
                    End If
                    ' Runs whenever the rows differ, including the upward case just handled. That
                    ' case is scrolled and repositioned again.
                    If rZahl <> sender.HitTest(sender.PointToClient(New Point(MousePosition)).X, sender.PointToClient(New Point(MousePosition)).Y).RowIndex Then
                        ' Beim Verschieben nach unten, wird die Unterkante verwendet
                        If Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value + rndDown(2) < Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Minimum Then
                            Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value = Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Minimum
                        Else : Kalenderblatt.SplitContainer2.Panel2.VerticalScroll.Value += rndDown(2)
                        End If
                        Dim rect As Rectangle = DataGridView1.GetCellDisplayRectangle(0, rZahl, False)
                        Dim p As Point = Me.PointToScreen(rect.Location)
                        Cursor.Position = p + New Point(DataGridView1.CurrentCell.Size.Width / 2, DataGridView1.CurrentCell.Size.Height / 2)
                    End If
                End If
                ' While the swap form is active, the clicked slot is passed as the second
                ' appointment.
                If Form_TerminTauschenEinzeltermin.Aktiv Then
                    Form_TerminTauschenEinzeltermin.SetTermin2(NI, MI, KalenderIndexErmitteln(NI, MI, rZahl))
                End If
            End If

            ' Set for every click on a non-empty grid from the current row, which can differ from
            ' rZahl.
            markierterTermin = {NI, MI, DataGridView1.CurrentRow.Index}
            If rZahl > -1 Then
                ' Shows fields 0 and 1 of the clicked calendar slot.
                Kalenderblatt.lblStatus_Termin.Text = "Termindetails: " & kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(NI, MI, rZahl), 0) & " | " & kalender(markierterTermin(0), markierterTermin(1), KalenderIndexErmitteln(NI, MI, rZahl), 1)
            End If

            ' Status 2 gives green and status 3 gives yellow, and both enable inserting. Any other
            ' value resets the colour and disables inserting.
            If vStatusMarkierung = 2 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.LightGreen
            ElseIf vStatusMarkierung = 3 Then
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = True
                Kalenderblatt.StatusStrip1.BackColor = Color.Yellow
            Else
                Kalenderblatt.TerminEinfügenToolStripMenuItem.Enabled = False
                Kalenderblatt.StatusStrip1.BackColor = System.Windows.Forms.Control.DefaultBackColor
            End If

        End If

    End Sub

    ''' <summary>
    ''' Starts a drag when the pointer leaves a cell after CellMouseDown, but only for users with
    ''' Userlevel(7).
    ''' </summary>
    Private Sub DataGridView1_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseLeave
        Dim muster As String
        Dim NI As Integer
        Dim MI As Integer
        Dim MI3 As Object

        If Not Form5_Anmelden.Userlevel(7) Then
        Else
            NI = Val(sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1
            MI = Val(sRight(Me.Name, 1)) - 1
            ' muster starts as "NI;MI" and gains ";row" for each selected row, for example
            ' "2;0;5;6".
            muster = NI.ToString & ";" & MI.ToString
            If vMouseDown = True Then
                KalenderSelektionReset(NI, MI)
                For MI3 = 0 To sender.Rows.Count - 1
                    If sender.Rows(MI3).Selected = True Then
                        muster &= ";" & MI3.ToString
                    End If
                Next

                ' Under text comparison, muster sorts after the bare prefix only when rows were
                ' appended. The key test requires exactly Ctrl or exactly Shift on its own.
                If muster > NI.ToString & ";" & MI.ToString AndAlso (Control.ModifierKeys = Keys.Control Or ModifierKeys = Keys.Shift) Then
                    ' Substring(4) drops the "NI;MI;" prefix, which is four characters only while
                    ' both indexes are single digits. For example, "2;0;5;6" becomes "5;6".
                    Terminspalte_MarkierungMerken(NI, MI, muster.Substring(4))
                    muster = TerminBlockBildenDragDrop(muster)
                    KalenderMarkierung(3) = muster.Substring(4)
                    ' The block string becomes the drag payload with the Link effect, and
                    ' KalenderMarkierung(3) keeps its row part.
                    Me.DoDragDrop(muster, DragDropEffects.Link)
                End If
                ' Cleared after every leave that followed a press, so the next drag needs a new
                ' press.
                vMouseDown = False
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown

        vMouseDown = True 'Vorbereitung eines DragDrop-Aufrufs

    End Sub
End Class
