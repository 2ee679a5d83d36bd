' Writes a dragged block of appointments into the day of the Behandler chosen by pBehandler, at
' the date pDatum, one record at a time. The time layout comes from one of three grids that the
' move dialog has already filled. For every record the values are first loaded through
' EditierfelderSetzen and then Termin_neuAnlegen writes them, so each pair must stay together and
' in this order. Row 0 of vDragBlock acts as a header: its column 4 decides whether Anfahrt and
' Abfahrt blocks are written. Rows 1 onward are the dragged appointments, laid back to back from a
' start time read out of the grid. Option Compare Text makes the string comparisons on vDragBlock
' ignore case.
Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

#Region "Termin verschieben/kopieren (Anfahrtblock ..."

    ''' <summary>
    ''' pDGV picks the grid: 0 reads dgv2, 1 reads dgv3 and 2 reads dgv4, and any other value writes
    ''' nothing and returns True. pDatum and pBehandler go unchanged into every record.
    ''' pDauerTerminCheck is passed to Termin_neuAnlegen for the Anfahrt, Abfahrt and
    ''' dragged-appointment writes, while the free blocks with empty text taken from the grid pass
    ''' False.
    ''' </summary>
    Private Async Function TerminMoveWrite(pDGV As Integer, pDatum As Date, pBehandler As Integer,
                                                 Optional pDauerTerminCheck As Boolean = True) As Task(Of Boolean)

        ' Starts at 0 and grows by each written row's duration, so every dragged appointment
        ' begins where the previous one ended. Only one branch runs per call, so the three loops
        ' below never add to the same running total.
        Dim lVersatz As Integer 'Versatz Anfahrtsblock zu Datensatz in Minuten

        ' dgv2 layout: row 0 is the Anfahrt ending at row 1's time, the dragged rows start at row
        ' 1's time, row 2 is the Abfahrt ending at row 3's time, and row 3 is a trailing free
        ' block.
        If pDGV = 0 Then

            ' Prüft Vorgaben und erzeugt neu sobald ein Fehler passiert --> Fehlererzeugung
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(0).Cells(2).Value) > 0 Then
                ' Anfahrt block: text from cell 0, status vTerminstatusString(3), start from cell
                ' 1 and length in minutes from cell 2, with the end read from the start cell of
                ' the next row rather than computed. It is written only when header column 4 is
                ' nonzero and the grid gives a positive length; Val turns a non-numeric cell into
                ' 0, which skips the block.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv2.Rows(0).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(0).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(0).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(1).Cells(1).Value), True)

                ' A failed write returns False at once, so no later block in the sequence is
                ' attempted.
                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (Anfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

            ' generell Fehlerzeile neu erstellen und auch in der Datenbank wenn wird immer Anfahrsblock gezogen --> Teilweises Reinschreiben
            ' --------------------------------------------------------------------------------------

            For n As Integer = 1 To vDragBlock.Length \ 5 - 1

                ' vDragBlock has five columns, so Length \ 5 - 1 is its last row index: with 4
                ' rows, Length is 20 and n runs 1 to 3. Rows whose column 0 is Nothing are skipped
                ' and add nothing to lVersatz, so gaps in the array leave no gaps in time.
                If Not vDragBlock(n, 0) Is Nothing Then

                    ' Start is row 1's time plus lVersatz, and end is that start plus this row's
                    ' column-4 minutes. Example: row 1 at 10:00 with durations 30 then 45 gives
                    ' 10:00–10:30, then lVersatz becomes 30, giving 10:30–11:15.
                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                        vDragBlock(n, 2), vDragBlock(n, 3),
                                        Behandler(pBehandler), pDatum,
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(1).Cells(1).Value).AddMinutes(lVersatz),
                                        Val(vDragBlock(n, 4)),
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(1).Cells(1).Value).AddMinutes(lVersatz + Val(vDragBlock(n, 4))), True)

                    ' Must follow the call above, which has already used the old offset for this
                    ' row's start; moving it earlier would shift every row by its own length.
                    lVersatz += Val(vDragBlock(n, 4))

                    If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (schreiben)", pDauerTerminCheck, True) Then
                        Return False
                    End If
                End If
            Next

            ' danach Fehlerzeile kompletten MENÜBLOCK hinzufügen und auch in der Datenbank --> komplettes Reinschreiben
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(2).Cells(2).Value) > 0 Then
                ' Abfahrt block, gated like the Anfahrt on header column 4 and a positive length,
                ' with its end read from row 3's start cell.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv2.Rows(2).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(2).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(2).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(1).Value), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (Abfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

            ' komplettes verfügbares Menü neu reinschreiben
            ' --------------------------------------------------------------------------------------

            If Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(2).Value) > 0 Then
                ' Free block with empty text fields, its end computed as start plus length, for
                ' example 14:00 plus 90 gives 15:30. It is written last, after the Abfahrt.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(1).Value).AddMinutes(Val(Form_TerminblockVerschiebenDialogA.dgv2.Rows(3).Cells(2).Value)), True)

                ' Passes False for the duration check, unlike the named blocks.
                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (verfügbare Zeitblöcke zusammenfassen)",
                                                          False, True) Then
                    Return False
                End If
            End If

        ElseIf pDGV = 1 Then

            ' Anfahrtsblock eingeben
            ' --------------------------------------------------------------------------------------

            If Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(0).Cells(2).Value) > 0 Then
                ' dgv3 layout: row 0 is a free block ending at row 1's time, row 1 the Anfahrt
                ' ending at row 2's time, the dragged rows start at row 2's time, and row 3 is the
                ' Abfahrt. Here the free block is written before the Anfahrt and none follows the
                ' Abfahrt, unlike pDGV 0.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(0).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(0).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(1).Cells(1).Value), True)

                ' Free block, so the duration check is off.
                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (verfügbare Zeitblöcke zusammenfassen)",
                                               False, True) Then
                    Return False
                End If
            End If

            ' Anfahrtsblock Pause eingeben als neuen Termin eingeben
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(1).Cells(2).Value) > 0 Then
                ' Same header gate as the Anfahrt for pDGV 0, here reading row 1 of dgv3.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv3.Rows(1).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(1).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(1).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(2).Cells(1).Value), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (Anfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

            ' generell Fehlerzeile neu erstellen und auch in der Datenbank wenn wird immer Anfahrsblock gezogen --> Teilweises Reinschreiben
            ' --------------------------------------------------------------------------------------

            For n As Integer = 1 To vDragBlock.Length \ 5 - 1

                If Not vDragBlock(n, 0) Is Nothing Then

                    ' Same offset chain as for pDGV 0, anchored at row 2 of dgv3 instead of row 1.
                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                         vDragBlock(n, 2), vDragBlock(n, 3),
                                        Behandler(pBehandler), pDatum,
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(2).Cells(1).Value).AddMinutes(lVersatz),
                                        Val(vDragBlock(n, 4)),
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(2).Cells(1).Value).AddMinutes(lVersatz + Val(vDragBlock(n, 4))), True)

                    ' Advances the offset only after this row's times were set.
                    lVersatz += Val(vDragBlock(n, 4))

                    If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (schreiben)", pDauerTerminCheck, True) Then
                        Return False
                    End If
                End If
            Next

            ' danach Fehlerzeile kompletten MENÜBLOCK hinzufügen und auch in der Datenbank --> komplettes Reinschreiben
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(2).Value) > 0 Then
                ' For this grid the Abfahrt end is computed as start plus length instead of being
                ' read from a following row.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(1).Value).AddMinutes(Val(Form_TerminblockVerschiebenDialogA.dgv3.Rows(3).Cells(2).Value)), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (Abfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

        ElseIf pDGV = 2 Then

            ' Anfahrtsblock eingeben
            ' --------------------------------------------------------------------------------------

            If Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(0).Cells(2).Value) > 0 Then
                ' dgv4 combines both layouts: row 0 is a free block, row 1 the Anfahrt, the
                ' dragged rows start at row 2's time, row 3 is the Abfahrt ending at row 4's time,
                ' and row 4 is a trailing free block.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(0).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(0).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(1).Cells(1).Value), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (verfügbare Zeitblöcke zusammenfassen)",
                                               False, True) Then
                    Return False
                End If
            End If

            ' Anfahrtsblock Pause eingeben als neuen Termin eingeben
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(1).Cells(2).Value) > 0 Then
                ' Anfahrt block, gated on header column 4, ending at row 2's start time where the
                ' dragged rows begin.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv4.Rows(1).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(1).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(1).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(2).Cells(1).Value), True)

                If Not Await Termin_neuAnlegen("Termin verschieben (Anfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

            ' generell Fehlerzeile neu erstellen und auch in der Datenbank wenn wird immer Anfahrsblock gezogen --> Teilweises Reinschreiben
            ' --------------------------------------------------------------------------------------

            For n As Integer = 1 To vDragBlock.Length \ 5 - 1

                If Not vDragBlock(n, 0) Is Nothing Then

                    ' Same offset chain, anchored at row 2 of dgv4.
                    EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                        vDragBlock(n, 2), vDragBlock(n, 3),
                                        Behandler(pBehandler), pDatum,
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(2).Cells(1).Value).AddMinutes(lVersatz),
                                        Val(vDragBlock(n, 4)),
                                        Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(2).Cells(1).Value).AddMinutes(lVersatz + Val(vDragBlock(n, 4))), True)

                    ' Offset grows after the times are set, as in the other branches.
                    lVersatz += Val(vDragBlock(n, 4))

                    ' Only in this branch is a dragged row with both text fields empty written
                    ' with the duration check off, like the free blocks; rows with any text keep
                    ' pDauerTerminCheck. And evaluates both comparisons before deciding.
                    If vDragBlock(n, 2) = "" And vDragBlock(n, 3) = "" Then
                        If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (schreiben)", False, True) Then
                            Return False
                        End If
                    Else
                        If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (schreiben)", pDauerTerminCheck, True) Then
                            Return False
                        End If
                    End If
                End If
            Next

            ' danach Fehlerzeile kompletten MENÜBLOCK hinzufügen und auch in der Datenbank --> komplettes Reinschreiben
            ' --------------------------------------------------------------------------------------

            If Val(vDragBlock(0, 4)) <> 0 AndAlso Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(3).Cells(2).Value) > 0 Then
                ' Abfahrt block, ending at row 4's start cell, where the trailing free block
                ' begins.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                                    CStr(Form_TerminblockVerschiebenDialogA.dgv4.Rows(3).Cells(0).Value),
                                    vTerminstatusString(3), Behandler(pBehandler), pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(3).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(3).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(1).Value), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (Abfahrt schreiben)", pDauerTerminCheck, True) Then
                    Return False
                End If
            End If

            ' verfügbare Zeitblöcke neu reinschreiben
            ' --------------------------------------------------------------------------------------

            If Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(2).Value) > 0 Then
                ' Trailing free block, its end computed as start plus length.
                EditierfelderSetzen(Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, "", "", Behandler(pBehandler),
                                    pDatum,
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(1).Value),
                                    Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(2).Value),
                                    Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(1).Value).AddMinutes(Val(Form_TerminblockVerschiebenDialogA.dgv4.Rows(4).Cells(2).Value)), True)

                If Not Await Termin_neuAnlegen("Termin verschieben/kopieren (verfügbare Zeitblöcke zusammenfassen)",
                                               False, True) Then
                    Return False
                End If
            End If

        End If

        ' Reached when every write that was due succeeded, when no write was due, or when pDGV
        ' matched none of the three branches.
        Return True

    End Function

#End Region

End Class
