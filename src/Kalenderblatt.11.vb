Option Compare Text

''' <summary>
''' Menü ⚙ › Terminliste (Vorlagen, Praxisbezeichnung, QR-Code-Felder, Belegdrucker) und
''' Datei › Export (Kalenderdatei, Grafikdatei).
''' </summary>
Partial Public Class Kalenderblatt
    Inherits System.Windows.Forms.Form

#Region "Terminliste: Vorlagen und Belegdrucker"
    ''' <summary>
    ''' Terminvorlage_Auswahl is told which kind of template to choose through its Parameter text,
    ''' which is set before ShowDialog opens it.
    ''' </summary>
    Private Sub ToolStripMenuItem_TerminVorlageDrucker_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_TerminVorlageDrucker.Click
        Try
            Terminvorlage_Auswahl.Parameter.Text = "Drucker"
            Terminvorlage_Auswahl.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub TerminVorlageESCPOS_Click(sender As Object, e As EventArgs) Handles TerminVorlageESCPOS.Click
        Try
            Terminvorlage_Auswahl.Parameter.Text = "ESCPOS"
            Terminvorlage_Auswahl.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub PraxisbezeichnungHTMLCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PraxisbezeichnungHTMLCodeToolStripMenuItem.Click
        Try
            ' If no file name for the practice name is known and the question is cancelled or
            ' answered empty, no editor is opened. Otherwise (1,0) of the array holds the name
            ' that was just confirmed.
            If Not PraxisdateiFestlegen("TERMIN_DRUCK", vTerminvorlage_Druck, "praxis.shtml") Then Exit Sub
            ' HTML_Editor splits this text at the first comma only. Its kind prefix picks the
            ' title, and the rest is the full path, which may itself contain commas.
            HTML_Editor.Parameter.Text = "Vorlage HTML," & vPfadVorlagen & vMandant & "\" & vTerminvorlage_Druck(1, 0)
            HTML_Editor.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub PraxisbezeichnugESCPOS_Click(sender As Object, e As EventArgs) Handles PraxisbezeichnugESCPOS.Click
        Try
            If Not PraxisdateiFestlegen("TERMIN_ESCPOS", vTerminvorlage_ESCPOS, "praxis.tpl") Then Exit Sub
            HTML_Editor.Parameter.Text = "Vorlage ESCPOS," & vPfadVorlagen & vMandant & "\" & vTerminvorlage_ESCPOS(1, 0)
            HTML_Editor.ShowDialog()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' FilePraxis is set nowhere else (Terminvorlage_Auswahl keeps only Titel/File), so an empty
    ''' entry is asked for once and written to the section; (1,0) of the array holds it.
    ''' </summary>
    Private Function PraxisdateiFestlegen(pSektion As String, ByRef pVorlagen(,) As String, pVorschlag As String) As Boolean
        ' An entry that is Nothing also compares as not greater than "", so both Nothing and ""
        ' lead to the question. Any stored name is used without asking.
        If pVorlagen(1, 0) > "" Then Return True
        ' InputBox returns "" when cancelled. Because of Trim, an answer of only spaces counts as
        ' cancelled too. The suggestion (for example praxis.shtml) is only the preset text.
        Dim vDatei As String = InputBox("Dateiname der Praxisbezeichnung im Vorlagenordner:", "Praxisbezeichnung [" & pSektion & "]", pVorschlag).Trim
        If vDatei = "" Then Return False
        ' The name is stored under FilePraxis in the given section of wochenplan.ini, and it is
        ' also put into the ByRef array. A second click in the same session then finds (1,0)
        ' filled and does not ask again.
        iniSchreiben("wochenplan.ini", pSektion, "FilePraxis", vDatei)
        pVorlagen(1, 0) = vDatei
        Return True
    End Function

    Private Sub BelegdruckerEinrichtenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BelegdruckerEinrichtenToolStripMenuItem.Click
        Try
            ' A test print is made only when the printer setup is confirmed with OK.
            If Form_BelegdruckerEinrichten.ShowDialog() = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Testdruck()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' The cursor is reset in Finally, so it returns to normal even when Testdruck throws.
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Terminliste: QR-Code (nur für Experten)"
    ' Keys and defaults are those Get_icsExportString (Module_Terminliste) reads from [QRCODE].
    Private Sub QRAdressfeldFürPatientennameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QRAdressfeldFürPatientennameToolStripMenuItem.Click
        ' Each of these menu handlers passes a [QRCODE] key together with the text that is offered
        ' when the key is not in the ini file yet.
        QRCodeFeldBearbeiten("SUMMARY", "Behandlung")
    End Sub

    Private Sub QRAdressfeldFürRezeptcodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QRAdressfeldFürRezeptcodeToolStripMenuItem.Click
        QRCodeFeldBearbeiten("PRODID", "Wochenplan für thera-pi - <!--USER-->")
    End Sub

    Private Sub QRAdressfeldFürBehandlerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QRAdressfeldFürBehandlerToolStripMenuItem.Click
        QRCodeFeldBearbeiten("ORGANIZER", "<!--IKBEZEICHNUNG--> - <!--BEHANDLER-->")
    End Sub

    Private Sub DESCRIPTION_ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DESCRIPTION_ToolStripMenuItem.Click
        ' Load_icsExportFile reads the name after "Name:" and the code after "Rezept:" up to "\n".
        QRCodeFeldBearbeiten("DESCRIPTION", "Name:<!--NAME-->\nRezept:<!--REZEPT-->\nDauer:<!--TD-->\nBehandler:<!--BEHANDLER-->\n")
    End Sub

    Private Sub LOCATION_hausbesuch_ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LOCATION_hausbesuch_ToolStripMenuItem.Click
        ' In these texts "\," is the iCalendar escape for a literal comma inside a text value, so
        ' it must stay as it is.
        QRCodeFeldBearbeiten("LOCATION2", "Hausbesuch\, <!--STAMM05-->\,<!--STAMM08-->\, <!--STAMM09-->")
    End Sub

    Private Sub LOCATION_praxis_ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LOCATION_praxis_ToolStripMenuItem.Click
        QRCodeFeldBearbeiten("LOCATION1", "<!--PRAXIS1-->\, <!--PRAXIS2-->\, <!--PRAXIS3-->\, <!--PRAXIS4-->\, <!--PRAXIS5-->")
    End Sub

    ''' <summary>
    ''' Shows the current text of [QRCODE] pKey for editing; an empty answer (Abbrechen) keeps it.
    ''' </summary>
    Private Sub QRCodeFeldBearbeiten(pKey As String, pDefault As String)
        Try
            ' When the key is missing, the passed default is read, so the box shows the text the
            ' export would use anyway.
            Dim vAlt As String = iniLesen("wochenplan.ini", "QRCODE", pKey, True, pDefault)
            Dim vNeu As String = InputBox("Text für " & pKey & " im QR-Code (Platzhalter wie <!--NAME-->, <!--REZEPT-->, <!--BEHANDLER-->, <!--STAMMnn-->, <!--PRAXISn-->; Zeilenumbruch als \n):",
                                         "QR-Code [" & pKey & "]", vAlt)
            ' Because an empty answer means Abbrechen, an empty text cannot be stored through this
            ' box; the current value stays in place.
            If vNeu = "" Then Exit Sub
            iniSchreiben("wochenplan.ini", "QRCODE", pKey, vNeu)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

#Region "Datei › Export"
    Private Sub KalenderdateiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KalenderdateiToolStripMenuItem.Click
        Try
            Using SFD As New SaveFileDialog
                SFD.Filter = "Kalender-Austauschformat|*.ics"
                SFD.Title = "Kalenderblatt exportieren:"
                SFD.DefaultExt = "ics"
                SFD.AddExtension = True
                ' The proposed name contains monDatum of the shown week in yyyy-MM-dd format, so
                ' exports of different weeks do not suggest the same name.
                SFD.FileName = "Kalenderblatt_" & monDatum.ToString("yyyy-MM-dd") & ".ics"
                If SFD.ShowDialog() <> DialogResult.OK Then Exit Sub
                KalenderdateiSchreiben(SFD.FileName)
            End Using
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub GrafikdateiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrafikdateiToolStripMenuItem.Click
        Try
            Using SFD As New SaveFileDialog
                ' The filter entry the user picks does not set the format; GrafikdateiSchreiben
                ' decides it from the extension of the final file name.
                SFD.Filter = "PNG-Grafik|*.png|JPEG-Grafik|*.jpg|Bitmap|*.bmp"
                SFD.Title = "Kalenderblatt als Grafik speichern:"
                SFD.DefaultExt = "png"
                SFD.AddExtension = True
                SFD.FileName = "Kalenderblatt_" & monDatum.ToString("yyyy-MM-dd") & ".png"
                If SFD.ShowDialog() <> DialogResult.OK Then Exit Sub
                GrafikdateiSchreiben(SFD.FileName)
            End Using
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the VCALENDAR of the shown week (Get_icsExportStringKalenderblatt asks whether
    ''' @FREI blocks go with it) as UTF-8 without byte order mark; the line ends are its CRLF.
    ''' </summary>
    Friend Shared Sub KalenderdateiSchreiben(pDatei As String)
        System.IO.File.WriteAllText(pDatei, Get_icsExportStringKalenderblatt(), New System.Text.UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Saves the calendar panel (headers, time axes and day grids) as it is drawn; the extension
    ''' .jpg or .bmp chooses that format, any other gives PNG.
    ''' </summary>
    Friend Sub GrafikdateiSchreiben(pDatei As String)
        ' The bitmap has the outer size of the panel. DrawToBitmap paints the panel itself into it
        ' first.
        Using vBild As New Bitmap(Panel_Kalender.Width, Panel_Kalender.Height)
            Panel_Kalender.DrawToBitmap(vBild, New Rectangle(0, 0, Panel_Kalender.Width, Panel_Kalender.Height))
            ' Mono draws the panel alone, without its child controls.
            Using vGrafik As Graphics = Graphics.FromImage(vBild)
                ' The children are painted on top, with the bitmap origin taken as the panel's
                ' client origin.
                KinderZeichnen(Panel_Kalender, vGrafik, Point.Empty)
            End Using
            Dim vFormat As Imaging.ImageFormat = Imaging.ImageFormat.Png
            ' LCase makes the check case-blind, so "Woche.JPG" gives JPEG. "Woche.jpeg" does not
            ' end in ".jpg", so it stays PNG even though the name says otherwise.
            If LCase(pDatei).EndsWith(".jpg") Then vFormat = Imaging.ImageFormat.Jpeg
            If LCase(pDatei).EndsWith(".bmp") Then vFormat = Imaging.ImageFormat.Bmp
            vBild.Save(pDatei, vFormat)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the visible children of pControl, whose client area lies at pUrsprung of the picture,
    ''' each at its place and cut to that client area, the first in the z-order last; then theirs.
    ''' </summary>
    Private Shared Sub KinderZeichnen(pControl As Control, pGrafik As Graphics, pUrsprung As Point)
        ' The incoming clip is saved and put back at the end. Each level of recursion narrows the
        ' clip to its own client area within the parent's, so a grandchild is cut by both
        ' rectangles.
        Dim vClip As Region = pGrafik.Clip
        pGrafik.IntersectClip(New Rectangle(pUrsprung, pControl.ClientSize))
        ' Controls(0) is the top of the z-order. Walking backwards draws it last, so it lies above
        ' its siblings; with three children the order is 2, 1, 0.
        For i As Integer = pControl.Controls.Count - 1 To 0 Step -1
            Dim vKind As Control = pControl.Controls(i)
            ' A Bitmap cannot be created with width or height 0. Hidden or empty children are
            ' skipped together with all of their own children, because the recursion below is
            ' never reached for them.
            If Not vKind.Visible OrElse vKind.Width < 1 OrElse vKind.Height < 1 Then Continue For
            ' Left and Top are relative to the parent's client area, so they are added to
            ' pUrsprung. A child at (10,20) inside a panel at (0,0) lands at (10,20), and its own
            ' child at (5,5) lands at (15,25).
            Dim vOrt As New Point(pUrsprung.X + vKind.Left, pUrsprung.Y + vKind.Top)
            Using vTeil As New Bitmap(vKind.Width, vKind.Height)
                vKind.DrawToBitmap(vTeil, New Rectangle(0, 0, vKind.Width, vKind.Height))
                pGrafik.DrawImageUnscaled(vTeil, vOrt)
            End Using
            ' The grandchildren are drawn after the child's picture, so they appear over it, with
            ' the child's position used as their client origin.
            KinderZeichnen(vKind, pGrafik, vOrt)
        Next
        ' Restoring the saved clip means sibling drawing and the caller are not limited by this
        ' child's rectangle.
        pGrafik.Clip = vClip
    End Sub
#End Region

End Class
