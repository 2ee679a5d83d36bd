' Copies or moves a marked block of rows in the appointment column (column 7) to a target day,
' practitioner column and grid row. It reads the status of the first and last marked source rows
' and of the target cell through TerminStatusErmitteln. It asks TerminBlockCheck which insertion
' case applies, then fills the dialog form's newBlock array with time windows built from those
' status arrays and from the dragged block in vDragBlock. After OK it uses
' Terminspalte_Vergleichen to check that neither the source nor the target day changed in the
' meantime, then writes through TerminMoveWrite and, for a move, deletes the source through
' TerminMoveDelete. monDatum may be pointed at the source day for the delete and is put back from
' ct_Datum, also when an exception occurs.
Option Compare Text

Imports System.Data.OleDb
Imports MySqlConnector
Imports Vadavo.NEscPos

Partial Public Class UC_BehandlerTag
    Inherits UserControl

#Region "  Terminblock verschieben"
    ''' <summary>
    ''' pWochenTag is the day offset added to monDatum for the target day, pBehandlerIndex is the
    ''' target practitioner, pRow is the target grid row, and pRemove chooses move (True) over copy
    ''' (False). The source comes from KalenderMarkierung: index 0 is the source day, index 2 the
    ''' source practitioner index, and index 3 the semicolon list of marked rows.
    ''' </summary>
    Private Async Function TerminBlockEinfuegen(pWochenTag As Integer, pBehandlerIndex As Integer, pRow As Integer, pRemove As Boolean) As Task

        ' The wait cursor stays on during the status lookups and is switched off before each
        ' message box or ShowDialog, so the user sees a normal cursor there.
        Me.UseWaitCursor = True
        ' Keeps the week start as it was on entry. The move path later points monDatum at the
        ' source day, and both the normal path and the Catch block put ct_Datum back.
        Dim ct_Datum As Date = monDatum
        ' Stays False until the OK path records the refresh timer's state, so the Catch block
        ' restarts the timer only if this method stopped it.
        Dim vAktualisierungsAufgaben As Boolean
        ' Set in the Catch block when monDatum had been changed, so the grid is redrawn after the
        ' Try.
        Dim vNeuAnzeigen As Boolean
        Try
            Dim vTerminBlockExistenz() As String
            Dim DialogErgebnis As DialogResult
            ' The dialog form is one shared instance, so its caption, both explanation labels and
            ' the OK button text are rewritten on every call. Both labels are filled in either
            ' case.
            If pRemove Then
                Form_TerminblockVerschiebenDialogA.Text = "Terminblock verschieben - Details"
                Form_TerminblockVerschiebenDialogA.lbl_besonders.Text = "- Termin(e) verschieben - ACHTUNG: Die bestehenden Fahrten mussten gekürzt weden (bitte kontrollieren)!" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
                Form_TerminblockVerschiebenDialogA.lbl_normal.Text = "- Termin(e) verschieben -" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
                Form_TerminblockVerschiebenDialogA.Button_OK.Text = "OK" & vbNewLine & "verschieben"
            Else
                Form_TerminblockVerschiebenDialogA.Text = "Terminblock kopieren - Details"
                Form_TerminblockVerschiebenDialogA.lbl_besonders.Text = "- Termin(e) kopieren - ACHTUNG: Die bestehenden Fahrten mussten gekürzt weden (bitte kontrollieren)!" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Kopieren gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt kopiert. Mit 'Abbrechen' wird die Aktion verworfen."
                Form_TerminblockVerschiebenDialogA.lbl_normal.Text = "- Termin(e) kopieren -" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Kopieren gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt kopiert. Mit 'Abbrechen' wird die Aktion verworfen."
                Form_TerminblockVerschiebenDialogA.Button_OK.Text = "OK" & vbNewLine & "kopieren"
            End If

            ' Sixteen slots, indices 0 to 15 as the legend below lists. vStatusVor and vStatusNach
            ' are replaced by whatever TerminStatusErmitteln returns, and vStatusDavor is only
            ' filled in the case "4" branch.
            Dim vStatusVor(15) As String
            Dim vStatusNach(15) As String
            Dim vStatusDavor(15) As String

            '0  ' Spalenindex  ( 7 = Terminspalte, alle Anderen = Tages-Behandlerspalten)
            '1  ' Aktueller GLIndex
            '2  ' Aktueller Blockstart in Minuten
            '3  ' Aktuelles Blockende in Minuten
            '4  ' Markiert In Blockpart 
            '5  ' Minuten Block vor Termin (einzufügendes Fenster zum kopieren/einfügen)
            '6  ' Minuten Termin (falls geteilt darin bereits enthalten -> verkürzt)
            '7  ' Minuten Block nach Termin 
            '8  ' Optionale Minuten Fahrzeit ZUR Behandlung  
            '9  ' Optionale Minuten Fahrzeit VON der Behandlung  
            '10  ' Termindauer enthaltender Block Anfang
            '11  ' termindauer enthaltender Blcok Ende
            '12  ' Terminblockanforderung: 1=Terminblock-Block, 2=Folgeblock am Anfang, 3=Folgeblock ganz,4=Folgeblock Ende
            '13  ' anzufügender Terminblock 
            '14  ' noch abzuarbeitender Block (Übertrag / keine Anzeige) 
            '15  ' Starttermin (String) 

            Dim vZielZeile() As String = Split(KalenderMarkierung(3), ";", -1, CompareMethod.Text)
            ' Reads the status of the first and last marked source rows in column 7. vStatusVor
            ' later sets the window start in case "4", and vStatusNach sets the window end in case
            ' "3".
            If vZielZeile.Length > 0 Then
                vStatusVor = CType(TerminStatusErmitteln(7, CShort(Val(KalenderMarkierung(2))), CShort(Val(vZielZeile(0)))), String())
                vStatusNach = CType(TerminStatusErmitteln(7, CShort(Val(KalenderMarkierung(2))), CShort(Val(vZielZeile(vZielZeile.Length - 1)))), String())
            End If

            ' einfügewert ermittlung
            Form_TerminblockVerschiebenDialogA.newBlock(13) = "7;" & pRow.ToString
            ' newBlock(13) becomes "7;", then the target row, then each marked source row as a
            ' number. For example, pRow 12 with KalenderMarkierung(3) = "4;5;6" gives
            ' "7;12;4;5;6".
            For i As Integer = 0 To vZielZeile.Length - 1
                Form_TerminblockVerschiebenDialogA.newBlock(13) &= ";" & Val(vZielZeile(i)).ToString
            Next
            ' Neue Anzeige
            vTerminBlockExistenz = CType(TerminBlockCheck(CShort(pWochenTag), CShort(pBehandlerIndex), CShort(pRow), "7;" & KalenderMarkierung(2) & ";" & KalenderMarkierung(3), pRemove), String())
            '------------------------------------------------------
            If vTerminBlockExistenz(0) = "-1" Then 'Quellauswahl  und Zielbeginn kollidieren 
                ' Both collision codes end the method without a message. The only visible change
                ' is that the divider heights of the target row and the row above are set back to
                ' 0.
                Me.UseWaitCursor = False
                DataGridView1.Rows(pRow).DividerHeight = 0
                If pRow > 0 Then DataGridView1.Rows(pRow - 1).DividerHeight = 0
                Exit Function
            ElseIf vTerminBlockExistenz(0) = "-2" Then 'Quellauswahl   und Zielbeginn kollidieren 
                Me.UseWaitCursor = False
                DataGridView1.Rows(pRow).DividerHeight = 0
                If pRow > 0 Then DataGridView1.Rows(pRow - 1).DividerHeight = 0
                Exit Function
            ElseIf WAZaktiv Then  ' only QM
                ' newBlock(15) is the target day as a short weekday name plus dd.MM.yyyy in the
                ' current culture. The WAZ branch and the other branch write the same value.
                Form_TerminblockVerschiebenDialogA.newBlock(15) = monDatum.AddDays(pWochenTag).ToString("ddd dd.MM.yyyy")

            Else  ' BTags
                Form_TerminblockVerschiebenDialogA.newBlock(15) = monDatum.AddDays(pWochenTag).ToString("ddd dd.MM.yyyy")
            End If

            ' newBlock(16) passes the target practitioner to the dialog. vStatusZiel is the target
            ' cell's own status, and its indices 0, 2, 8, 9, 10 and 11 feed every window computed
            ' below.
            Form_TerminblockVerschiebenDialogA.newBlock(16) = pBehandlerIndex
            Dim vStatusZiel() As String = CType(TerminStatusErmitteln(CShort(pWochenTag), CShort(pBehandlerIndex), CShort(pRow)), String())
            Dim vBTagTermin As Date
            If WAZaktiv Then
                ' In WAZ mode KalenderMarkierung(0) holds a weekday name, so its position among
                ' the seven names starting at monDatum gives the day offset. A name matching
                ' monDatum plus two days yields monDatum.AddDays(2). If no name matches, IndexOf
                ' returns -1 and the date becomes the day before monDatum.
                vBTagTermin = monDatum.AddDays(Array.IndexOf(New String() {monDatum.ToString("dddd"), monDatum.AddDays(1).ToString("dddd"), monDatum.AddDays(2).ToString("dddd"), monDatum.AddDays(3).ToString("dddd"), monDatum.AddDays(4).ToString("dddd"), monDatum.AddDays(5).ToString("dddd"), monDatum.AddDays(6).ToString("dddd")}, KalenderMarkierung(0)))
            Else
                ' Outside WAZ mode, KalenderMarkierung(0) is parsed as a date and its time part is
                ' dropped.
                vBTagTermin = Convert.ToDateTime(KalenderMarkierung(0)).Date
            End If
            ' Each TerminBlockCheck code leads to one branch. "0" refuses, 2 trims the dragged
            ' block to fit, and "1", "3" and "4" hand leading and trailing parts to the dialog.
            ' Any other code leaves DialogErgebnis at DialogResult.None, so nothing is written.
            If vTerminBlockExistenz(0) = "0" Then 'Kein Einfügen möglich 
                Me.UseWaitCursor = False
                ' There is no Exit here. The flow continues to the divider and text reset below,
                ' and the write is skipped because DialogErgebnis was never set.
                MessageBox.Show("Die Blockauswahl kann am gewünschten Termin nicht eingefügt werden." & vbNewLine &
                                "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Val(vTerminBlockExistenz(0)) = 2 Then ' rein reinpassender Block
                ' Case 2 trims the dragged block's leading part vDragBlock(0,1) and trailing part
                ' vDragBlock(0,2) so that, together with the travel time vDragBlock(0,0), they fit
                ' into the target span vStatusZiel(8) + vStatusZiel(9). vWindowTime is the surplus
                ' to cut.
                Dim vWindowTime, vPreWindowTime, vPostWindowTime As Integer ' Ziel-Puffer Start Ende
                ' Ist das das vorh. Endfenster
                If vDragBlock(0, 4) = "5" Then
                    ' Flag text "5" means both parts exist. The surplus is halved, and an odd
                    ' minute goes to the trailing part. With 10, 20, 30 against 15 + 15, the
                    ' surplus is 30 and 15 comes off each part. If a half is larger than its part,
                    ' that part is cut to zero and the rest goes to the other side: with 10, 5, 30
                    ' the surplus is 15, the halves are 7 and 8, and since 7 > 5 the cuts become 5
                    ' and 10.
                    vWindowTime = CInt(Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2)) - (Val(vStatusZiel(8)) + Val(vStatusZiel(9))))
                    vPreWindowTime = vWindowTime \ 2
                    vPostWindowTime = vWindowTime - vPreWindowTime
                    If vPreWindowTime > Val(vDragBlock(0, 1)) Then
                        vPostWindowTime = CInt(vWindowTime - Val(vDragBlock(0, 1)))
                        vPreWindowTime = vWindowTime - vPostWindowTime
                    ElseIf vPostWindowTime > Val(vDragBlock(0, 2)) Then
                        vPreWindowTime = CInt(vWindowTime - Val(vDragBlock(0, 2)))
                        vPostWindowTime = vWindowTime - vPreWindowTime

                    End If

                ElseIf (CLng(Val(vDragBlock(0, 4))) And &H1) = 1 Then 'Terminanfang vorh
                    ' When the flag has bit value 1 set, the leading part alone absorbs the amount
                    ' by which travel time plus leading part exceed the target span. The trailing
                    ' part is left as it is.
                    vPreWindowTime = CInt(Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) - (Val(vStatusZiel(8)) + Val(vStatusZiel(9))))
                    vPostWindowTime = 0

                ElseIf (CLng(Val(vDragBlock(0, 4))) And &H4) = 4 Then 'Terminanfang des/der Folge nachfolgenden
                    ' When the flag has bit value 4 but not 1, the trailing part absorbs the
                    ' overshoot of travel time plus trailing part in the same way.
                    vPostWindowTime = CInt(Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2)) - (Val(vStatusZiel(8)) + Val(vStatusZiel(9))))
                    vPreWindowTime = 0

                Else
                    ' A flag with neither bit value 1 nor 4 cannot be placed as a whole block.
                    ' This exit clears the divider heights itself because it leaves before the
                    ' common reset further down.
                    Me.UseWaitCursor = False
                    MessageBox.Show("Die Blockauswahl kann am gewünschten Termin nicht eingefügt werden." & vbNewLine &
                                "Der Vorgang wird abgebrochen.", "Terminanlge - Abbruch", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    DataGridView1.Rows(pRow).DividerHeight = 0
                    If pRow > 0 Then DataGridView1.Rows(pRow - 1).DividerHeight = 0
                    Exit Function
                End If


                ' The cuts are written into the vDragBlock field itself, so the trimmed sizes
                ' remain there after this method returns.
                vDragBlock(0, 1) = (Val(vDragBlock(0, 1)) - vPreWindowTime).ToString
                vDragBlock(0, 2) = (Val(vDragBlock(0, 2)) - vPostWindowTime).ToString

                ' A cut can exceed its part when travel time alone is larger than the span. With
                ' travel 20, leading part 10 and span 15, the cut is 15 and the part would become
                ' -5, so it is clamped to 0.
                If Val(vDragBlock(0, 1)) < 0 Then vDragBlock(0, 1) = "0"
                If Val(vDragBlock(0, 2)) < 0 Then vDragBlock(0, 2) = "0"
                ' The window runs from the target start minus vStatusZiel(8) minutes to the start
                ' plus vStatusZiel(9) minutes, both written as HH:mm. A start of 10:00 with 15 and
                ' 30 gives 09:45 to 10:30.
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vStatusZiel(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vStatusZiel(11)
                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(8)) * -1).ToString("HH:mm")
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(9))).ToString("HH:mm")
                Form_TerminblockVerschiebenDialogA.newBlock(4) = vDragBlock(0, 0)  ' Fahrzeit
                Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"          ' Prävorlauf
                Form_TerminblockVerschiebenDialogA.newBlock(6) = "0"          ' Verfügbare Zeit vor Termin
                Form_TerminblockVerschiebenDialogA.newBlock(7) = "0"          ' Verfügbare Zeit nach Termin
                Form_TerminblockVerschiebenDialogA.newBlock(8) = "0"          ' Verfügbare ganzezeit vor Termin
                Form_TerminblockVerschiebenDialogA.newBlock(9) = "0"          ' Verfügbare ganzezeit nach Termin
                Form_TerminblockVerschiebenDialogA.newBlock(10) = "0"         ' anzufügender Blockpart vor Termin
                Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"         ' einzufügender verfürgbarer Blockpart nach Termin
                ' Mode "2" marks the whole-fit case. All part fields 5 to 11 stay zero here
                ' because the trimmed sizes live only in vDragBlock.
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "2"      ' AlldayBlock
                Form_TerminblockVerschiebenDialogA.newBlock(14) = "0"      ' Btagswitch
                Me.UseWaitCursor = False
                DialogErgebnis = Form_TerminblockVerschiebenDialogA.ShowDialog()
            ElseIf vTerminBlockExistenz(0) = "1" Then ' reinpassender Block mit einem Vorlauf und einem ohne Vorlauf nachlaufend
                ' Prävorlauf Verschiebeblock anzeigen
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vStatusZiel(10)
                ' Case "1" uses the same target window as case 2, but passes the part sizes to the
                ' dialog instead of trimming vDragBlock.
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vStatusZiel(11)
                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(8)) * -1).ToString("HH:mm")
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(9))).ToString("HH:mm")
                Form_TerminblockVerschiebenDialogA.newBlock(4) = vDragBlock(0, 0)  ' Fahrzeit Ziel:=Quelle
                ' newBlock(5) is how far the dragged leading part exceeds vStatusZiel(10), never
                ' below zero. A part of 25 against 15 gives 10.
                If Val(vDragBlock(0, 1)) > Val(vStatusZiel(10)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = (Val(vDragBlock(0, 1)) - Val(vStatusZiel(10))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"   ' Prövorlauf
                End If
                ' A part is capped at what the window leaves. The window length is newBlock(3)
                ' minus newBlock(2) in minutes. If vStatusZiel(11) plus travel time plus trailing
                ' part exceeds that length, the value becomes the length minus vStatusZiel(11)
                ' minus travel time. For a 45-minute window with 30, 10 and 20, the sum is 60, so
                ' newBlock(6) = 45 - 40 = 5.
                If Val(vStatusZiel(11)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(11)) + Val(vDragBlock(0, 0)))).ToString   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                End If
                ' newBlock(8) is how far the trailing part exceeds vStatusZiel(11), floored at
                ' zero.
                If Val(vDragBlock(0, 2)) > Val(vStatusZiel(11)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = (Val(vDragBlock(0, 2)) - Val(vStatusZiel(11))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = "0"   ' anzufügender Blockpart vor Termin
                End If
                ' newBlock(7) uses the same cap as newBlock(6), with the leading part and
                ' vStatusZiel(10) in place of the trailing part and vStatusZiel(11).
                If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1) ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                End If
                ' Nachlaufender Verschiebeblock
                If Convert.ToDateTime(vTerminBlockExistenz(3)) > Convert.ToDateTime(vStatusZiel(2)) And Val(vStatusZiel(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2)) Then
                    ' The parts stay whole when TerminBlockCheck's index 3 time lies after the
                    ' target start and vStatusZiel(0) exceeds travel plus both parts. VB's And
                    ' evaluates both sides, so both time strings must parse even when the first
                    ' comparison is False; a parse failure lands in the Catch.
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8) ' Verfügbare ganzezeit vor Termin
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)   ' anzufügender verfürgbarer Blockpart vor Termin
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)  ' Verfügbare ganzezeit nach Termin
                Else ' Nach Termin
                    ' Otherwise the trailing part gets only its excess over vStatusZiel(11), and
                    ' the leading part is capped against the window as in newBlock(7).
                    If Val(vDragBlock(0, 2)) > Val(vStatusZiel(11)) Then ' Zeitfenster > als Block
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vStatusZiel(11))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If
                    If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    End If
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8) ' Verfügbare ganzezeit vor Termin
                End If
                ' newBlock(14) is "0" when vStatusZiel(8) is the text "0", "2" when vStatusZiel(9)
                ' exceeds the travel time, and "1" otherwise. Cases "3" and "4" repeat this rule.
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"      ' AlldayBlock
                If vStatusZiel(8) = "0" Then
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "0"      ' Btagswitch
                ElseIf Val(vStatusZiel(9)) > Val(vDragBlock(0, 0)) Then   ' direkt davor
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "2"      ' Btagswitch
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"      ' Btagswitch
                End If


                ' The dialog is modal. The awaiting continues only after the user closes it, and
                ' the result is kept for the OK check below.
                Me.UseWaitCursor = False
                DialogErgebnis = Form_TerminblockVerschiebenDialogA.ShowDialog()

            ElseIf vTerminBlockExistenz(0) = "3" Then ' reinpassender Block mit Einschuib mit dauer   ( Prävorlauf)

                ' In case "3" the window ends at the last marked source row's time plus
                ' vStatusNach(9) plus the dragged trailing part, and newBlock(1) is zero.
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vStatusZiel(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = "0"

                Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(8)) * -1).ToString("HH:mm")
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vStatusNach(2)).AddMinutes(Val(vStatusNach(9)) + Val(vDragBlock(0, 2))).ToString("HH:mm")

                Form_TerminblockVerschiebenDialogA.newBlock(4) = Val(vDragBlock(0, 0)).ToString  ' Fahrzeit Ziel:=Quelle
                ' A flag with bit value 1 set and 2 clear gets 1 added, and the carry clears the 1
                ' and sets the 2. For example, 5 becomes 6. The change stays in vDragBlock(0,4).
                If (CLng(Val(vDragBlock(0, 4))) And &H3) = 1 Then ' Block-Anfang ohne Vorlauf ohne vorherigen damit Mitteblock
                    vDragBlock(0, 4) = (Val(vDragBlock(0, 4)) + 1).ToString
                End If
                If Val(vDragBlock(0, 1)) > Val(vStatusZiel(10)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = (Val(vDragBlock(0, 1)) - Val(vStatusZiel(10))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(5) = "0"   ' Prövorlauf
                End If
                ' Unlike case "1", newBlock(6) and newBlock(8) take the whole trailing part
                ' without any cap.
                Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                Form_TerminblockVerschiebenDialogA.newBlock(8) = vDragBlock(0, 2)   ' ganzezeit vor Termin
                ' newBlock(7) is capped as in case "1", but against this longer window.
                If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1)
                End If
                ' Nachlaufender Verschiebeblock
                If Convert.ToDateTime(vTerminBlockExistenz(3)) > Convert.ToDateTime(vStatusZiel(2)) And Val(vStatusZiel(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2)) Then
                    ' The trailing-part rule is the same as in case "1".
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8) ' Verfügbare ganzezeit vor Termin
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)   ' anzufügender verfürgbarer Blockpart vor Termin
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)  ' Verfügbare ganzezeit nach Termin
                Else ' Nach Termin
                    If Val(vDragBlock(0, 2)) > Val(vStatusZiel(11)) Then ' Zeitfenster > als Block
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vStatusZiel(11))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If
                    If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    End If
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8) ' Verfügbare ganzezeit vor Termin
                End If


                ' Mode "1" and the newBlock(14) rule are the same as in case "1".
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"      ' AlldayBlock
                If vStatusZiel(8) = "0" Then
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "0"      ' Btagswitch
                ElseIf Val(vStatusZiel(9)) > Val(vDragBlock(0, 0)) Then   ' direkt davor
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "2"      ' Btagswitch
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"      ' Btagswitch
                End If

                Me.UseWaitCursor = False
                DialogErgebnis = Form_TerminblockVerschiebenDialogA.ShowDialog()
            ElseIf vTerminBlockExistenz(0) = "4" Then ' reinpassender Block mit Termin  dauer (  nachlauf)

                ' Vorlauf einfügen
                Form_TerminblockVerschiebenDialogA.newBlock(12) = "1"      ' AlldayBlock
                ' Case "4" sets newBlock(14) first, so the follow-on check near the end of this
                ' branch can override it.
                If vStatusZiel(8) = "0" Then
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "0"      ' Btagswitch
                ElseIf Val(vStatusZiel(9)) > Val(vDragBlock(0, 0)) Then   ' direkt davor
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "2"      ' Btagswitch
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(14) = "1"      ' Btagswitch
                End If
                ' newBlock(0) comes from the first source row's vStatusVor(10), and newBlock(1)
                ' from the target's vStatusZiel(11).
                Form_TerminblockVerschiebenDialogA.newBlock(0) = vStatusVor(10)
                Form_TerminblockVerschiebenDialogA.newBlock(1) = vStatusZiel(11)
                ' When the first source row has status 4 value "5", the row above it in column 7
                ' is read. If that row is "3" or "4" and the drag flag lacks bit value 2, the
                ' window starts exactly at vStatusVor(15); otherwise it starts vStatusVor(10)
                ' minutes earlier. Not binds looser than =, so it negates the whole bit test.
                If vStatusVor(4) = "5" Then
                    vStatusDavor = CType(TerminStatusErmitteln(7, CShort(Val(KalenderMarkierung(2))), CShort(Val(vZielZeile(0)) - 1)), String())
                    ' CType to Long throws on non-numeric flag text, where Val elsewhere would
                    ' give 0, so such a flag sends control to the Catch.
                    If (vStatusDavor(4) = "3" Or vStatusDavor(4) = "4") And Not (CType(vDragBlock(0, 4), Long) And &H2) = &H2 Then
                        Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusVor(15)).ToString("HH:mm")
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusVor(15)).AddMinutes(Val(vStatusVor(10)) * -1).ToString("HH:mm")
                    End If
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(2) = Convert.ToDateTime(vStatusVor(15)).AddMinutes(Val(vStatusVor(10)) * -1).ToString("HH:mm")
                End If
                ' The window ends at the target start plus vStatusZiel(9), so it reaches from the
                ' source's first row to the target.
                Form_TerminblockVerschiebenDialogA.newBlock(3) = Convert.ToDateTime(vStatusZiel(2)).AddMinutes(Val(vStatusZiel(9))).ToString("HH:mm")


                Form_TerminblockVerschiebenDialogA.newBlock(4) = Val(vDragBlock(0, 0)).ToString  ' Fahrzeit Ziel:=Quelle
                ' A flag with bit value 4 set and 8 clear gets 4 added, and the carry moves it to
                ' 8. For example, 5 becomes 9.
                If (CLng(Val(vDragBlock(0, 4))) And &HC) = 4 Then ' Block-Ende ohne nachfoliegenden (ohne Nachlauf)
                    vDragBlock(0, 4) = (Val(vDragBlock(0, 4)) + 4).ToString
                End If
                ' Here the whole leading part is passed on without a cap.
                Form_TerminblockVerschiebenDialogA.newBlock(5) = vDragBlock(0, 1)
                If Val(vStatusZiel(11)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 2)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(11)) + Val(vDragBlock(0, 0)))).ToString   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(6) = vDragBlock(0, 2)   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                End If
                ' Unlike case "1", a trailing part that is not larger than vStatusZiel(11) passes
                ' through whole instead of becoming zero.
                If Val(vDragBlock(0, 2)) > Val(vStatusZiel(11)) Then
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = (Val(vDragBlock(0, 2)) - Val(vStatusZiel(11))).ToString
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(8) = vDragBlock(0, 2)   ' anzufügender Blockpart vor Termin
                End If
                If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                Else
                    Form_TerminblockVerschiebenDialogA.newBlock(7) = vDragBlock(0, 1)   ' Verfügbare Zeit nach Termin ' Verfügbare Zeit vor Termin
                End If


                ' Nachlaufender Verschiebeblock anfügen?
                If Convert.ToDateTime(vTerminBlockExistenz(3)) > Convert.ToDateTime(vStatusZiel(2)) And Val(vStatusZiel(0)) > Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) + Val(vDragBlock(0, 2)) Then
                    ' The trailing parts stay whole under the same time and length test as in
                    ' cases "1" and "3".
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8)   ' Vorlauf
                    Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)  '  verfügbarer Blockpart vor Termin (so wie im Stamm angegeben)
                    Form_TerminblockVerschiebenDialogA.newBlock(11) = vDragBlock(0, 2)  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                Else ' Nach Termin
                    If Val(vDragBlock(0, 2)) > Val(vStatusZiel(11)) Then ' Zeitfenster > als Block
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = (Val(vDragBlock(0, 2)) - Val(vStatusZiel(11))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(11) = "0"
                    End If
                    If Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)) + Val(vDragBlock(0, 1)) > (Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes Then
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = ((Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(3)) - Convert.ToDateTime(Form_TerminblockVerschiebenDialogA.newBlock(2))).TotalMinutes - (Val(vStatusZiel(10)) + Val(vDragBlock(0, 0)))).ToString  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    Else
                        Form_TerminblockVerschiebenDialogA.newBlock(10) = vDragBlock(0, 1)  '  verfügbarer Blockpart nach Termin (so wie im Stamm angegeben)
                    End If
                    ' newBlock(9) starts as vStatusZiel(8) and may be raised by the check that
                    ' follows.
                    Form_TerminblockVerschiebenDialogA.newBlock(9) = vStatusZiel(8)   ' Vorlauf

                    ' nur wo angehängter Termin Folgeblock es ist
                    If Val(vStatusVor(1)) + 1 = KalenderIndexErmitteln(CShort(pWochenTag), CShort(pBehandlerIndex), CShort(pRow)) Then

                        ' When the target's calendar index directly follows the first source row's
                        ' index 1 value, the travel time in newBlock(4) is added to newBlock(9).
                        ' newBlock(14) is then forced to "2", overriding the rule set at the start
                        ' of this branch.
                        Form_TerminblockVerschiebenDialogA.newBlock(9) += Val(Form_TerminblockVerschiebenDialogA.newBlock(4)) ' Blockpart vor Termin
                        Form_TerminblockVerschiebenDialogA.newBlock(14) = "2"
                    End If

                End If

                Me.UseWaitCursor = False
                DialogErgebnis = Form_TerminblockVerschiebenDialogA.ShowDialog()
            End If
            ' The wait cursor is on again for the checks and writes. Each exit path below turns it
            ' off.
            Me.UseWaitCursor = True

            ' Every path reaching here clears the divider heights of the target row and the row
            ' above, the same as the early exits.
            DataGridView1.Rows(pRow).DividerHeight = 0
            If pRow > 0 Then DataGridView1.Rows(pRow - 1).DividerHeight = 0

            ' Wochenanzeige initialisieren
            If WAZaktiv Then
                ' The source day is recomputed with the same rule used before the dialog.
                vBTagTermin = monDatum.AddDays(Array.IndexOf(New String() {monDatum.ToString("dddd"), monDatum.AddDays(1).ToString("dddd"), monDatum.AddDays(2).ToString("dddd"), monDatum.AddDays(3).ToString("dddd"), monDatum.AddDays(4).ToString("dddd"), monDatum.AddDays(5).ToString("dddd"), monDatum.AddDays(6).ToString("dddd")}, KalenderMarkierung(0)))
            Else
                vBTagTermin = Convert.ToDateTime(KalenderMarkierung(0)).Date
            End If
            ' Only OK leads to writing. Cancel or an unset result goes straight to the text reset.
            If DialogErgebnis = DialogResult.OK Then
                ' The refresh timer and a running background week read are stopped before writing.
                ' CancelAsync only requests cancellation and does not wait for the worker.
                vAktualisierungsAufgaben = Kalenderblatt.Timer_Aktualisieren.Enabled
                Kalenderblatt.Timer_Aktualisieren.Stop()
                If Kalenderblatt.bgw_WocheLesen.IsBusy Then Kalenderblatt.bgw_WocheLesen.CancelAsync()
                ' If the source day in column 7 no longer matches, the method warns, redraws,
                ' restarts the timer if it had run, and leaves. The dialog text reset is skipped,
                ' but the texts are set again on the next call's entry.
                If Not Terminspalte_Vergleichen(vBTagTermin, CInt(Val(KalenderMarkierung(2))), 7) Then
                    Me.UseWaitCursor = False
                    MessageBox.Show("Der Quelldaten-Behandlungtag wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Der Vorgang wird deshalb abgebrochen." & vbNewLine & vbNewLine &
                                    "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Await DatumAnzeigen()
                    If vAktualisierungsAufgaben Then Kalenderblatt.Timer_Aktualisieren.Start()
                    Exit Function

                ElseIf Not Terminspalte_Vergleichen(monDatum.AddDays(pWochenTag).Date, pBehandlerIndex, pWochenTag) Then
                    ' The same check and exit are applied to the target day and practitioner.
                    Me.UseWaitCursor = False
                    MessageBox.Show("Der Zieldaten-Behandlungtag wurde zwischenzeitlich von einer anderen Stelle bearbeitet. Der Vorgang wird deshalb abgebrochen." & vbNewLine & vbNewLine &
                                    "Bitte aktualisieren Sie Ihre Kalenderansicht und kontrolieren Sie die Einträge. Wiederholen Sie dann den Vorgang (soweit erforderlich).", "Wochenalender für Thera-Pi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Await DatumAnzeigen()
                    If vAktualisierungsAufgaben Then Kalenderblatt.Timer_Aktualisieren.Start()
                    Exit Function

                ElseIf monDatum.AddDays(pWochenTag).Date = vBTagTermin And pBehandlerIndex = Val(KalenderMarkierung(2)) Then
                    ' Source and target are the same day and practitioner. In WAZ mode there is no
                    ' prompt; otherwise the user must accept the warning. For a move the source
                    ' rows are deleted before the write on that day.
                    Me.UseWaitCursor = False
                    If WAZaktiv OrElse MessageBox.Show("Eventuell noch nicht eingetragene Dauertermine werden beim Kopieren/Verschieben innerhalb eines Tages nicht automatisch kontrolliert!" & vbNewLine & vbNewLine &
                              "Bitte kontrolieren Sie die Dauertermine von Hand auf Kollissionen.", "Wochenalender für Thera-Pi", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                        Me.UseWaitCursor = True
                        If pRemove Then
                            Await TerminMoveDelete()
                        End If
                        ' The dialog tab the user left selected chooses the write mode. The target
                        ' date is built from ct_Datum.
                        Await TerminMoveWrite(Form_TerminblockVerschiebenDialogA.TabControl1.SelectedIndex, ct_Datum.AddDays(pWochenTag), pBehandlerIndex, False)
                    End If

                Else
                    ' For a different day or practitioner, the write comes first. Only when
                    ' TerminMoveWrite returns True does a move delete the source, so a failed
                    ' write leaves the source rows in place.
                    If Await TerminMoveWrite(Form_TerminblockVerschiebenDialogA.TabControl1.SelectedIndex, ct_Datum.AddDays(pWochenTag), pBehandlerIndex, False) Then

                        If pRemove Then
                            ' monDatum is pointed at the source day and the grid is redrawn before
                            ' TerminMoveDelete runs, then monDatum is set back to ct_Datum. If an
                            ' exception occurs in between, the Catch block does the restoring.
                            monDatum = vBTagTermin
                            Await DatumAnzeigen()
                            Await TerminMoveDelete()
                            monDatum = ct_Datum
                        End If
                    End If
                End If
                ' Redraws with the restored week, then restarts the refresh timer only if it was
                ' running before.
                Await DatumAnzeigen()
                If vAktualisierungsAufgaben Then Kalenderblatt.Timer_Aktualisieren.Start()
            End If
            ' ANpassung Zurücksetzen

            Form_TerminblockVerschiebenDialogA.Text = "Terminblock verschieben - Details"
            ' Resets the shared dialog to the move wording, whether this call was a copy or a
            ' move.
            Form_TerminblockVerschiebenDialogA.lbl_besonders.Text = "- Termin(e) verschieben - ACHTUNG: Die bestehenden Fahrten mussten gekürzt weden (bitte kontrollieren)!" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
            Form_TerminblockVerschiebenDialogA.lbl_normal.Text = "- Termin(e) verschieben -" & vbNewLine & vbNewLine &
                                    "Die in der linken Tabelle aufgelisteten Termine werden beim Verschieben zunächst entfernt (als Block verfügbar markiert) und anschließend gemäß der Einstellungen der rechten Tabelle eingefügt." & vbNewLine & vbNewLine &
                                    "Im oberen Dialogbereich sind optional Voreingestellte Zeitfenster auswählbar (vor/nach Termin bündig / nicht bündig)." & vbNewLine & vbNewLine &
                                    "Mit 'OK' werden Die Termine jetzt verschoben. Mit 'Abbrechen' wird die Aktion verworfen."
            Form_TerminblockVerschiebenDialogA.Button_OK.Text = "OK" & vbNewLine & "verschieben"
            Me.UseWaitCursor = False
        Catch ex As Exception
            ' VB allows no Await inside a Catch block. So this block only notes in vNeuAnzeigen
            ' whether monDatum had been moved and restores it; the redraw runs after End Try.
            Me.UseWaitCursor = False
            vNeuAnzeigen = monDatum <> ct_Datum
            monDatum = ct_Datum
            ' vAktualisierungsAufgaben is True only if the OK path found the timer running, so a
            ' timer that was off stays off.
            If vAktualisierungsAufgaben Then Kalenderblatt.Timer_Aktualisieren.Start()
            ' The exception is passed to ErrorLogging and not rethrown, so the method still
            ' reaches the redraw check after End Try.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The week shown is the source week when the error came during the move.
        If vNeuAnzeigen Then Await DatumAnzeigen()
    End Function

#End Region

End Class
