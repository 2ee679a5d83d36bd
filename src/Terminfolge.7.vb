' Event handlers on the Terminfolge form keep its appointment lists in step with the selected
' patient and with clicks in ListView2. When the N text changes, or a patient is picked in the
' selection dialog, a progress window is shown, the assistant control is refreshed with the T and
' N texts, the Vormerkliste is awaited and the Vorschlagslisten are rebuilt. The shared flag
' vIsLoaded stops the TextChanged handler from running its own refresh while the dialog result is
' being written into the text boxes. A ListView2 click stores day, Behandler column and row in
' markierterTermin, which the Vorschlagslisten rebuild later depends on.
Imports Vadavo.NEscPos
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Configuration.AppSettingsReader


Partial Public Class Terminfolge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Also raised when ButtonNamenSuchen_Click assigns the N text, but vIsLoaded is False at that
    ''' moment, so the refresh runs once there instead of twice.
    ''' </summary>
    Private Async Sub Editierpanel_N_Neu_TextChanged(sender As Object, e As EventArgs) Handles Editierpanel_N_Neu.TextChanged
        If vIsLoaded = True Then
            Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
            Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = 4
            Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
            Form_Progressbar.Show()
            Try
                Me.UseWaitCursor = True
                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                Form_Progressbar.GroupBox2.Text = "Terminlisten einlesen..."
                ' The Vorschlagslisten are rebuilt only when day, column and row are all
                ' non-negative, that is, only when a slot has been marked.
                If markierterTermin(0) > -1 And markierterTermin(1) > -1 And markierterTermin(2) > -1 Then
                    Terminfolge_Vorschlagslisten_initialisieren()
                End If
                Me.UC_Assistent1.Aktualisieren(Editierpanel_T_Neu.Text, Editierpanel_N_Neu.Text)
                Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
                Await Terminfolge_Vormerkliste_Initialisieren()
                Form_Progressbar.Close()
                Me.UseWaitCursor = False
            Catch ex As Exception
                Form_Progressbar.Close()
                Me.UseWaitCursor = False
                ' The progress window and wait cursor are released before logging, so a failed
                ' refresh does not leave the form blocked.
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If
    End Sub


    Private Async Sub ButtonNamenSuchen_Click(sender As Object, e As EventArgs) Handles ButtonNamenSuchen.Click
        Dim myform = New Form_Patientenauswahl
        Dim timeVar As Long()
        myform.defaultPatName = Editierpanel_T_Neu.Text()
        myform.defaultRezeptcode = Editierpanel_N_Neu.Text()
        If myform.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Form_Progressbar.ProgressBar_Gesamtstatus.Value = 0
            Form_Progressbar.ProgressBar_Gesamtstatus.Maximum = 4
            Form_Progressbar.ProgressBar_Gesamtstatus.Step = 1
            Form_Progressbar.Show()
            ' Four slots, of which three are filled with cumulative stopwatch readings after the
            ' assistant, Vormerkliste and Vorschlagslisten stages.
            ReDim timeVar(3)
            Dim sw = New Stopwatch()
            sw.Start()
            Me.UseWaitCursor = True
            Try
            ' Turning the flag off first keeps the two text assignments below from starting the
            ' TextChanged refresh.
            vIsLoaded = False
            Editierpanel_T_Neu.Text = myform.ReturnT
            Editierpanel_N_Neu.Text = myform.ReturnN
            ' Val yields 0 for non-numeric text: an unknown duration ("") keeps the window's own.
            If Val(myform.ReturnTD) > 0 Then NumericUpDown_TD.Value = Val(myform.ReturnTD)
            ' Stored even when Val gives 0, unlike NumericUpDown_TD above, which keeps its old
            ' value in that case.
            vRezeptDauer = Val(myform.ReturnTD)
            vIsLoaded = True
            ' Each short await hands control back to the message loop, so the progress window can
            ' repaint between stages.
            Await Task.Delay(10)
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            Form_Progressbar.GroupBox2.Text = "Terminlisten einlesen..."
            Await Task.Delay(10)
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            Me.UC_Assistent1.Aktualisieren(Editierpanel_T_Neu.Text, Editierpanel_N_Neu.Text)
            timeVar(0) = sw.ElapsedMilliseconds
            Await Task.Delay(10)
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            Await Terminfolge_Vormerkliste_Initialisieren()
            timeVar(1) = sw.ElapsedMilliseconds
            Await Task.Delay(10)
            'nur einmal hier alle Terminvorschläge suchen über Suchreihenfolge.
            Form_Progressbar.ProgressBar_Gesamtstatus.PerformStep()
            ' Runs last, after the Vormerkliste has been awaited.
            Terminfolge_Vorschlagslisten_initialisieren()
            timeVar(2) = sw.ElapsedMilliseconds
            Form_Progressbar.Close()
            Me.UseWaitCursor = False
            sw.Stop()
            Catch ex As Exception
                ' Restored here as well, otherwise later N text edits would never refresh the
                ' lists.
                vIsLoaded = True
                Form_Progressbar.Close()
                Me.UseWaitCursor = False
                sw.Stop()
                ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If
    End Sub

    Private Async Sub ListView2_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView2.MouseClick
        ' HitTest is late-bound on sender and gives the clicked row and, if any, the clicked
        ' subitem.
        Dim MyHitTest As ListViewHitTestInfo = sender.HitTest(e.X, e.Y)
        Dim MyEingabefeld = Kalenderblatt.UserControl3_Editierfeld1
        Dim MyKalenderTag As Object()
        ' Seven day controls in calendar order, and markierterTermin(0) indexes them from 0 to 6.
        MyKalenderTag = {Kalenderblatt.UC_KalenderTag1, Kalenderblatt.UC_KalenderTag2, Kalenderblatt.UC_KalenderTag3, Kalenderblatt.UC_KalenderTag4, Kalenderblatt.UC_KalenderTag5, Kalenderblatt.UC_KalenderTag6, Kalenderblatt.UC_KalenderTag7}
        Dim myTags(48)
        If (e.Button = MouseButtons.Left) Then
            monDatum = Convert.ToDateTime(MyHitTest.Item.Text())
            Await DatumAnzeigen()
            'Klick auf ListView2: suchen und markieren von Feldern in ListView1 und DgV in Kalender entsprechend Listinhalten.
            If MyHitTest.SubItem IsNot Nothing AndAlso MyHitTest.SubItem.Tag IsNot Nothing AndAlso MyHitTest.SubItem.Tag > -1 AndAlso MyHitTest.SubItem.Tag < 7 AndAlso Behandler(MyHitTest.SubItem.Tag) > 0 Then
                ' ReDim without Preserve discards the previous marking, and markierterTermin(2),
                ' never assigned in this handler, keeps the default ReDim gives it.
                ReDim markierterTermin(2)
                ' Day offset of the clicked row's date from monDatum after DatumAnzeigen, for
                ' example a Wednesday row against a Monday monDatum gives 2 and selects
                ' UC_KalenderTag3.
                markierterTermin(0) = (Convert.ToDateTime(MyHitTest.Item.Text()) - monDatum).Days
                markierterTermin(1) = MyHitTest.SubItem.Tag
                myTags = {MyKalenderTag(markierterTermin(0)).UC_BehandlerTag1, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag2, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag3, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag4, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag5, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag6, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag7}
                'markierterTermin(2) = ID innerhalb einer Datagridview der jeweils passenden Behandlerspalte. Dazu muss die Behandler_ID durchlaufen werden.
                'die jeweils erste gefundene ID einer behandler_id wird dabei als Referenzwert für die Termin-ID oder den 'Zeitraum' von ListView2 verwendet.
                If myTags(markierterTermin(1)).DatagridView1().Rows(markierterTermin(2)).Cells(0).Selected() = False Then
                    ' Selects the first cell of row markierterTermin(2) in the chosen Behandler's
                    ' grid, skipping the assignment when it is already selected.
                    myTags(markierterTermin(1)).DatagridView1().Rows(markierterTermin(2)).Cells(0).Selected() = True
                End If
            Else
                'Klick auf erste ListView2pos: SubItem.Tag ist nicht gesetzt!!! für länge 0 gibt es keine Termine
                ReDim markierterTermin(2)
                markierterTermin(0) = (Convert.ToDateTime(MyHitTest.Item.Text()) - monDatum).Days
                'markierterTermin(2) = ID innerhalb einer Datagridview der jeweils passenden Behandlerspalte. Dazu muss die Behandler_ID durchlaufen werden.
                'die jeweils erste gefundene ID einer behandler_id wird dabei als Referenzwert für die Termin-ID oder den 'Zeitraum' von ListView2 verwendet.
                myTags = {MyKalenderTag(markierterTermin(0)).UC_BehandlerTag1, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag2, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag3, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag4, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag5, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag6, MyKalenderTag(markierterTermin(0)).UC_BehandlerTag7}
                ' Here markierterTermin(1) is not set after the ReDim, so its default picks the
                ' Behandler column.
                If myTags(markierterTermin(1)).DatagridView1().Rows(markierterTermin(2)).Cells(0).Selected() = False Then
                    myTags(markierterTermin(1)).DatagridView1().Rows(markierterTermin(2)).Cells(0).Selected() = True
                End If
            End If
            dbLock("", "", -1)
        End If
    End Sub
End Class
