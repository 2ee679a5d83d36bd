' Builds a drag block for a group of grid rows in one day (vTag) and one column (vBeh). The method
' parses a semicolon list, reads each row's status and calendar values, and sorts the rows by row
' number. It then looks at the status codes of the top and bottom rows and may add the
' neighbouring row above and below as marked entries, after which it sorts again. It fills the
' class-level vDragBlock array with a header row plus one row per entry, and returns the day,
' column and real row numbers as a new semicolon string. While it changes the grid selection,
' DataGridView1_SelectionChanged is detached. Option Compare Text makes the string equality tests
' on status codes use text comparison.
Option Compare Text
Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' pDrop has the form "day;column;row;row;..." and must hold at least one row. With fewer
    ''' entries, vreihenfolge(Length - 3) is out of range, the Catch logs the error and Nothing is
    ''' returned. Example: "2;1;7;5;6" returns "2;1;5;6;7" when no neighbour case applies.
    ''' </summary>
    Friend Function TerminBlockBildenDragDrop(pDrop As String)
        Dim vReturn As Object

        Dim vSpalte As Int16
        Dim vAnzahlTerminDrop As UInt32
        Dim vKalender As Object
        Dim vRestTerminMenge As Object
        Dim vVonZeile As Int16
        Dim vZuZeile As Int16
        Dim vZeitbedarf As Int16
        ' WAZaktiv chooses which calendar array supplies columns 3 to 5 of each entry; the same
        ' flag later chooses the weekday-only date format.
        If WAZaktiv Then
            vKalender = KalenderWAZ
            vRestTerminMenge = BelegteTermineWAZ
        Else
            vKalender = Kalender
            vRestTerminMenge = BelegteTermine
        End If

        Try
            Dim vDropInfo() As String
            Dim vStatus(0) As String
            Dim vStatusdrop(0) As String

            Dim vDrop As String
            vDrop = pDrop
            vDropInfo = pDrop.Split(";")


            Dim vTag As Int16
            Dim vBeh As Int16

            vTag = Val(vDropInfo(0))
            vBeh = Val(vDropInfo(1))
            ' Detached so that the row selection changes made near the end do not raise
            ' DataGridView1_SelectionChanged; every exit path below attaches it again.
            RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged

            Dim vReihVon As Integer = 9999 'Ermittlung des Auswahlbereich
            Dim vReihBis As Integer = -1

            ' One working row per list entry, which is two more than the number of row numbers.
            ' Columns: 0 sort key, 1 grid row, 2 status field 1, 3 and 4 calendar values, 5 the
            ' value summed into vZeitbedarf for real rows.
            Dim vinhalt(vDropInfo.Length - 1, 5) As String 'Feld in das alle Daten geschrieben werden
            Dim vinhaltsort(vDropInfo.Length - 1, 5) As String
            Dim vreihenfolge(vDropInfo.Length - 1) As Int16

            ' Every slot first gets key 10000+i. The row loop overwrites all but the last two,
            ' which stay as placeholders that sort to the end and are later replaced by the
            ' neighbour entries.
            For i = 0 To vreihenfolge.Length - 1 'Initialisierung 
                vinhalt(i, 0) = (10000 + i).ToString
                vreihenfolge(i) = 10000 + i
            Next

            ' A real entry's key is its row number, so sorting orders the selection from top to
            ' bottom.
            For t As Integer = 2 To vDropInfo.Length - 1
                vStatus = TerminStatusErmitteln(Convert.ToInt16(vDropInfo(0)), Convert.ToInt16(vDropInfo(1)), Convert.ToInt16(vDropInfo(t)))
                vreihenfolge(t - 2) = Val(vDropInfo(t))
                vinhalt(t - 2, 0) = vDropInfo(t)
                vinhalt(t - 2, 1) = vDropInfo(t)
                vinhalt(t - 2, 2) = vStatus(1)

                vinhalt(t - 2, 3) = vKalender(vTag, vBeh, vStatus(1), 0)
                vinhalt(t - 2, 4) = vKalender(vTag, vBeh, vStatus(1), 1)
                vinhalt(t - 2, 5) = vStatus(12)
            Next

            Array.Sort(vreihenfolge)

            'Umsortierung Start
            For t As Integer = 0 To vreihenfolge.Length - 1
                ' Moves each entry to the index where its key landed in the sorted array. For
                ' input rows 7;5;6 the keys sort as 5,6,7,10000,10001 and the entries follow that
                ' order. Duplicate row numbers would both map to the first matching index.
                vSpalte = Array.IndexOf(vreihenfolge, Convert.ToInt16(vinhalt(t, 0)))

                If Not vSpalte = -1 Then
                    For i = 0 To 5
                        vinhaltsort(vSpalte, i) = vinhalt(t, i)
                    Next 'Hinzufügen von Terminen nach vorne
                End If
            Next

            For t As Integer = 0 To vreihenfolge.Length - 1
                For i = 0 To 5
                    vinhalt(t, i) = vinhaltsort(t, i)
                Next
            Next
            ' Read after the first sort, so these are the smallest and largest selected rows; the
            ' final selection loop uses them and ignores the neighbour entries.
            vReihVon = vreihenfolge(0)
            vReihBis = vreihenfolge(vreihenfolge.Length - 3)
            ' vVonZeile holds the bottom row, and its neighbour below is examined further down.
            vVonZeile = Convert.ToInt16(vinhalt(vreihenfolge.Length - 3, 1))
            ' Status fields 0 and 4 of the top row decide which key marks the row above, which
            ' goes into the second-to-last slot. Keys 995 to 999 stay above 899, so they sort
            ' after the real rows and before the 1001 to 1005 entries. This relies on row numbers
            ' staying below 900. vAnzahlTerminDrop collects bit flags: 1 when the row above is
            ' counted, 2 when the top row itself is marked.
            vStatus = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)))
            If vStatus(0) = "3" And vStatus(4) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)) - 1)
                vreihenfolge(vreihenfolge.Length - 2) = 998
                vinhalt(vreihenfolge.Length - 2, 0) = "998"
                vinhalt(vreihenfolge.Length - 2, 1) = (Val(vinhalt(0, 1)) - 1).ToString
                vinhalt(vreihenfolge.Length - 2, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 2, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 2, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 2, 5) = vStatus(5)
                vAnzahlTerminDrop += 1
            ElseIf vStatus(0) = "4" And vStatus(4) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)) - 1)
                vreihenfolge(vreihenfolge.Length - 2) = 997
                vinhalt(vreihenfolge.Length - 2, 0) = "997"
                vinhalt(vreihenfolge.Length - 2, 1) = (Val(vinhalt(0, 1)) - 1).ToString
                vinhalt(vreihenfolge.Length - 2, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 2, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 2, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 2, 5) = vStatus(5)
                vAnzahlTerminDrop += 1
            ElseIf vStatus(0) = "4" And vStatus(4) = "4" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)) - 1)
                vreihenfolge(vreihenfolge.Length - 2) = 996
                vinhalt(vreihenfolge.Length - 2, 0) = "996"
                vinhalt(vreihenfolge.Length - 2, 1) = (Val(vinhalt(0, 1)) - 1).ToString
                vinhalt(vreihenfolge.Length - 2, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 2, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 2, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 2, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)
            ElseIf vStatus(0) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)) - 1)
                vreihenfolge(vreihenfolge.Length - 2) = 995
                vinhalt(vreihenfolge.Length - 2, 0) = "995"
                vinhalt(vreihenfolge.Length - 2, 1) = (Val(vinhalt(0, 1)) - 1).ToString
                vinhalt(vreihenfolge.Length - 2, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 2, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 2, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 2, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)

                ' The top row gets key -1, so it sorts first but is left out of the returned
                ' string and of the copy loop.
                vreihenfolge(0) = -1
                vinhalt(0, 0) = "-1"
                vinhalt(0, 5) = vStatus(13)
                vAnzahlTerminDrop += 2
            Else
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), Val(vinhalt(0, 1)) - 1)
                vreihenfolge(vreihenfolge.Length - 2) = 999
                vinhalt(vreihenfolge.Length - 2, 0) = "999"
                vinhalt(vreihenfolge.Length - 2, 1) = (Val(vinhalt(0, 1)) - 1).ToString
                vinhalt(vreihenfolge.Length - 2, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 2, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 2, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 2, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)
            End If

            ' Same scheme for the bottom row, using fields 0 and 6. The row below fills the last
            ' slot with a key from 1001 to 1005; flag 4 counts it and flag 8 marks the bottom row.
            vStatus = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile)
            If vStatus(0) = "3" And vStatus(6) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile + 1)
                vreihenfolge(vreihenfolge.Length - 1) = 1002
                vinhalt(vreihenfolge.Length - 1, 0) = "1002"
                vinhalt(vreihenfolge.Length - 1, 1) = (vVonZeile + 1).ToString
                vinhalt(vreihenfolge.Length - 1, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 1, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 1, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 1, 5) = vStatus(7)

                vAnzahlTerminDrop += 4
            ElseIf vStatus(0) = "4" And vStatus(6) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile + 1)
                vreihenfolge(vreihenfolge.Length - 1) = 1003
                vinhalt(vreihenfolge.Length - 1, 0) = "1003"
                vinhalt(vreihenfolge.Length - 1, 1) = (vVonZeile + 1).ToString
                vinhalt(vreihenfolge.Length - 1, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 1, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 1, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 1, 5) = vStatus(7)

                vAnzahlTerminDrop += 4
            ElseIf vStatus(0) = "4" And vStatus(6) = "4" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile + 1)
                vreihenfolge(vreihenfolge.Length - 1) = 1004
                vinhalt(vreihenfolge.Length - 1, 0) = "1004"
                vinhalt(vreihenfolge.Length - 1, 1) = (vVonZeile + 1).ToString
                vinhalt(vreihenfolge.Length - 1, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 1, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 1, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 1, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)
            ElseIf vStatus(0) = "5" Then
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile + 1)
                vreihenfolge(vreihenfolge.Length - 1) = 1005
                vinhalt(vreihenfolge.Length - 1, 0) = "1005"
                vinhalt(vreihenfolge.Length - 1, 1) = (vVonZeile + 1).ToString
                vinhalt(vreihenfolge.Length - 1, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 1, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 1, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 1, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)

                ' The bottom row gets key 900. It still sorts after the real rows but drops out of
                ' the returned string. With a single row, Length - 3 is 0, so this overwrites a -1
                ' set above.
                vreihenfolge(vreihenfolge.Length - 3) = 900
                vinhalt(vreihenfolge.Length - 3, 0) = "900"
                vinhalt(vreihenfolge.Length - 3, 5) = vStatus(14)
                vAnzahlTerminDrop += 8
            Else
                vStatusdrop = TerminStatusErmitteln(Val(vDropInfo(0)), Val(vDropInfo(1)), vVonZeile + 1)
                vreihenfolge(vreihenfolge.Length - 1) = 1001
                vinhalt(vreihenfolge.Length - 1, 0) = "1001"
                vinhalt(vreihenfolge.Length - 1, 1) = (vVonZeile + 1).ToString
                vinhalt(vreihenfolge.Length - 1, 2) = vStatusdrop(1)

                vinhalt(vreihenfolge.Length - 1, 3) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 0)
                vinhalt(vreihenfolge.Length - 1, 4) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 1)
                vinhalt(vreihenfolge.Length - 1, 5) = vKalender(vTag, vBeh, Val(vStatusdrop(1)), 3)
            End If

            ' The second sort gives this order: -1, the real rows, 900, the 99x neighbour, the
            ' 100x neighbour.
            Array.Sort(vreihenfolge) 'Sortieren

            For t As Integer = 0 To vreihenfolge.Length - 1
                vSpalte = Array.IndexOf(vreihenfolge, Convert.ToInt16(vinhalt(t, 0)))

                If Not vSpalte = -1 Then
                    For i = 0 To 5
                        vinhaltsort(vSpalte, i) = vinhalt(t, i)
                    Next 'Hinzufügen von Terminen nach vorne
                End If
            Next

            'Umsortierung 
            For t As Integer = 0 To vreihenfolge.Length - 1
                For i = 0 To 5
                    vinhalt(t, i) = vinhaltsort(t, i)
                Next
            Next

            ' Restarts the result from the day and column; only real rows are appended to it.
            vDrop = vDropInfo(0) & ";" & vDropInfo(1)

            Dim vHasDropTermin As Boolean = True ' Abfrage für das Ende der Sequenz ob zumindest ein Termin im Terminvorschlag vorhanden ist
            Dim vAnzahlBlockDrop As Int16 = 0
            For i = 0 To vreihenfolge.Length - 1
                ' Single-row case where the row was marked 900, which after sorting sits at index
                ' 0. The block holds only that row, its column 5 value is copied into the header,
                ' and the method returns early without touching the grid selection.
                If vreihenfolge.Length = 3 And Val(vinhalt(i, 0)) = 900 Then 'keine Terminvorschlag vorhanden
                    vDrop = vDrop & ";" & vinhalt(i, 1)
                    ReDim vDragBlock(1, 4)
                    vDragBlock(1, 0) = vinhalt(0, 2)
                    vDragBlock(1, 1) = vinhalt(0, 1)
                    vDragBlock(1, 2) = vinhalt(0, 3)
                    vDragBlock(1, 3) = vinhalt(0, 4)
                    vDragBlock(1, 4) = vinhalt(0, 5)

                    vDragBlock(0, 0) = vDragBlock(1, 4)
                    vDragBlock(0, 1) = "0"
                    vDragBlock(0, 2) = "0"
                    vDragBlock(0, 3) = monDatum.AddDays(vTag).ToString(If(WAZaktiv, "dddd", "ddd dd.MM.yyyy")) & ";" & vBeh.ToString
                    vDragBlock(0, 4) = "0"
                    AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
                    Return vDrop
                End If
                ' Two-row case where no entry sorts below 900. The first two entries are appended
                ' and their column 5 values are summed into the header. vHasDropTermin is cleared
                ' so the header flags stay "0".
                If vreihenfolge.Length = 4 And Val(vinhalt(0, 0)) > 899 Then
                    vDrop = vDrop & ";" & vinhalt(i, 1) & ";" & vinhalt(i + 1, 1)
                    vZuZeile = 1
                    vAnzahlBlockDrop = 2
                    ReDim vDragBlock(vAnzahlBlockDrop, 4)
                    vDragBlock(0, 0) = (Val(vinhalt(i, 5)) + Val(vinhalt(i + 1, 5))).ToString
                    vDragBlock(0, 1) = "0"
                    vDragBlock(0, 2) = "0"
                    vHasDropTermin = False
                    Exit For
                End If

                ' vZuZeile records the 1-based position of the first entry not marked -1.
                ' vAnzahlBlockDrop starts at that index and grows by one per real row, so the copy
                ' loop covers exactly the real rows. Example: keys -1,5,6,995,1001 give vZuZeile 2
                ' and vAnzahlBlockDrop 3.
                If Val(vinhalt(i, 0)) > -1 Then
                    If vZuZeile = 0 Then
                        vZuZeile = i + 1
                        vAnzahlBlockDrop = i
                    End If
                    If Val(vinhalt(i, 0)) < 900 Then

                        vDrop = vDrop & ";" & vinhalt(i, 1)
                        vAnzahlBlockDrop += 1
                    End If
                End If
            Next
            ' Stops the copy loop's index i - 1 from going negative.
            If vZuZeile < 1 Then
                vZuZeile = 1
            End If
            ' Header row 0: columns 1 and 2 take column 5 of the neighbour above or below. When
            ' the top or bottom row itself was marked (995, 1005), they take that row's column 5
            ' instead; otherwise they stay "0". The ReDim discards earlier block contents.
            If vHasDropTermin Then
                ReDim vDragBlock(vAnzahlBlockDrop, 4)
                vDragBlock(0, 1) = "0"
                If vinhalt(vreihenfolge.Length - 2, 0) = "998" OrElse vinhalt(vreihenfolge.Length - 2, 0) = "997" Then
                    vDragBlock(0, 1) = vinhalt(vreihenfolge.Length - 2, 5)
                ElseIf vinhalt(vreihenfolge.Length - 2, 0) = "995" Then
                    vDragBlock(0, 1) = vinhalt(0, 5)
                End If
                vDragBlock(0, 2) = "0"
                If vinhalt(vreihenfolge.Length - 1, 0) = "1002" OrElse vinhalt(vreihenfolge.Length - 1, 0) = "1003" Then
                    vDragBlock(0, 2) = vinhalt(vreihenfolge.Length - 1, 5)
                ElseIf vinhalt(vreihenfolge.Length - 1, 0) = "1005" Then
                    vDragBlock(0, 2) = vinhalt(vreihenfolge.Length - 3, 5)
                End If

            End If
            ' Entry i - 1 goes to block row i, so vDragBlock(1) stays empty when the top row was
            ' marked -1. Only real rows add to vZeitbedarf.
            For i = vZuZeile To vAnzahlBlockDrop

                ''Zeitbedarf des Terminvorschlag ermitteln
                If Val(vinhalt(i - 1, 0)) < 900 AndAlso Val(vinhalt(i - 1, 0)) > -1 Then
                    vZeitbedarf += Val(vinhalt(i - 1, 5))
                End If

                vDragBlock(i, 0) = vinhalt(i - 1, 2)
                vDragBlock(i, 1) = vinhalt(i - 1, 1)
                vDragBlock(i, 2) = vinhalt(i - 1, 3)
                vDragBlock(i, 3) = vinhalt(i - 1, 4)
                vDragBlock(i, 4) = vinhalt(i - 1, 5)
            Next
            '' zusätzliche Angaben speichern
            If vHasDropTermin Then
                vDragBlock(0, 0) = vZeitbedarf.ToString
                vDragBlock(0, 4) = vAnzahlTerminDrop.ToString
            Else
                vDragBlock(0, 4) = "0"
            End If
            ' Header column 3 holds monDatum plus vTag days, followed by the column index. When
            ' WAZaktiv is set, only the weekday name is written.
            If WAZaktiv Then
                vDragBlock(0, 3) = monDatum.AddDays(vTag).ToString("dddd") & ";" & vBeh.ToString
            Else
                vDragBlock(0, 3) = monDatum.AddDays(vTag).ToString("ddd dd.MM.yyyy") & ";" & vBeh.ToString
            End If

            ' Selects exactly the rows from the smallest to the largest selected row and clears
            ' all others, while the handler is still detached.
            For i = 0 To DataGridView1.Rows.Count - 1
                If i >= vReihVon AndAlso i <= vReihBis Then
                    DataGridView1.Rows(i).Selected = True
                Else
                    DataGridView1.Rows(i).Selected = False
                End If
            Next
            AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
            vReturn = vDrop 'Terminvorschlag mit dem DragBlock

        Catch ex As Exception
            ' The handler is removed before it is added, so it ends up attached once whether the
            ' failure happened before or after the normal re-attach. vReturn stays Nothing.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
            AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        End Try

        ' Returns an Object: the string of day, column and real rows, or Nothing after an error.
        Return vReturn 'String das Terminvorschlag zurückgibt
    End Function

End Class
