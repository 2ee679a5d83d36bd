Option Compare Text

Partial Public Class UC_BehandlerTag
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Works out the target day, rank and row, classifies the drop through TerminBlockCheck, fills
    ''' newBlock for the move dialog according to the returned code, and after OK moves or copies
    ''' the appointments once both days are confirmed unchanged.
    ''' </summary>
    Private Async Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop


        Dim vDayIndex, vRang, BlockUpperIndex, BlockLowerIndex As Integer
        Dim RowIndexN As Short
        Dim MaxBlockNr As Integer
        Dim CursorPosition As Point
        Dim TerminZeile As String
        Dim newTermin() As String
        Dim vKontextBlock() As String
        Dim vUpperBlock() As String
        Dim vLowerBlock() As String
        Dim vVorBlock() As String
        Dim newBlockCheck() As String
        ' Remains None unless a dialog is shown; only OK leads to the checks and writes below.
        Dim DialogDialogresult As DialogResult
        Dim OrigDatum As Date
        Dim NeuDatum As Date

        ' angeklicktes Element bestimmen per -1
        vDayIndex = Val(Module_EigeneFunktionen.sRight(Me.Parent.Parent.Parent.Parent.Name, 1)) - 1
        ' Both indices come from control names: the fourth ancestor's name for the day and this
        ' control's own name for the rank. Val gives 0 for non-numeric text, so such a name yields
        ' -1.
        vRang = Val(Module_EigeneFunktionen.sRight(Me.Name, 1)) - 1

        ' Position des Cursors bestimmen
        CursorPosition = DataGridView1.PointToClient(New Point(e.X, e.Y))
        ' e.X and e.Y are screen coordinates; they must be converted to client coordinates before
        ' HitTest.
        RowIndexN = DataGridView1.HitTest(CursorPosition.X, CursorPosition.Y).RowIndex


        ' The drop is handled only for a text payload from a control on a form with this form's
        ' name; anything else only reports the payload type.
        If (e.Data.GetDataPresent(DataFormats.Text) And sender.FindForm().Name = Me.FindForm().Name) Then
            If RowIndexN < 0 Then Exit Sub

            'DropZeile highlighten - Oberkante
            If RowIndexN > 0 Then DataGridView1.Rows(RowIndexN - 1).DividerHeight = 2
            'DropZeile highlighten - Unterkante
            DataGridView1.Rows(RowIndexN).DividerHeight = 2

            TerminZeile = e.Data.GetData(DataFormats.Text)
            ' Payload fields: 0 is the start day, 1 the index, and 2 onward the dragged rows, with
            ' the first row at 2 and the last at the end.
            newTermin = Split(TerminZeile, ";")


            ' Prüfen, ob auf dem Ziel-Termin bereits ein Behandlungsblock der identischen Behandlung steht
            ReDim vUpperBlock(15)
            ReDim vLowerBlock(15)
            ReDim vVorBlock(15)
            ' With two or fewer payload fields, the lower and upper arrays keep the 16 Nothing
            ' slots from ReDim, yet the branches for codes 3 and 4 still read from them.
            If newTermin.Length > 2 Then
                vLowerBlock = TerminStatusErmitteln(7, Val(newTermin(1)), Val(newTermin(2)))
                vUpperBlock = TerminStatusErmitteln(7, Val(newTermin(1)), Val(newTermin(newTermin.Length - 1)))
            End If

            ' newBlock letzten Behandlungstag auf neuen Index bringen
            Form_TerminblockVerschiebenDialogA.newBlock(13) = newTermin(0) & ";" & newTermin(1)
            For i As Integer = 2 To newTermin.Length - 1
                ' The first two payload fields are kept as text; the rest pass through Val, so "
                ' 05" is stored as "5".
                Form_TerminblockVerschiebenDialogA.newBlock(13) &= ";" & Val(newTermin(i)).ToString
            Next i


            'Prüfen, ob ein Zieltermin generell genutzt werden kann
            newBlockCheck = TerminBlockCheck(vDayIndex, vRang, RowIndexN, TerminZeile, True)
            ' Compared as text, so only exactly "-1" or "-2" end here; these return without a
            ' message.
            If newBlockCheck(0) = "-1" OrElse newBlockCheck(0) = "-2" Then
                DataGridView1.Rows(RowIndexN).DividerHeight = 0
                If RowIndexN > 0 Then DataGridView1.Rows(RowIndexN - 1).DividerHeight = 0
                Exit Sub
            End If
            ' niegendos verschiebbar!
            ' verschieben unmöglich, Abbruch! Status bereits durch Terminblockcheck gesetzt

            ' newBlock Datum vorgeben
            If WAZaktiv Then
                Form_TerminblockVerschiebenDialogA.newBlock(15) = monDatum.AddDays(vDayIndex).ToString("ddd dd.MM.yyyy")
            Else
                Form_TerminblockVerschiebenDialogA.newBlock(15) = monDatum.AddDays(vDayIndex).ToString("ddd dd.MM.yyyy")
            End If


            ' newBlock index vorgeben! wichtig bei tag-übergreifendem Terminblock-Kopieren/verschieben
            Form_TerminblockVerschiebenDialogA.newBlock(16) = vRang


            ' Prüfen, ob irgendwas am gewünschten Platz im Termin bereits gebucht ist und somit abzuziehen ist
            vKontextBlock = TerminStatusErmitteln(vDayIndex, vRang, RowIndexN)

            ' Abbruch, falls überhaupt kein Einfügen möglich ist
            If newBlockCheck(0) = "0" Then
                ' DialogDialogresult stays at its default None, so nothing is written afterwards.
                ' The same holds for any check code not handled below.
                MessageBox.Show("Die Blockauswahl kann am gewünschten Termin nicht eingefügt werden." & vbCrLf &
                                      "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", MessageBoxButtons.OK, MessageBoxIcon.Error)


                ' Abbruch beim Einfügen über Terminblöcken
            ElseIf Val(newBlockCheck(0)) = 2 Then
                If vDragBlock(0, 4) = "5" Then
                    ' Sonderfall Dauerblock, Zeiten für erstes und letztes Segment anpassen
                    MaxBlockNr = Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2)) - (Val(vKontextBlock(8)) + Val(vKontextBlock(9)))
                    ' The excess (the sum of the three drag fields minus context fields 8 and 9)
                    ' is split in half by integer division, and an odd remainder goes to the lower
                    ' part (7 gives 3 and 4). Only one cap is applied. Example: fields 3, 4, 2 and
                    ' context 2 + 1 give 6, split 3/3; 3 exceeds field 2, so upper becomes 4 and
                    ' lower 2, and both reduced fields end at 0.
                    BlockUpperIndex = MaxBlockNr \ 2
                    BlockLowerIndex = MaxBlockNr - BlockUpperIndex
                    ' Umrechnung Untergrenze zuerst, Trifft vor Bestimmung der Obergrenze zu!
                    If BlockUpperIndex > Val(vDragBlock(0, 1)) Then
                        BlockLowerIndex = MaxBlockNr - Val(vDragBlock(0, 1))
                        BlockUpperIndex = MaxBlockNr - BlockLowerIndex
                    ElseIf BlockLowerIndex > Val(vDragBlock(0, 2)) Then
                        BlockUpperIndex = MaxBlockNr - Val(vDragBlock(0, 2))
                        BlockLowerIndex = MaxBlockNr - BlockUpperIndex
                    End If
                ElseIf (Val(vDragBlock(0, 4)) And 1) = 1 Then
                    ' oberes Teilsegment vorhanden
                    ' setzt Ebene 2 und 3 zusammen, 
                    ' Entlastet Ebene 1
                    BlockUpperIndex = Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) - (Val(vKontextBlock(8)) + Val(vKontextBlock(9)))
                    BlockLowerIndex = 0
                ElseIf (Val(vDragBlock(0, 4)) And 4) = 4 Then
                    ' unteres Teilsegment vorhanden
                    ' setzt Ebene 1 und 2 zusammen, 
                    ' Entlastet Ebene 3
                    BlockLowerIndex = Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2)) - (Val(vKontextBlock(8)) + Val(vKontextBlock(9)))
                    BlockUpperIndex = 0
                Else
                    MessageBox.Show("Die Blockauswahl kann am gewünschten Termin nicht eingefügt werden." & vbCrLf &
                                          "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    DataGridView1.Rows(RowIndexN).DividerHeight = 0
                    If RowIndexN > 0 Then DataGridView1.Rows(RowIndexN - 1).DividerHeight = 0
                    ' The divider highlight has to be reset here because Exit Sub skips the common
                    ' reset after the branches.
                    Exit Sub
                End If


                ' reduzierten Kontextblock füllen
                vDragBlock(0, 1) = (Val(vDragBlock(0, 1)) - BlockUpperIndex).ToString
                vDragBlock(0, 2) = (Val(vDragBlock(0, 2)) - BlockLowerIndex).ToString

                ' Kontrolle auf negative Ebenen
                If Val(vDragBlock(0, 1)) < 0 Then vDragBlock(0, 1) = "0"
                If Val(vDragBlock(0, 2)) < 0 Then vDragBlock(0, 2) = "0"


                ' spezielles Dauer-Block-Handling erforderlich
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vKontextBlock(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vKontextBlock(11)
                ' Start is context time 2 moved back by field 8 minutes, and end is moved forward
                ' by field 9 minutes. E.g. 10:00 with 20 and 30 gives 09:40 and 10:30. Only HH:mm
                ' is kept; later Convert.ToDateTime reads these as times on the current date.
                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(8)) * -1).ToString("HH:mm") ' Anfangszeit
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(9))).ToString("HH:mm") ' Endzeit

                Form_TerminblockVerschiebenDialogA.newBlock(4) = vDragBlock(0, 0)    '.StyleIndex
                Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(6) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(7) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(8) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(9) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(10) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                ' In this branch every part field from 5 to 11 and field 14 is zero; the
                ' reductions exist only in vDragBlock, which was already cut above.
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "2"

                Form_TerminblockVerschiebenDialogA.newBlock(14) = "0"

                DialogDialogresult = Form_TerminblockVerschiebenDialogA.ShowDialog


            ElseIf newBlockCheck(0) = "1" Then
                '##### normales Ziehen möglich, kein Teller- bzw. Terminlimit erreicht, auch kein Ebenenlimit!
                '##### übernahme: wesentliche Teile des Dauerterminblock-Verschiebe-Dialog
                ' neuerDauerBlock ist als Array ausgeführt und enthält je Tag eines

                Form_TerminblockVerschiebenDialogA.newBlock(0) = vKontextBlock(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vKontextBlock(11)
                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(8)) * -1).ToString("HH:mm") ' Anfangszeit
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(9))).ToString("HH:mm") ' Endzeit

                Form_TerminblockVerschiebenDialogA.newBlock(4) = vDragBlock(0, 0) '.StyleIndex
                ' spezieller Handling, wenn der untere Teil des Blocks größer als unt. Graphikanteil ist
                If Val(vDragBlock(0, 1)) > Val(vKontextBlock(10)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = (Val(vDragBlock(0, 1)) - Val(vKontextBlock(10))).ToString ' Textanteil unten in Minuten
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"
                End If

                ' Ermitteln, ob der obere Textteil größer als oberer Grafikteil ist
                If ((Val(vKontextBlock(11)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                    ' übergroßen Textanteil oben extrahieren
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(11)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)
                End If

                ' Textblock ganz oben, der Dauerterminblock endet auf Kontextblock oben
                If Val(vDragBlock(0, 2)) > Val(vKontextBlock(11)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = (Val(vDragBlock(0, 2)) - Val(vKontextBlock(11))).ToString     ' Textanteil oben in Minuten
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = "0"
                End If


                ' übergroßen Textanteil unten extrahieren
                If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1)
                End If

                ' Terminprüfung, ob der aktuelle Dauer-Terminblock oben abgebrochjen wurde, durch erreichen des MaxAppointment-Maximums?
                ' Der Dauerblock ist auch über oberen Rand des Dauer-Startblocks hinaus vorhanden

                If (Convert.ToDateTime(newBlockCheck(3)) > Convert.ToDateTime(vKontextBlock(2)) And Val(vKontextBlock(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2))) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)                                       ' Ebenen oben (aktuell 0)
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)      ' unten
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)      ' oben
                Else
                    ' Ermitteln des oberen Ebenenanteils im Zielblock für ein Kopieren nach oben
                    If Val(vDragBlock(0, 2)) > Val(vKontextBlock(11)) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vKontextBlock(11))).ToString     ' Textanteil oben in Minuten
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If

                    ' übergroßen  unteren Ebenenanteil extrahieren
                    If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)
                    End If

                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)        ' Ebenen unten (aktuell 0)
                End If

                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"   ' Dauer-Termin

                ' prüfen auf obere bzw. untere Kombi-Blöcke
                If vKontextBlock(8) = "0" Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "0" Else If Val(vKontextBlock(9)) > Val(vDragBlock(0, 0)) Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "2" Else Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"

                DialogDialogresult = Form_TerminblockVerschiebenDialogA.ShowDialog

            ElseIf newBlockCheck(0) = "3" Then
                '##### übernahme: wesentliche Teile des Dauerterminblock-Verschiebe-Dialog
                ' Block in einkettigen Termin einsortieren, evtl. anderen Block überdecken
                ' neuerDauerBlock ist als Array ausgeführt und enthält je Tag eines
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vKontextBlock(10)
                ' The end time comes from the upper block, which is read from the last payload
                ' row.
                Form_TerminblockVerschiebenDialogA.newBlock(1) = "0"
                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(8)) * -1).ToString("HH:mm") ' Anfangszeit
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vUpperBlock(2)).AddMinutes(Val(vUpperBlock(9)) + Val(vDragBlock(0, 2))).ToString("HH:mm") ' Endzeit oberen Startblocks
                Form_TerminblockVerschiebenDialogA.newBlock(4) = Val(vDragBlock(0, 0)).ToString    '.StyleIndex
                ' Ermitteln von oberem oder unterem Blocksegment. Wenn vorhanden, ist das obere bzw. untere Segment zusätzlich einzutragen.
                If (Val(vDragBlock(0, 4)) And 3) = 1 Then
                    ' (x And 3) = 1 means bit 1 is set and bit 2 is clear, so adding 1 moves the
                    ' flag from bit 1 to bit 2 with no carry; e.g. 5 becomes 6. This changes
                    ' vDragBlock itself before the dialog opens.
                    vDragBlock(0, 4) = (Val(vDragBlock(0, 4)) + 1).ToString
                End If
                ' Ermitteln, ob der aktuelle Bloch oben abgebrochen wird durch anderen Block, ggf. Korrektur
                If Val(vDragBlock(0, 1)) > Val(vKontextBlock(10)) Then Form_TerminblockVerschiebenDialogA.newBlock(5) = (Val(vDragBlock(0, 1)) - Val(vKontextBlock(10))).ToString Else Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"       ' Textanteil unten in Minuten
                Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)

                ' Ermitteln des oberen überstehenden Grafikbodens, Korrektur der Verschiebe-Ebenen vorsehen
                Form_TerminblockVerschiebenDialogA.newBlock(8) = vDragBlock(0, 2)       ' Textanteil oben als kompl. Ebene

                ' übergroßen Textanteil unten extrahieren
                If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1)
                End If


                ' Terminprüfung, ob der aktuelle Dauer-Terminblock oben abgebrochen wurde durch erreichen der MaxAppointment-Maximums?
                ' Der Dauerblock ist auch über oberen Rand des Dauer-Startblocks hinaus vorhanden

                If (Convert.ToDateTime(newBlockCheck(3)) > Convert.ToDateTime(vKontextBlock(2)) And Val(vKontextBlock(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2))) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)                                       ' Ebenen oben (aktuell 0)
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)      ' unten
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)      ' oben
                Else
                    ' Ermitteln des oberen Ebenenanteils im Zielblock für ein Kopieren nach oben
                    If Val(vDragBlock(0, 2)) > Val(vKontextBlock(11)) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vKontextBlock(11))).ToString     ' Textanteil oben in Minuten
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If

                    ' übergroßen  unteren Ebenenanteil extrahieren

                    If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)
                    End If

                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)        ' Ebenen unten (aktuell 0)
                End If

                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"   ' Dauer-Termin

                ' prüfen auf obere bzw. untere Kombi-Blöcke
                If vKontextBlock(8) = "0" Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "0" Else If Val(vKontextBlock(9)) > Val(vDragBlock(0, 0)) Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "2" Else Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"

                ' Dialog ausführen
                DialogDialogresult = Form_TerminblockVerschiebenDialogA.ShowDialog

            ElseIf newBlockCheck(0) = "4" Then
                '##### übernahme: wesentliche Teile des Dauerterminblock-Verschiebe-Dialog
                ' Block in einkettigen Termin einsortieren, ggf. die letzten Ebenen beim hinteren Block wegen Überschneidungen abschneiden.
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"   ' Dauer-Termin

                ' prüfen auf obere bzw. untere Kombi-Blöcke
                If vKontextBlock(8) = "0" Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "0" Else If Val(vKontextBlock(9)) > Val(vDragBlock(0, 0)) Then Form_TerminblockVerschiebenDialogA.newBlock(14) = "2" Else Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"

                Form_TerminblockVerschiebenDialogA.newBlock(0) = vLowerBlock(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vKontextBlock(11)

                ' möglichen vorherigen Dauerblock des StartBlocs ermitteln und ablösen mittels offset1
                If vLowerBlock(4) = "5" Then
                    ' Reads the row just above the first dragged row on the start day and index
                    ' from the payload.
                    vVorBlock = TerminStatusErmitteln(Val(newTermin(0)), Val(newTermin(1)), Val(newTermin(2)) - 1) ' Starttag, Index, Zeile
                    ' CLng throws on non-numeric text where Val would give 0, so vDragBlock(0, 4)
                    ' must be numeric here. If the row above is of type 3 or 4 and bit 2 is clear,
                    ' the start is taken without the field-10 offset.
                    If (vVorBlock(4) = "3" Or vVorBlock(4) = "4") And ((CLng(vDragBlock(0, 4)) And 2) <> 2) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vLowerBlock(15)).ToString("HH:mm")
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vLowerBlock(15)).AddMinutes(Val(vLowerBlock(10)) * -1).ToString("HH:mm") ' Anfangszeit
                    End If
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vLowerBlock(15)).AddMinutes(Val(vLowerBlock(10)) * -1).ToString("HH:mm") ' Anfangszeit
                End If
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vKontextBlock(2)).AddMinutes(Val(vKontextBlock(9))).ToString("HH:mm") ' Endzeit

                Form_TerminblockVerschiebenDialogA.newBlock(4) = Val(vDragBlock(0, 0)).ToString    '.StyleIndex
                ' Ermitteln von oberem oder unterem Blocksegment. Wenn vorhanden, ist das obere bzw. untere Segment zusätzlich einzutragen.
                If (Val(vDragBlock(0, 4)) And 12) = 4 Then
                    ' (x And 12) = 4 means bit 4 is set and bit 8 is clear, so adding 4 moves the
                    ' flag to bit 8; e.g. 5 becomes 9. vDragBlock itself is changed.
                    vDragBlock(0, 4) = (Val(vDragBlock(0, 4)) + 4).ToString
                End If
                Form_TerminblockVerschiebenDialogA.newBlock(5) = vDragBlock(0, 1)

                ' Ermitteln des oberen überstehenden Grafikbodens, Korrektur der Verschiebe-Ebenen vorsehen
                If ((Val(vKontextBlock(11)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(11)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)
                End If

                ' Textblock ganz oben, der Dauerterminblock endet auf Kontextblock oben
                If Val(vDragBlock(0, 2)) > Val(vKontextBlock(11)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = (Val(vDragBlock(0, 2)) - Val(vKontextBlock(11))).ToString     ' Textanteil oben in Minuten
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = vDragBlock(0, 2)
                End If


                ' übergroßen Textanteil unten extrahieren
                If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1)
                End If

                ' Terminprüfung, ob der aktuelle Dauer-Terminblock oben abgebrochen wurde durch erreichen der MaxAppointment-Maximums?
                ' Der Dauerblock ist auch über oberen Rand des Dauer-Startblocks hinaus vorhanden

                If (Convert.ToDateTime(newBlockCheck(3)) > Convert.ToDateTime(vKontextBlock(2)) And Val(vKontextBlock(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2))) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)                                       ' Ebenen oben (aktuell 0)
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)      ' unten
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)      ' oben
                Else
                    ' Ermitteln des oberen Ebenenanteils im Zielblock für ein Kopieren nach oben
                    If Val(vDragBlock(0, 2)) > Val(vKontextBlock(11)) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vKontextBlock(11))).ToString     ' Textanteil oben in Minuten
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If

                    ' übergroßen  unteren Ebenenanteil extrahieren

                    If ((Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1))) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes) Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vKontextBlock(10)) + Val(vDragBlock(0, 0)))).ToString
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)
                    End If

                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vKontextBlock(8)        ' Ebenen unten (aktuell 0)

                    ' Bei vorgefundenen Dauerterminblöcken, die sich von oben fortsetzen, sind die oberen Pfeile auch zu kopieren.
                    If (Val(vLowerBlock(1)) + 1) = KalenderIndexErmitteln(vDayIndex, vRang, RowIndexN) Then
                        ' Val returns a number, so + adds numerically instead of joining text: a
                        ' newBlock(9) of "2" and a newBlock(4) of 3 store 5, not "23". This also
                        ' overrides the newBlock(14) value set at the start of this branch, so it
                        ' has to stay after that assignment.
                        Form_TerminblockVerschiebenDialogA.newBlock(9) += Val(Form_TerminblockVerschiebenDialogA.newBlock(4))
                        Form_TerminblockVerschiebenDialogA.newBlock(14) = "2"
                    End If
                End If


                ' neuer Dialog

                DialogDialogresult = Form_TerminblockVerschiebenDialogA.ShowDialog

            End If

            ' Clears the divider highlight for the branches that fall through to here.
            DataGridView1.Rows(RowIndexN).DividerHeight = 0

            If RowIndexN > 0 Then DataGridView1.Rows(RowIndexN - 1).DividerHeight = 0

        Else

            MessageBox.Show("Verwendung der Daten nicht möglich!" & e.Data.GetType.ToString)

        End If

        ' Anpassen des Kalenderdatums, um Tagesunterschied auszugleichen
        If WAZaktiv = True Then
            monDatum = CDate(Today.AddDays(DatumToIndexTag(Today, 0) * -1))
        End If
        ' OrigDatum must be taken after the week start may have been reset; both the target date
        ' and the restore after the delete use it.
        OrigDatum = monDatum

        If WAZaktiv Then
            Dim vDateString() As String = {monDatum.ToString("dddd"), monDatum.AddDays(1).ToString("dddd"), monDatum.AddDays(2).ToString("dddd"), monDatum.AddDays(3).ToString("dddd"), monDatum.AddDays(4).ToString("dddd"), monDatum.AddDays(5).ToString("dddd"), monDatum.AddDays(6).ToString("dddd")}
            ' KalenderMarkierung(0) must match one of the seven "dddd" names counted from
            ' monDatum. Array.IndexOf uses plain equality, so Option Compare Text does not apply
            ' and case must match. A name that is not found gives -1, which puts NeuDatum one day
            ' before monDatum.
            NeuDatum = monDatum.AddDays(Array.IndexOf(vDateString, KalenderMarkierung(0)))
        Else
            NeuDatum = Convert.ToDateTime(KalenderMarkierung(0)).Date
        End If

        If DialogDialogresult = DialogResult.OK Then '##### Dialog wird nur OK zurückgegeben, wenn Neuaufbau vom Hauptdialog erfolgen soll #####
            Me.Cursor = Cursors.WaitCursor
            ' Neuladen der Kalenderdaten aus der DB. Dazu die Termindatei nach Dialogdaten neu laden

            ' Prüfen, ob der markierte Termin sich verändert hat - Abbruch falls verändert
            If Not Terminspalte_Vergleichen(NeuDatum, Val(KalenderMarkierung(2)), 7) Then
                MessageBox.Show("Der Quelldaten-Behandlungtag wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Der Vorgang wird deshalb abgebrochen." & vbCrLf & vbCrLf & "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Await DatumAnzeigen()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Prüfen, ob der Zieltermin sich verändert hat - Abbruch falls verändert
            If Not Terminspalte_Vergleichen(monDatum.AddDays(vDayIndex).Date, vRang, vDayIndex) Then
                MessageBox.Show("Der Zieldaten-Behandlungtag wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Der Vorgang wird deshalb abgebrochen." & vbCrLf & vbCrLf & "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Await DatumAnzeigen()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            ' Die aktuelle Markierung ist die Quelle des Verschiebe-Vorgangs

            If vDayIndex = KalenderMarkierung(1) And vRang = Val(KalenderMarkierung(2)) Then
                ' Kopieren auf den gleichen Tag im Kalender, also intern verschieben
                If MessageBox.Show("Eventuell noch nicht eingetragene Dauertermine werden beim Kopieren/Verschieben innerhalb eines Tages nicht automatisch kontrolliert!" & vbCrLf & vbCrLf &
                                        "Bitte kontrolieren Sie die Dauertermine von Hand auf Kollissionen.", "Wochenalender für Thera-Pi", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    ' Same day and rank: the old entries are deleted before the new ones are
                    ' written, and the write gets False as its last argument. Cancelling the
                    ' warning writes nothing, but the view is still refreshed.
                    Await TerminMoveDelete()
                    Await TerminMoveWrite(Form_TerminblockVerschiebenDialogA.TabControl1.SelectedIndex, OrigDatum.AddDays(vDayIndex), vRang, False)
                End If
            Else
                ' kein Kopieren auf den gleichen Tag im Kalender, also klassisch löschen/einfügen
                If Await TerminMoveWrite(Form_TerminblockVerschiebenDialogA.TabControl1.SelectedIndex, OrigDatum.AddDays(vDayIndex), vRang, True) Then
                    Await Task.Delay(10)
                    monDatum = NeuDatum
                    If Await DatumAnzeigen() Then
                        Await TerminMoveDelete()
                    End If
                    monDatum = OrigDatum
                End If
            End If

            ' Refreshes the view after either path, including when the user cancels.
            Await DatumAnzeigen()
        End If
        Me.Cursor = Cursors.Default
    End Sub


End Class
