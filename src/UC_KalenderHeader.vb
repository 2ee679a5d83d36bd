''' <summary>
''' A header control for one day of a weekly calendar. It shows the weekday name and date of
''' monDatum plus vWochentag days, above a one-row grid of seven columns, each filled with
''' Matchcode(Behandler(i)) and coloured Farbe(i). Load sets fonts and tooltips, creates the row and
''' gives the columns equal fixed widths; Aktualisieren later rebuilds the row, switches the columns
''' to fill mode and applies per-column visibility. Clicking either label toggles a widened detail
''' view of this day in the host form's TableLayoutPanel1. Clicking the grid either opens a
''' Behandler chooser in Handymodus or flips vFreiSpaltenAusblenden and redraws the calendar.
''' </summary>
Public Class UC_KalenderHeader

    ''' <summary>
    ''' Day offset from monDatum, with 0 for the first day. It is compared with
    ''' vWochentagDetailansicht when a label is clicked.
    ''' </summary>
    Public vWochentag As Byte

    ''' <summary>
    ''' pSpalteVisible needs at least seven entries. In Handymodus the caller's array is overwritten
    ''' in place, so only vHandymodusBehandler stays visible.
    ''' </summary>
    Public Sub Aktualisieren(pSpalteVisible() As Boolean)
        lbl_Wochentag.Text = monDatum.AddDays(vWochentag).ToString("dddd")
        lbl_Datum.Text = monDatum.AddDays(vWochentag).ToString("dd.MM.yyyy")
        ' Clearing and then adding leaves exactly one row, so Rows(0) below is always that header
        ' row.
        DataGridView1.Rows.Clear()
        DataGridView1.Rows.Add()
        Dim vAnzahlBehandler As Byte = 0
        For i As Integer = 0 To 6
            If pSpalteVisible(i) Then vAnzahlBehandler += 1
        Next
        ' The context menu is attached only in Handymodus; in the normal view a grid click toggles
        ' free columns instead.
        If vHandymodus Then
            DataGridView1.ContextMenuStrip = ContextMenuStrip1
            vAnzahlBehandler = 1
            For i As Integer = 0 To 6
                If i = vHandymodusBehandler Then
                    pSpalteVisible(i) = True
                Else
                    pSpalteVisible(i) = False
                End If
            Next
        Else
            DataGridView1.ContextMenuStrip = Nothing
        End If
        If vAnzahlBehandler = 0 Then vAnzahlBehandler = 7
        ' With Fill, the visible columns share the control width; for example, three visible
        ' columns each get about a third of it.
        For i As Integer = 0 To 6
            DataGridView1.Rows(0).Cells(i).Value = Matchcode(Behandler(i))
            DataGridView1.Rows(0).Cells(i).Style.BackColor = Farbe(i)
            DataGridView1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            DataGridView1.Columns(i).Visible = pSpalteVisible(i)
            DataGridView1.Rows(0).Cells(i).Selected = False
        Next
        ' While WAZaktiv is set, the WAZ label takes the date label's place.
        lbl_Datum.Visible = Not WAZaktiv
        lbl_WAZ.Visible = WAZaktiv
    End Sub


    Private Sub UC_KalenderHeader_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The weekday label uses the Merkliste font 5 points larger and the date label 3 points
        ' larger, keeping the font name and style.
        lbl_Wochentag.Font = New Drawing.Font(My.Settings.Schriftart_Merkliste.Name, My.Settings.Schriftart_Merkliste.Size + 5, My.Settings.Schriftart_Merkliste.Style)
        lbl_Datum.Font = New Drawing.Font(My.Settings.Schriftart_Merkliste.Name, My.Settings.Schriftart_Merkliste.Size + 3, My.Settings.Schriftart_Merkliste.Style)
        Kalenderblatt.ToolTip1.SetToolTip(lbl_Wochentag, "Zum Verbreitern (und wieder auf normale Breite zurücksetzen) auf den jeweiligen Wochentag/Datum klicken.")
        Kalenderblatt.ToolTip1.SetToolTip(lbl_Datum, "Zum Verbreitern (und wieder auf normale Breite zurücksetzen) auf den jeweiligen Wochentag/Datum klicken.")
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.DefaultCellStyle.Font = My.Settings.Schriftart
        lbl_Wochentag.Text = monDatum.AddDays(vWochentag).ToString("dddd")
        lbl_Datum.Text = monDatum.AddDays(vWochentag).ToString("dd.MM.yyyy")
        ' Load adds the only row; Aktualisieren later clears it and adds it again.
        DataGridView1.Rows.Add()
        Kalenderblatt.ToolTip1.SetToolTip(DataGridView1, "Zum Anzeigen/Ausblenden von '@FREI'Spalten auf einen Namen hier klicken.")

        For i As Integer = 0 To 6
            DataGridView1.Rows(0).Cells(i).Value = Matchcode(Behandler(i))
            DataGridView1.Rows(0).Cells(i).Style.BackColor = Farbe(i)
            DataGridView1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Each column gets a seventh of the control width, but never less than its
            ' MinimumWidth. A 700-pixel control gives 100 per column.
            DataGridView1.Columns(i).Width = Math.Max(CInt(DataGridView1.Width / 7), DataGridView1.Columns(i).MinimumWidth)
        Next
    End Sub

    ''' <summary>
    ''' Panel2 stays hidden while the widths change and is shown again only after
    ''' KalenderSpaltenAngleichen has run.
    ''' </summary>
    Private Sub lbl_Wochentag_Click(sender As Object, e As EventArgs) Handles lbl_Wochentag.Click
        Kalenderblatt.SplitContainer2.Panel2.Visible = False
        ' ar lists the seven headers in day order, so ar(i - 1) belongs to layout column i; column
        ' 0 is never changed here.
        Dim ar() As Object = New UC_KalenderHeader() {Kalenderblatt.UC_KalenderHeader1, Kalenderblatt.UC_KalenderHeader2, Kalenderblatt.UC_KalenderHeader3, Kalenderblatt.UC_KalenderHeader4, Kalenderblatt.UC_KalenderHeader5, Kalenderblatt.UC_KalenderHeader6, Kalenderblatt.UC_KalenderHeader7}
        For i As Integer = 1 To 7
            ' All day columns are zeroed first, so a day whose header is hidden keeps width 0 in
            ' both branches below.
            Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = 0
        Next
        ' Clicking the day that is already in detail view resets the view to -1 (normal); clicking
        ' any other day makes it the detail day.
        If vWochentagDetailansicht = vWochentag Then
            vWochentagDetailansicht = -1
        Else
            vWochentagDetailansicht = vWochentag
        End If
        ' With vSpaltenbreite(1) = 100, the detail day gets 200 and each other visible day gets
        ' 100. The normal view gives every visible day vSpaltenbreite(0).
        If vWochentagDetailansicht > -1 Then
            For i As Integer = 1 To 7
                If vWochentagDetailansicht = i - 1 Then
                    Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(1) * 2
                Else
                    If ar(i - 1).Visible Then
                        Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(1)
                    End If
                End If
            Next
        Else
            For i As Integer = 1 To 7
                If ar(i - 1).Visible Then
                    Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(0)
                End If
            Next
        End If
        KalenderSpaltenAngleichen()
        Kalenderblatt.SplitContainer2.Panel2.Visible = True
    End Sub

    ''' <summary>
    ''' Repeats lbl_Wochentag_Click step for step, so both labels toggle the detail view the same
    ''' way.
    ''' </summary>
    Private Sub lbl_Datum_Click(sender As Object, e As EventArgs) Handles lbl_Datum.Click
        Kalenderblatt.SplitContainer2.Panel2.Visible = False
        Dim ar() As Object = New UC_KalenderHeader() {Kalenderblatt.UC_KalenderHeader1, Kalenderblatt.UC_KalenderHeader2, Kalenderblatt.UC_KalenderHeader3, Kalenderblatt.UC_KalenderHeader4, Kalenderblatt.UC_KalenderHeader5, Kalenderblatt.UC_KalenderHeader6, Kalenderblatt.UC_KalenderHeader7}
        For i As Integer = 1 To 7
            Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = 0
        Next
        If vWochentagDetailansicht = vWochentag Then
            vWochentagDetailansicht = -1
        Else
            vWochentagDetailansicht = vWochentag
        End If
        If vWochentagDetailansicht > -1 Then
            For i As Integer = 1 To 7
                If vWochentagDetailansicht = i - 1 Then
                    Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(1) * 2
                Else
                    If ar(i - 1).Visible Then
                        Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(1)
                    End If
                End If
            Next
        Else
            For i As Integer = 1 To 7
                If ar(i - 1).Visible Then
                    Kalenderblatt.TableLayoutPanel1.ColumnStyles(i).Width = vSpaltenbreite(0)
                End If
            Next
        End If
        KalenderSpaltenAngleichen()
        Kalenderblatt.SplitContainer2.Panel2.Visible = True
    End Sub

    Private Sub Behandler1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Behandler1ToolStripMenuItem.Click, Behandler2ToolStripMenuItem.Click, Behandler3ToolStripMenuItem.Click, Behandler4ToolStripMenuItem.Click, Behandler5ToolStripMenuItem.Click, Behandler6ToolStripMenuItem.Click, Behandler7ToolStripMenuItem.Click
        ' Val reads the menu item's Tag as a column index from 0 to 6; Aktualisieren then keeps
        ' only that column visible.
        vHandymodusBehandler = Val(sender.Tag)
        ' Kept for the next start, as the mobile-view toggle keeps it.
        AnsichtSpeichern("HandymodusBehandler", vHandymodusBehandler.ToString)
        ' Runs the host form's refresh command so the calendar redraws with the newly chosen
        ' column.
        Kalenderblatt.AktualisierenToolStripMenuItem.PerformClick()
    End Sub

    Private Async Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        If vHandymodus Then
            ' The item texts are rebuilt on each click, so they always match the current Behandler
            ' list.
            Behandler1ToolStripMenuItem.Text = Matchcode(Behandler(0))
            Behandler2ToolStripMenuItem.Text = Matchcode(Behandler(1))
            Behandler3ToolStripMenuItem.Text = Matchcode(Behandler(2))
            Behandler4ToolStripMenuItem.Text = Matchcode(Behandler(3))
            Behandler5ToolStripMenuItem.Text = Matchcode(Behandler(4))
            Behandler6ToolStripMenuItem.Text = Matchcode(Behandler(5))
            Behandler7ToolStripMenuItem.Text = Matchcode(Behandler(6))
            ' The menu opens first and is then moved to the cursor's screen position.
            ContextMenuStrip1.Show()
            ContextMenuStrip1.Location = MousePosition
        Else
            Kalenderblatt.SplitContainer2.Panel2.Visible = False
            ' Each click flips the hide-free-columns flag; Panel2 stays hidden until the awaited
            ' redraw has finished.
            vFreiSpaltenAusblenden = Not vFreiSpaltenAusblenden
            Await Kalenderblatt.KalenderAnzeigen(-100,
                                        True,
                                        False)
            ' Removes the cell selection left behind by the click.
            DataGridView1.ClearSelection()
            Kalenderblatt.SplitContainer2.Panel2.Visible = True
        End If
    End Sub
End Class
