Option Compare Text

Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the grid control (UC_BehandlerTag) of the marked appointment, with the marked row
    ''' selected and vRowDGV set, the way TerminEinfügenToolStripMenuItem_Click prepares the paste.
    ''' Nothing when no appointment is marked.
    ''' </summary>
    Private Function MarkierteTerminspalte() As UC_BehandlerTag
        If markierterTermin(0) = -1 OrElse markierterTermin(1) = -1 Then Return Nothing

        Dim Controls() As UC_KalenderTag = {UC_KalenderTag1, UC_KalenderTag2, UC_KalenderTag3, UC_KalenderTag4, UC_KalenderTag5, UC_KalenderTag6, UC_KalenderTag7}
        Dim vTag As UC_KalenderTag = Controls(markierterTermin(0))
        Dim CDataGridView() As UC_BehandlerTag = {vTag.UC_BehandlerTag1, vTag.UC_BehandlerTag2, vTag.UC_BehandlerTag3, vTag.UC_BehandlerTag4, vTag.UC_BehandlerTag5, vTag.UC_BehandlerTag6, vTag.UC_BehandlerTag7}

        Dim vSpalte As UC_BehandlerTag = CDataGridView(markierterTermin(1))
        If markierterTermin(2) > -1 AndAlso markierterTermin(2) < vSpalte.DataGridView1.Rows.Count Then
            vSpalte.DataGridView1.Rows(markierterTermin(2)).Selected = True
            vSpalte.vRowDGV = markierterTermin(2)
        End If
        Return vSpalte
    End Function

    ''' <summary>
    ''' The hidden shortcuts of the marked column: each clicks the column's context item of the
    ''' same name.
    ''' </summary>
    Private Sub VerborgeneKurzbefehle_Click(sender As Object, e As EventArgs) Handles TerminKopierenToolStripMenuItem.Click, TerminVerschiebenToolStripMenuItem.Click,
            AbbrechenToolStripMenuItem.Click, BehandlertagLöschenToolStripMenuItem.Click, TerminOKdialogToolStripMenuItem.Click, TerminOKdirektToolStripMenuItem.Click
        Try
            Dim vSpalte As UC_BehandlerTag = MarkierteTerminspalte()
            If vSpalte Is Nothing Then Exit Sub
            If sender Is TerminKopierenToolStripMenuItem Then
                vSpalte.ContextMenu_TerminKopieren.PerformClick()
            ElseIf sender Is TerminVerschiebenToolStripMenuItem Then
                vSpalte.ContextMenu_TerminVerschieben.PerformClick()
            ElseIf sender Is AbbrechenToolStripMenuItem Then
                vSpalte.ContextMenu2_Abbrechen.PerformClick()
            ElseIf sender Is BehandlertagLöschenToolStripMenuItem Then
                vSpalte.GesamtenTagLöschenWirdFreizeitToolStripMenuItem.PerformClick()
            ElseIf sender Is TerminOKdialogToolStripMenuItem Then
                vSpalte.ToolStripMenuItem_BehandeltDialog.PerformClick()
            ElseIf sender Is TerminOKdirektToolStripMenuItem Then
                vSpalte.ToolStripMenuItem_BehandlungDirekt.PerformClick()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the menu bar. The hidden shortcuts keep working while it is hidden, so the
    ''' same shortcut brings it back.
    ''' </summary>
    Private Sub MenüEinAusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenüEinAusToolStripMenuItem.Click
        MenuStrip1.Visible = Not MenuStrip1.Visible
        MenüEinAusToolStripMenuItem.Checked = MenuStrip1.Visible
        vTastensperre = True
    End Sub

    ''' <summary>
    ''' Under Mono not every shortcut key reaches its item of the main menu (F5 of Aktualisieren does
    ''' nothing, on a calendar slot or in a text box): a key that nothing else took performs the
    ''' enabled menu item with that shortcut (KeyPreview is on).
    ''' </summary>
    Private Sub Kalenderblatt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Handled Then Exit Sub
        Dim vItem As ToolStripMenuItem = MenuepunktZurTaste(MenuStrip1.Items, e.KeyData)
        If vItem Is Nothing Then Exit Sub
        e.Handled = True
        vItem.PerformClick()
    End Sub

    ''' <summary>The enabled item among pItems and their drop-downs whose ShortcutKeys are pTaste, or Nothing.</summary>
    Private Function MenuepunktZurTaste(pItems As ToolStripItemCollection, pTaste As Keys) As ToolStripMenuItem
        For Each vItem As ToolStripMenuItem In pItems.OfType(Of ToolStripMenuItem)()
            If vItem.Enabled AndAlso vItem.ShortcutKeys = pTaste Then Return vItem
            Dim vUnterpunkt As ToolStripMenuItem = MenuepunktZurTaste(vItem.DropDownItems, pTaste)
            If vUnterpunkt IsNot Nothing Then Return vUnterpunkt
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the editor of the group templates, as the button of Form_Gruppenauswahl does.
    ''' </summary>
    Private Sub GruppentermineDefinierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GruppentermineDefinierenToolStripMenuItem.Click
        Try
            Form_GruppenbehandlungenDefinieren.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
