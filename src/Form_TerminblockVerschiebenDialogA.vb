Option Compare Text

''' <summary>
''' Preview of a block move or copy. The caller fills newBlock (see below) and vDragBlock, then
''' shows the dialog. The left table (dgv1) lists the source entries, which TerminMoveDelete cuts
''' on a move; the three tabs (dgv2, dgv3, dgv4) show the target layout flush with the start of
''' the free window, flush with its end, or at the drop position. TerminMoveWrite writes the
''' layout of TabControl1.SelectedIndex after OK.
''' </summary>
Public Class Form_TerminblockVerschiebenDialogA

    ' newBlock, as the callers fill it:
    '  0 / 1   travel minutes that already border the target window before / after
    '  2 / 3   target window start / end "HH:mm"
    '  4       minutes of the block (vDragBlock(0, 0))
    '  5 / 6   travel before / after for the layout flush with the window start (dgv2)
    '  7 / 8   travel before / after for the layout flush with the window end (dgv3)
    '  9       free minutes before the travel, layout at the drop position (dgv4)
    ' 10 / 11  travel before / after for the layout at the drop position (dgv4)
    ' 12       "1" block with travel, "2" block that only fits without (shortened) travel
    ' 13       "<day|7>;<index>;<row>;<row>..." of the dragged rows
    ' 14       proposed layout: 0 flush before, 1 flush after, 2 at the drop position
    ' 15       target date "ddd dd.MM.yyyy", 16 target therapist index
    Friend newBlock(16) As String

    ' Per tab: travel was shortened against the dragged travel times.
    Private vGekuerzt(2) As Boolean

    ''' <summary>
    ''' The dialog is one shared instance that is shown again for every move, so the tables are
    ''' rebuilt each time it becomes visible.
    ''' </summary>
    Private Sub Form_TerminblockVerschiebenDialogA_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        If Not Me.Visible Then Exit Sub

        Try
            TabellenAufbauen()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Friend Sub TabellenAufbauen()

        Dim vKal As Object
        Dim vBel As Object
        If WAZaktiv Then
            vKal = KalenderWAZ
            vBel = BelegteTermineWAZ
        Else
            vKal = Kalender
            vBel = BelegteTermine
        End If

        Dim vBehandlerQuelle As Integer = CInt(Val(KalenderMarkierung(2)))
        Dim vBehandlerZiel As Integer = CInt(Val(newBlock(16)))

        ' ---------------------------------------------------------------------------------------
        ' Quelle: block rows of vDragBlock, framed by the travel entries that belong to the block.
        ' The marked column was copied to day index 7 when the block was marked.
        dgv1.Rows.Clear()

        Dim vErsteZeile As Integer = -1
        Dim vLetzteZeile As Integer = -1
        For n As Integer = 1 To vDragBlock.GetLength(0) - 1
            If vDragBlock(n, 0) IsNot Nothing Then
                If vErsteZeile = -1 Then vErsteZeile = n
                vLetzteZeile = n
            End If
        Next

        Dim vBlockMinuten As Integer = 0
        Dim vFlags As Integer = CInt(Val(vDragBlock(0, 4)))
        Dim vMitFahrt As Boolean = vFlags <> 0

        If vErsteZeile > -1 Then
            Dim vZeit As Date = QuellZeit(vKal, vBehandlerQuelle, Val(vDragBlock(vErsteZeile, 0)), Nothing)

            ' Travel entry directly before the block (flag 1 or 2).
            If vMitFahrt AndAlso (vFlags And 3) > 0 Then
                Dim vSlot As Integer = CInt(Val(vDragBlock(vErsteZeile, 0))) - 1
                If IstFahrt(vKal, vBehandlerQuelle, vSlot) Then
                    Dim vDauer As Integer = CInt(Val(vKal(7, vBehandlerQuelle, vSlot, 3)))
                    Dim vStart As Date = QuellZeit(vKal, vBehandlerQuelle, vSlot, vZeit.AddMinutes(-vDauer))
                    QuellzeileAnfuegen(vStart, vDauer, vKal(7, vBehandlerQuelle, vSlot, 0), vKal(7, vBehandlerQuelle, vSlot, 1), CInt(Val(vDragBlock(vErsteZeile, 1))) - 1)
                End If
            End If

            For n As Integer = vErsteZeile To vLetzteZeile
                If vDragBlock(n, 0) IsNot Nothing Then
                    Dim vDauer As Integer = CInt(Val(vDragBlock(n, 4)))
                    ' Start of the dragged grid row (a row can be a later part of a split slot).
                    vZeit = ZeilenStart(vKal, vBel, vBehandlerQuelle, CInt(Val(vDragBlock(n, 1))), vZeit)
                    QuellzeileAnfuegen(vZeit, vDauer, vDragBlock(n, 2), vDragBlock(n, 3), CInt(Val(vDragBlock(n, 1))))
                    vZeit = vZeit.AddMinutes(vDauer)
                    vBlockMinuten += vDauer
                End If
            Next

            ' Travel entry directly after the block (flag 4 or 8).
            If vMitFahrt AndAlso (vFlags And 12) > 0 Then
                Dim vSlot As Integer = CInt(Val(vDragBlock(vLetzteZeile, 0))) + 1
                If IstFahrt(vKal, vBehandlerQuelle, vSlot) Then
                    QuellzeileAnfuegen(vZeit, CInt(Val(vKal(7, vBehandlerQuelle, vSlot, 3))), vKal(7, vBehandlerQuelle, vSlot, 0), vKal(7, vBehandlerQuelle, vSlot, 1), CInt(Val(vDragBlock(vLetzteZeile, 1))) + 1)
                End If
            End If
        End If
        GroupBox_Quelle.Text = "Quelle: " & KalenderMarkierung(0) & ", " & Matchcode(Behandler(vBehandlerQuelle))

        ' ---------------------------------------------------------------------------------------
        ' Ziel: the free window and the three layouts.
        Dim vFensterStart As Date = Convert.ToDateTime(newBlock(2))
        Dim vFensterEnde As Date = Convert.ToDateTime(newBlock(3))
        Dim vFenster As Integer = CInt((vFensterEnde - vFensterStart).TotalMinutes)
        If vFenster < 0 Then vFenster = 0

        GroupBox_Ziel.Text = "Ziel: " & newBlock(15) & ", " & Matchcode(Behandler(vBehandlerZiel)) & " (frei " & vFensterStart.ToString("HH:mm") & " - " & vFensterEnde.ToString("HH:mm") & ")"

        Dim vAnfahrt As Integer = CInt(Val(vDragBlock(0, 1)))
        Dim vAbfahrt As Integer = CInt(Val(vDragBlock(0, 2)))
        Dim vVorher As Integer = CInt(Val(newBlock(0)))
        Dim vNachher As Integer = CInt(Val(newBlock(1)))
        Dim vNurBlock As Boolean = newBlock(12) = "2"

        ' dgv2: travel, block, travel from the window start, the rest stays available.
        Dim a2 As Integer = CInt(Val(newBlock(5))), d2 As Integer = CInt(Val(newBlock(6))), f2 As Integer = 0
        vGekuerzt(0) = LayoutBerechnen(vMitFahrt, vFenster, vBlockMinuten, a2, d2, f2)
        If vMitFahrt AndAlso (a2 + vVorher < vAnfahrt OrElse d2 < vAbfahrt) Then vGekuerzt(0) = True
        dgv2.Rows.Clear()
        dgv2.Rows.Add(vTerminstatusString(4), vFensterStart.ToString("HH:mm"), a2.ToString)
        dgv2.Rows.Add(BlockText(), vFensterStart.AddMinutes(a2).ToString("HH:mm"), vBlockMinuten.ToString)
        dgv2.Rows.Add(vTerminstatusString(4), vFensterStart.AddMinutes(a2 + vBlockMinuten).ToString("HH:mm"), d2.ToString)
        dgv2.Rows.Add("verfügbar", vFensterStart.AddMinutes(a2 + vBlockMinuten + d2).ToString("HH:mm"), (vFenster - a2 - vBlockMinuten - d2).ToString)

        ' dgv3: the block ends with its travel at the window end.
        Dim a3 As Integer = CInt(Val(newBlock(7))), d3 As Integer = CInt(Val(newBlock(8))), f3 As Integer = vFenster
        vGekuerzt(1) = LayoutBerechnen(vMitFahrt, vFenster, vBlockMinuten, a3, d3, f3)
        If vMitFahrt AndAlso (a3 < vAnfahrt OrElse d3 + vNachher < vAbfahrt) Then vGekuerzt(1) = True
        f3 = vFenster - a3 - vBlockMinuten - d3
        dgv3.Rows.Clear()
        dgv3.Rows.Add("verfügbar", vFensterStart.ToString("HH:mm"), f3.ToString)
        dgv3.Rows.Add(vTerminstatusString(4), vFensterStart.AddMinutes(f3).ToString("HH:mm"), a3.ToString)
        dgv3.Rows.Add(BlockText(), vFensterStart.AddMinutes(f3 + a3).ToString("HH:mm"), vBlockMinuten.ToString)
        dgv3.Rows.Add(vTerminstatusString(4), vFensterStart.AddMinutes(f3 + a3 + vBlockMinuten).ToString("HH:mm"), d3.ToString)

        ' dgv4: the block stays where it was dropped; free time before and after.
        Dim a4 As Integer = CInt(Val(newBlock(10))), d4 As Integer = CInt(Val(newBlock(11)))
        Dim f4 As Integer = CInt(Val(newBlock(9))) - a4
        vGekuerzt(2) = LayoutBerechnen(vMitFahrt, vFenster, vBlockMinuten, a4, d4, f4)
        If vMitFahrt AndAlso (a4 < vAnfahrt OrElse d4 < vAbfahrt) Then vGekuerzt(2) = True
        dgv4.Rows.Clear()
        dgv4.Rows.Add("verfügbar", vFensterStart.ToString("HH:mm"), f4.ToString)
        dgv4.Rows.Add(vTerminstatusString(4), vFensterStart.AddMinutes(f4).ToString("HH:mm"), a4.ToString)
        dgv4.Rows.Add(BlockText(), vFensterStart.AddMinutes(f4 + a4).ToString("HH:mm"), vBlockMinuten.ToString)
        dgv4.Rows.Add(vTerminstatusString(4), vFensterStart.AddMinutes(f4 + a4 + vBlockMinuten).ToString("HH:mm"), d4.ToString)
        dgv4.Rows.Add("verfügbar", vFensterStart.AddMinutes(f4 + a4 + vBlockMinuten + d4).ToString("HH:mm"), (vFenster - f4 - a4 - vBlockMinuten - d4).ToString)

        ' A block that fits only without its travel always had its travel cut.
        If vNurBlock AndAlso vMitFahrt Then
            vGekuerzt(0) = True
            vGekuerzt(1) = True
            vGekuerzt(2) = True
        End If

        For Each vDgv As DataGridView In {dgv1, dgv2, dgv3, dgv4}
            vDgv.ClearSelection()
            vDgv.CurrentCell = Nothing
        Next

        ' Proposed layout from the caller (newBlock(14)).
        Dim vVorschlag As Integer = CInt(Val(newBlock(14)))
        If vVorschlag < 0 OrElse vVorschlag > 2 Then vVorschlag = 0
        TabControl1.SelectedIndex = vVorschlag
        HinweisAnzeigen()

    End Sub

    ''' <summary>
    ''' Fits travel before (pA), block (pB) and travel after (pD) into pFenster minutes and keeps
    ''' the free part before (pF) inside the window. Without travel flags no travel is written, so
    ''' both travel parts are 0. Returns True when travel had to be shortened.
    ''' </summary>
    Friend Shared Function LayoutBerechnen(pMitFahrt As Boolean, pFenster As Integer, pB As Integer, ByRef pA As Integer, ByRef pD As Integer, ByRef pF As Integer) As Boolean
        Dim vGekuerzt As Boolean = False
        If Not pMitFahrt Then
            pA = 0
            pD = 0
        End If
        If pA < 0 Then pA = 0
        If pD < 0 Then pD = 0
        If pF < 0 Then pF = 0

        ' Travel after the block is shortened first, then travel before it.
        Dim vZuviel As Integer = pA + pB + pD - pFenster
        If vZuviel > 0 Then
            vGekuerzt = True
            Dim vKuerzung As Integer = Math.Min(pD, vZuviel)
            pD -= vKuerzung
            vZuviel -= vKuerzung
            vKuerzung = Math.Min(pA, vZuviel)
            pA -= vKuerzung
        End If

        If pF + pA + pB + pD > pFenster Then pF = pFenster - pA - pB - pD
        If pF < 0 Then pF = 0
        Return vGekuerzt
    End Function

    Private Function BlockText() As String
        Dim vAnzahl As Integer = 0
        Dim vText As String = ""
        For n As Integer = 1 To vDragBlock.GetLength(0) - 1
            If vDragBlock(n, 0) IsNot Nothing Then
                vAnzahl += 1
                If vText = "" Then vText = Trim(vDragBlock(n, 2))
            End If
        Next
        If vAnzahl > 1 Then Return vText & " (+" & (vAnzahl - 1).ToString & ")"
        Return vText
    End Function

    Private Function IstFahrt(pKal As Object, pBehandler As Integer, pSlot As Integer) As Boolean
        If pSlot < 0 OrElse pSlot > 59 Then Return False
        Return Trim(pKal(7, pBehandler, pSlot, 1)) = vTerminstatusString(3) AndAlso Val(pKal(7, pBehandler, pSlot, 3)) > 0
    End Function

    ''' <summary>Start of grid row pZeile in the marked column, or pErsatz when it has none.</summary>
    Private Function ZeilenStart(pKal As Object, pBel As Object, pBehandler As Integer, pZeile As Integer, pErsatz As Date) As Date
        Dim vStatus() As String = ModulTerminStatusErmitteln(7, pBehandler, pZeile, pKal, pBel)
        If vStatus IsNot Nothing AndAlso vStatus(0) <> "" AndAlso Trim(vStatus(2)) <> "" Then Return Convert.ToDateTime(vStatus(2))
        Return QuellZeit(pKal, pBehandler, CInt(Val(vStatus(1))), pErsatz)
    End Function

    ''' <summary>Start of a slot in the marked column, or pErsatz when the slot has no time.</summary>
    Private Function QuellZeit(pKal As Object, pBehandler As Integer, pSlot As Integer, pErsatz As Date) As Date
        If pSlot >= 0 AndAlso pSlot <= 59 AndAlso pKal(7, pBehandler, pSlot, 2) IsNot Nothing AndAlso Trim(pKal(7, pBehandler, pSlot, 2)) <> "" Then
            Return Convert.ToDateTime(Microsoft.VisualBasic.Left(Trim(pKal(7, pBehandler, pSlot, 2)), 5))
        End If
        Return pErsatz
    End Function

    Private Sub QuellzeileAnfuegen(pStart As Date, pDauer As Integer, pT As String, pN As String, pZeile As Integer)
        ' Columns 5 to 7 (hidden) are read by TerminMoveDelete as markierterTermin.
        dgv1.Rows.Add(KalenderMarkierung(0), pStart.ToString("HH:mm"), pDauer.ToString, pT, pN,
                      KalenderMarkierung(1), KalenderMarkierung(2), pZeile.ToString)
    End Sub

    Private Sub HinweisAnzeigen()
        Dim vIndex As Integer = TabControl1.SelectedIndex
        If vIndex < 0 OrElse vIndex > 2 Then vIndex = 0
        lbl_besonders.Visible = vGekuerzt(vIndex)
        lbl_normal.Visible = Not vGekuerzt(vIndex)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        HinweisAnzeigen()
    End Sub

    Private Sub Form_TerminblockVerschiebenDialogA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        vTastensperre = True
    End Sub

End Class
