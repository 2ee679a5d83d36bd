Option Compare Text

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports QRCoder

''' <summary>
''' Appointment slip: renders the appointments of Terminlistenfeld (rows 1 to TerminlisteCount)
''' with the chosen print template (wochenplan.ini [TERMIN_DRUCK], *.shtml) or receipt template
''' ([TERMIN_ESCPOS], *.tpl), shows the result and prints it on a printer or the ESC/POS receipt
''' printer.
''' </summary>
Public Class Terminliste

    ''' <summary>
    ''' Master data of the patient of each appointment: (field 0..25 as PatStammdatenLesen returns
    ''' them, appointment 1..99). Read for the <!--STAMMnn--> placeholders of the templates.
    ''' </summary>
    Public vData(25, 99) As String

    ''' <summary>HTML of the slip as last built by Button2_Reload (preview and printer output).</summary>
    Friend vHTML As String = ""

    ''' <summary>One entry per template in ComboBox_Vorlage: {"HTML" or "ESCPOS", file name}.</summary>
    Private vVorlagen As New List(Of String())
    Private vVorschau As Bitmap
    Private vDruckPosition As Integer

    ''' <summary>
    ''' Used when wochenplan.ini names no template at all: one line per appointment and its QR
    ''' code for the phone calendar.
    ''' </summary>
    Private Const cStandardvorlage As String =
        "<html><body><p><b><!--NAME01--></b></p><p><!--TEXT1--><br><!--TEXT2--><br><!--TEXT3--></p>" &
        "[TERMINE]<p><!--Nxx-->. <!--TAGxx--> <!--DATUMxx--> <!--ZEITxx--> - <!--ENDExx--> Uhr, <!--BEHANDLERxx--></p><p><!--QRaxx--></p>[/TERMINE]" &
        "<p><!--HEUTE--></p></body></html>"

    Private Sub Terminliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox_Vorlage.Items.Clear()
            vVorlagen.Clear()
            For j As Integer = 1 To CInt(Val(vTerminvorlage_Druck(0, 0)))
                ComboBox_Vorlage.Items.Add("Drucker: " & vTerminvorlage_Druck(0, j))
                vVorlagen.Add({"HTML", vTerminvorlage_Druck(1, j)})
            Next
            For j As Integer = 1 To CInt(Val(vTerminvorlage_ESCPOS(0, 0)))
                ComboBox_Vorlage.Items.Add("Belegdrucker: " & vTerminvorlage_ESCPOS(0, j))
                vVorlagen.Add({"ESCPOS", vTerminvorlage_ESCPOS(1, j)})
            Next
            If vVorlagen.Count = 0 Then
                ComboBox_Vorlage.Items.Add("Standard")
                vVorlagen.Add({"HTML", ""})
            End If
            ComboBox_Vorlage.SelectedIndex = 0
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the patients' master data, builds the slip from the chosen template and shows it.
    ''' </summary>
    Private Sub Button2_Reload_Click(sender As Object, e As EventArgs) Handles Button2_Reload.Click
        Try
            Cursor = Cursors.WaitCursor
            StammdatenLesen()
            vHTML = TerminzettelErstellen()
            If vVorschau IsNot Nothing Then vVorschau.Dispose()
            vVorschau = VorschauZeichnen(vHTML)
            PictureBox_Vorschau.Image = vVorschau
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub ComboBox_Vorlage_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox_Vorlage.SelectionChangeCommitted
        Button2_Reload.PerformClick()
    End Sub

    Private Sub Button1_Drucken_Click(sender As Object, e As EventArgs) Handles Button1_Drucken.Click
        Drucken(True)
    End Sub

    ''' <summary>
    ''' Receipt templates go to the ESC/POS printer of My.Settings.ESCPOS, print templates to a
    ''' printer (chosen in the print dialog when pDialog is set, otherwise the default printer).
    ''' </summary>
    Friend Sub Drucken(pDialog As Boolean)
        Try
            Dim vVorlage() As String = GewaehlteVorlage()
            If vVorlage(0) = "ESCPOS" Then
                escposGenerieren(False, VorlagenPfad(vVorlage(1)))
            Else
                If vVorschau Is Nothing Then Button2_Reload.PerformClick()
                If vVorschau Is Nothing Then Exit Sub
                If pDialog Then
                    Using vDialog As New PrintDialog
                        vDialog.Document = PrintDocument1
                        vDialog.UseEXDialog = True
                        If vDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                    End Using
                End If
                vDruckPosition = 0
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the rendered slip at page width, continued on further pages when it is longer than
    ''' one page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim vMassstab As Double = Math.Min(1.0, e.MarginBounds.Width / vVorschau.Width)
        Dim vSeitenhoehe As Integer = CInt(e.MarginBounds.Height / vMassstab)
        ' The slip is drawn again onto the page, so that its text stays text (e.g. in a PDF); in points
        ' (1/100 inch × 0.72), where Mono places text right, and afresh (Mono hands every page the same Graphics).
        e.Graphics.ResetTransform()
        e.Graphics.PageUnit = GraphicsUnit.Point
        e.Graphics.ScaleTransform(0.72F, 0.72F)
        e.Graphics.TranslateTransform(e.MarginBounds.Left, CSng(e.MarginBounds.Top - vDruckPosition * vMassstab))
        e.Graphics.ScaleTransform(CSng(vMassstab), CSng(vMassstab))
        VorschauZeichnen(vHTML, e.Graphics, vDruckPosition, vDruckPosition + vSeitenhoehe).Dispose()
        vDruckPosition += vSeitenhoehe
        e.HasMorePages = vDruckPosition < vVorschau.Height
    End Sub

    Private Sub Button3_Oeffnen_Click(sender As Object, e As EventArgs) Handles Button3_Oeffnen.Click
        Load_icsExportFile()
        Button2_Reload.PerformClick()
    End Sub

    ''' <summary>Saves the list as a calendar file into the folder of wochenplan.ini [TERMINLISTE].</summary>
    Private Sub Button4_Speichern_Click(sender As Object, e As EventArgs) Handles Button4_Speichern.Click
        Try
            If TerminlisteCount < 1 Then Exit Sub
            Using vDialog As New SaveFileDialog
                vDialog.InitialDirectory = iniLesen("wochenplan.ini", "TERMINLISTE", "Pfad", True, My.Settings.TP_Pfad.ToString & "\terminlisten\" & vMandant)
                vDialog.Filter = "Kalender-Austauschformat|*.ics"
                vDialog.Title = "Terminliste speichern:"
                vDialog.AddExtension = True
                vDialog.FileName = PatientenID(Terminlistenfeld(2, 1)).ToString & "_" & Now.ToString("yyyy-MM-dd_HHmm") & ".ics"
                If vDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                File.WriteAllText(vDialog.FileName, Get_icsExportString(0, True))
            End Using
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>QR code (error correction level M) of the text, e.g. the VEVENT of an appointment.</summary>
    Public Function qrcodeGen(pText As String) As Bitmap
        Using vGenerator As New QRCodeGenerator()
            Using vDaten As QRCodeData = vGenerator.CreateQrCode(pText, QRCodeGenerator.ECCLevel.M)
                Dim vPng As Byte() = New PngByteQRCode(vDaten).GetGraphic(4)
                Using vStream As New MemoryStream(vPng)
                    Using vBild As Image = Image.FromStream(vStream)
                        Return New Bitmap(vBild)
                    End Using
                End Using
            End Using
        End Using
    End Function

    ''' <summary>The image as PNG in Base64, for data: URLs in the slip HTML.</summary>
    Public Function ConvertImageToBase64String(pBild As Image) As String
        Using vStream As New MemoryStream()
            pBild.Save(vStream, ImageFormat.Png)
            Return Convert.ToBase64String(vStream.ToArray())
        End Using
    End Function

    Private Function GewaehlteVorlage() As String()
        If vVorlagen.Count = 0 Then Return {"HTML", ""}
        If ComboBox_Vorlage.SelectedIndex < 0 Then Return vVorlagen(0)
        Return vVorlagen(ComboBox_Vorlage.SelectedIndex)
    End Function

    Private Function VorlagenPfad(pDatei As String) As String
        Dim vPfad As String = vPfadVorlagen & vMandant & "\" & pDatei
        If Path.DirectorySeparatorChar <> "\"c Then vPfad = vPfad.Replace("\"c, Path.DirectorySeparatorChar)
        Return vPfad
    End Function

    ''' <summary>Patient number after the first backslash of the name, e.g. "Muster, Max\17" gives 17.</summary>
    Private Function PatientenID(pName As String) As Integer
        If pName Is Nothing OrElse InStr(pName, "\") = 0 Then Return 0
        Return CInt(Val(pName.Substring(InStr(pName, "\"))))
    End Function

    ''' <summary>
    ''' Fills vData for every appointment of the list; each patient is read once.
    ''' </summary>
    Private Sub StammdatenLesen()
        Dim vGelesen As New Dictionary(Of Integer, Object)
        For i As Integer = 1 To Math.Min(TerminlisteCount, 99)
            Dim vID As Integer = PatientenID(Terminlistenfeld(2, i))
            Dim vStamm As Object = Nothing
            If vID > 0 AndAlso Not vGelesen.TryGetValue(vID, vStamm) Then
                vStamm = PatStammdatenLesen(vID)
                vGelesen(vID) = vStamm
            End If
            For x As Integer = 0 To 25
                If vStamm IsNot Nothing AndAlso vStamm.Length > x AndAlso vStamm(x) IsNot Nothing Then
                    vData(x, i) = vStamm(x).ToString
                Else
                    vData(x, i) = ""
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' HTML of the slip: a receipt template is rendered by escposGenerieren's preview, a print
    ''' template gets its placeholders filled; the part between [TERMINE] and [/TERMINE] is repeated
    ''' for every appointment.
    ''' </summary>
    Friend Function TerminzettelErstellen() As String
        Dim vVorlage() As String = GewaehlteVorlage()
        If vVorlage(0) = "ESCPOS" Then
            Return CStr(escposGenerieren(True, VorlagenPfad(vVorlage(1))))
        End If
        Dim vText As String = cStandardvorlage
        If vVorlage(1) > "" Then vText = File.ReadAllText(VorlagenPfad(vVorlage(1)))
        Dim vBloecke() As String = Split(Replace(vText, "[/TERMINE]", "[TERMINE]", , , CompareMethod.Text), "[TERMINE]", , CompareMethod.Text)
        Dim vErgebnis As New System.Text.StringBuilder
        For vBlock As Integer = 0 To vBloecke.Length - 1
            If vBlock Mod 2 = 1 Then
                For vTermin As Integer = 1 To Math.Min(TerminlisteCount, 99)
                    vErgebnis.Append(FeldvariablenErsetzen(vBloecke(vBlock), vTermin))
                Next
            Else
                vErgebnis.Append(FeldvariablenErsetzen(vBloecke(vBlock), 1))
            End If
        Next
        Return vErgebnis.ToString
    End Function

    ''' <summary>
    ''' Fills the placeholders of the receipt templates into HTML: "xx" stands for the appointment
    ''' pTermin, two digits for a fixed appointment (e.g. <!--DATUM02-->); QRa gives the QR code
    ''' of the appointment's calendar entry, PRAXISn line n of the practice file ([TERMIN_DRUCK], else
    ''' [TERMIN_ESCPOS]).
    ''' </summary>
    Private Function FeldvariablenErsetzen(pText As String, pTermin As Integer) As String
        Dim vText As String = pText
        vText = vText.Replace("<!--TEXT1-->", Web.HttpUtility.HtmlEncode(TextBox1.Text))
        vText = vText.Replace("<!--TEXT2-->", Web.HttpUtility.HtmlEncode(TextBox2.Text))
        vText = vText.Replace("<!--TEXT3-->", Web.HttpUtility.HtmlEncode(TextBox3.Text))
        vText = vText.Replace("<!--HEUTE-->", Now.ToString("dd.MM.yyyy"))
        For x As Integer = 1 To 9
            If vText.Contains("<!--PRAXIS" & x.ToString & "-->") AndAlso vTerminvorlage_Druck(1, 0) > "" Then
                ' The page practice file ([TERMIN_DRUCK] FilePraxis) holds HTML code: line n as it is.
                Dim vZeilen() As String = Split(File.ReadAllText(VorlagenPfad(vTerminvorlage_Druck(1, 0))), vbCrLf)
                vText = vText.Replace("<!--PRAXIS" & x.ToString & "-->", If(x <= vZeilen.Length, vZeilen(x - 1), ""))
            ElseIf vText.Contains("<!--PRAXIS" & x.ToString & "-->") Then
                vText = vText.Replace("<!--PRAXIS" & x.ToString & "-->", Web.HttpUtility.HtmlEncode(escpos_PRAXIS(True, Nothing, "[PRAXIS]" & x.ToString, True)))
            End If
        Next
        If pTermin >= 1 AndAlso pTermin <= TerminlisteCount Then
            vText = TerminWerteErsetzen(vText, "xx", pTermin)
        End If
        For vTermin As Integer = 1 To Math.Min(TerminlisteCount, 99)
            vText = TerminWerteErsetzen(vText, vTermin.ToString("00"), vTermin)
        Next
        Return vText
    End Function

    Private Function TerminWerteErsetzen(pText As String, pKennung As String, pTermin As Integer) As String
        Dim vText As String = pText
        If vText.IndexOf(pKennung & "-->", StringComparison.Ordinal) < 0 Then Return vText
        vText = vText.Replace("<!--N" & pKennung & "-->", pTermin.ToString("00"))
        If IsDate(Terminlistenfeld(0, pTermin)) Then vText = vText.Replace("<!--TAG" & pKennung & "-->", Convert.ToDateTime(Terminlistenfeld(0, pTermin)).ToString("ddd"))
        vText = vText.Replace("<!--DATUM" & pKennung & "-->", Terminlistenfeld(0, pTermin))
        vText = vText.Replace("<!--ZEIT" & pKennung & "-->", Mid(Terminlistenfeld(1, pTermin), 1, 5))
        vText = vText.Replace("<!--NAME" & pKennung & "-->", Web.HttpUtility.HtmlEncode(Terminlistenfeld(2, pTermin)))
        vText = vText.Replace("<!--REZEPT" & pKennung & "-->", Web.HttpUtility.HtmlEncode(Terminlistenfeld(3, pTermin)))
        vText = vText.Replace("<!--DAUER" & pKennung & "-->", Terminlistenfeld(4, pTermin))
        vText = vText.Replace("<!--ENDE" & pKennung & "-->", Mid(Terminlistenfeld(5, pTermin), 1, 5))
        vText = vText.Replace("<!--BEHANDLER" & pKennung & "-->", Web.HttpUtility.HtmlEncode(Terminlistenfeld(6, pTermin)))
        For vStamm As Integer = 0 To 25
            vText = vText.Replace("<!--STAMM" & vStamm.ToString("00") & pKennung & "-->", Web.HttpUtility.HtmlEncode(vData(vStamm, pTermin)))
        Next
        If vText.Contains("<!--QRa" & pKennung & "-->") Then
            Using vQR As Bitmap = qrcodeGen(Get_icsExportString(pTermin, True))
                vText = vText.Replace("<!--QRa" & pKennung & "-->", "<img src='data:image/png;base64," & ConvertImageToBase64String(vQR) & "' width='240' height='240'>")
            End Using
        End If
        Return vText
    End Function

#Region "Vorschau: HTML als Bild (Text und eingebettete Bilder)"

    Private Class VorschauTeil
        Friend Text As String
        Friend Bild As Image
        Friend Groesse As Size
        Friend Fett As Boolean
        Friend Umbruch As Boolean
        Friend Position As Point
    End Class

    ''' <summary>
    ''' Draws the slip HTML as the printer would put it on paper: text runs (bold for b, strong,
    ''' headings and table heads) and the embedded data: images (QR codes, receipt lines) in
    ''' order, with line breaks for br and block elements. Used for the preview and the printout
    ''' (pZiel: the page, which gets the parts that begin from pVon to before pBis).
    ''' </summary>
    Friend Function VorschauZeichnen(pHTML As String, Optional pZiel As Graphics = Nothing, Optional pVon As Integer = 0, Optional pBis As Integer = Integer.MaxValue) As Bitmap
        Const cBreite As Integer = 640
        Const cRand As Integer = 16
        Dim vTeile As New List(Of VorschauTeil)
        Dim vFett As Integer = 0
        Dim vHTML As String = If(pHTML, "")
        vHTML = Regex.Replace(vHTML, "<(head|style|script|title)[^>]*>.*?</\1\s*>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        vHTML = Regex.Replace(vHTML, "<!--.*?-->", "", RegexOptions.Singleline)
        For Each vToken As String In Regex.Split(vHTML, "(<[^>]*>)")
            If vToken = "" Then Continue For
            If vToken.StartsWith("<") Then
                Dim vName As String = Regex.Match(vToken, "^</?\s*([a-zA-Z0-9]+)").Groups(1).Value.ToLower
                Dim vEnde As Boolean = vToken.StartsWith("</")
                Select Case vName
                    Case "br"
                        vTeile.Add(New VorschauTeil With {.Umbruch = True})
                    Case "p", "div", "tr", "table", "h1", "h2", "h3", "h4", "h5", "h6", "li", "ul", "ol", "hr", "center", "body"
                        If vTeile.Count > 0 AndAlso Not vTeile(vTeile.Count - 1).Umbruch Then vTeile.Add(New VorschauTeil With {.Umbruch = True})
                    Case "td", "th"
                        If Not vEnde Then vTeile.Add(New VorschauTeil With {.Text = "   "})
                    Case "img"
                        Dim vQuelle As Match = Regex.Match(vToken, "src\s*=\s*['""]data:image/[a-zA-Z]+;base64,([^'""]+)['""]", RegexOptions.IgnoreCase)
                        If vQuelle.Success Then
                            Dim vBild As Image
                            Using vStream As New MemoryStream(Convert.FromBase64String(vQuelle.Groups(1).Value))
                                Using vGeladen As Image = Image.FromStream(vStream)
                                    vBild = New Bitmap(vGeladen)
                                End Using
                            End Using
                            Dim vGroesse As New Size(vBild.Width, vBild.Height)
                            Dim vW As Match = Regex.Match(vToken, "width\s*=\s*['""]?(\d+)", RegexOptions.IgnoreCase)
                            Dim vH As Match = Regex.Match(vToken, "height\s*=\s*['""]?(\d+)", RegexOptions.IgnoreCase)
                            If vW.Success Then vGroesse.Width = CInt(vW.Groups(1).Value)
                            If vH.Success Then vGroesse.Height = CInt(vH.Groups(1).Value)
                            vTeile.Add(New VorschauTeil With {.Bild = vBild, .Groesse = vGroesse})
                        End If
                End Select
                If vName = "b" OrElse vName = "strong" OrElse vName = "th" OrElse (vName.Length = 2 AndAlso vName.StartsWith("h") AndAlso Char.IsDigit(vName(1))) Then
                    vFett = Math.Max(0, vFett + If(vEnde, -1, 1))
                End If
            Else
                Dim vText As String = Regex.Replace(Web.HttpUtility.HtmlDecode(vToken), "\s+", " ")
                If vText.Trim = "" AndAlso (vTeile.Count = 0 OrElse vTeile(vTeile.Count - 1).Umbruch) Then Continue For
                vTeile.Add(New VorschauTeil With {.Text = vText, .Fett = vFett > 0})
            End If
        Next

        ' 11 pt at 96 dpi in drawing units, so that on the page the text scales with the slip.
        Using vSchrift As New Font(FontFamily.GenericSansSerif, 11 * 96 / 72, FontStyle.Regular, GraphicsUnit.World),
              vSchriftFett As New Font(FontFamily.GenericSansSerif, 11 * 96 / 72, FontStyle.Bold, GraphicsUnit.World),
              vMessbild As New Bitmap(1, 1),
              vMessen As Graphics = Graphics.FromImage(vMessbild)
            Dim vZeilenhoehe As Integer = CInt(Math.Ceiling(vSchrift.GetHeight(vMessen)))
            Dim vFormat As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
            vFormat.FormatFlags = vFormat.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            ' Layout: words and images go left to right and wrap at the right margin.
            Dim vX As Integer = cRand, vY As Integer = cRand, vHoeheZeile As Integer = vZeilenhoehe
            Dim vAusgabe As New List(Of VorschauTeil)
            For Each vTeil As VorschauTeil In vTeile
                If vTeil.Umbruch Then
                    vX = cRand : vY += vHoeheZeile : vHoeheZeile = vZeilenhoehe
                ElseIf vTeil.Bild IsNot Nothing Then
                    If vX > cRand AndAlso vX + vTeil.Groesse.Width > cBreite - cRand Then
                        vX = cRand : vY += vHoeheZeile : vHoeheZeile = vZeilenhoehe
                    End If
                    vTeil.Position = New Point(vX, vY)
                    vAusgabe.Add(vTeil)
                    vX += vTeil.Groesse.Width
                    vHoeheZeile = Math.Max(vHoeheZeile, vTeil.Groesse.Height)
                Else
                    Dim vSchriftart As Font = If(vTeil.Fett, vSchriftFett, vSchrift)
                    For Each vWort As String In Regex.Split(vTeil.Text, "(?<= )")
                        If vWort = "" Then Continue For
                        Dim vBreite As Integer = CInt(Math.Ceiling(vMessen.MeasureString(vWort, vSchriftart, PointF.Empty, vFormat).Width))
                        If vX > cRand AndAlso vX + vBreite > cBreite - cRand Then
                            vX = cRand : vY += vHoeheZeile : vHoeheZeile = vZeilenhoehe
                            If vWort.Trim = "" Then Continue For
                        End If
                        vAusgabe.Add(New VorschauTeil With {.Text = vWort, .Fett = vTeil.Fett, .Position = New Point(vX, vY)})
                        vX += vBreite
                    Next
                End If
            Next
            Dim vBitmap As New Bitmap(cBreite, Math.Max(vY + vHoeheZeile + cRand, 2 * cRand))
            Using vBitmapG As Graphics = Graphics.FromImage(vBitmap)
                Dim vG As Graphics = If(pZiel, vBitmapG)
                vBitmapG.Clear(Color.White)
                vG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                For Each vTeil As VorschauTeil In vAusgabe
                    If vTeil.Position.Y < pVon OrElse vTeil.Position.Y >= pBis Then
                        If vTeil.Bild IsNot Nothing Then vTeil.Bild.Dispose()
                    ElseIf vTeil.Bild IsNot Nothing Then
                        vG.DrawImage(vTeil.Bild, New Rectangle(vTeil.Position, vTeil.Groesse))
                        vTeil.Bild.Dispose()
                    Else
                        vG.DrawString(vTeil.Text, If(vTeil.Fett, vSchriftFett, vSchrift), Brushes.Black, vTeil.Position, vFormat)
                    End If
                Next
            End Using
            Return vBitmap
        End Using
    End Function

#End Region

End Class
