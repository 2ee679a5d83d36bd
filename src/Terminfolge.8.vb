' Lists the existing appointments from the assistant grid that share the new entry's first memo
' segment, then sorts and saves that list and switches the form to assigning existing entries.
' Option Compare Text makes the "@FREI" and "TERMIN" comparisons below case-insensitive.
Option Compare Text

Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing while WAZaktiv is set.
    ''' </summary>
    Async Function Terminfolge_Vormerkliste_Initialisieren() As Task

        If Not WAZaktiv Then
            Try

                ' Only the text before the first backslash is compared, on both sides, after
                ' trimming.
                Dim Memo_Text() As String = Split(Editierpanel_N_Neu.Text, "\")

                Dim DevText(0) As String

                ' Sorting stays off while items are added, so each new item remains at index Count
                ' - 1, which the SubItems.Add calls below rely on.
                ListView1.Sorting = Windows.Forms.SortOrder.None

                For j As Integer = 0 To UC_Assistent1.DataGridView1.Rows.Count - 1
                    DevText = Split(UC_Assistent1.DataGridView1.Rows(j).Cells(6).Value, "\")

                    ' A row qualifies if cell 5 or cell 6 has more than one character, cell 6 is
                    ' not "@FREI", its first memo segment matches and cell 9 is "TERMIN".
                    If (Len(UC_Assistent1.DataGridView1.Rows(j).Cells(5).Value) > 1 Or Len(UC_Assistent1.DataGridView1.Rows(j).Cells(6).Value) > 1) _
                                And UC_Assistent1.DataGridView1.Rows(j).Cells(6).Value <> "@FREI" _
                                And Trim(DevText(0)) = Trim(Memo_Text(0)) And UC_Assistent1.DataGridView1.Rows(j).Cells(9).Value = "TERMIN" Then
                        ' The yyyy-MM-dd date leads the item text, so the later ascending text
                        ' sort is chronological.
                        ListView1.Items.Add(Convert.ToDateTime(UC_Assistent1.DataGridView1.Rows(j).Cells(1).Value).ToString("yyyy-MM-dd") & " " & UC_Assistent1.DataGridView1.Rows(j).Cells(2).Value & " " & UC_Assistent1.DataGridView1.Rows(j).Cells(8).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("neu")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(1).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(2).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(7).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("bestand")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("0")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("0")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("0")
                        ' Turns the first two and last two characters of cell 3 into minutes, e.g.
                        ' "01:30" gives 1*60+30 = 90.
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add((Val(sLeft(UC_Assistent1.DataGridView1.Rows(j).Cells(3).Value, 2)) * 60 + Val(sRight(UC_Assistent1.DataGridView1.Rows(j).Cells(3).Value, 2))).ToString())
                        ' IndexOf gives -1 when cell 7 is not found in Matchcode.
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Array.IndexOf(Matchcode, UC_Assistent1.DataGridView1.Rows(j).Cells(7).Value).ToString())
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(5).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(6).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(10).Value)
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(UC_Assistent1.DataGridView1.Rows(j).Cells(11).Value)
                    End If
                Next

                ListView1.Sorting = Windows.Forms.SortOrder.Ascending

                Liste_SortierenUndSichern()


                ' If no row matched, the input fields and buttons stay unchanged.
                If ListView1.Items.Count > 0 Then

                    Eingabefelder_sperren()

                    Button_BestandZuweisen.Visible = True
                    Button_Buchen.Visible = False

                End If

                Await Task.Delay(100)

            Catch ex As Exception
                ' Errors are logged and not rethrown, so the awaiting caller continues normally.
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If

    End Function


End Class
