' Turns appointment-list templates into ESC/POS receipt output, or into an HTML preview of that
' receipt. escposGenerieren reads a template and repeats its [TERMINE] block once per appointment.
' It fills placeholders through escposFeldvariablenErsetzen, then hands each line to the escpos_
' handler named by its bracketed prefix. With the preview flag, a handler returns an HTML fragment
' (mostly base64 PNG images) and updates module-level alignment, font and code page state that
' later lines read; without it, the handler sends a Vadavo.NEscPos printable to the printer opened
' by ESCPOSconect. Under Option Compare Text, comparisons with = and InStr ignore case, but the
' StartsWith prefix checks do not.
Option Compare Text

Imports System.Drawing.Printing
Imports System.Net.Sockets
Imports System.IO.Ports

Imports Vadavo.NEscPos
Imports MessagingToolkit.QRCode.Codec
Imports System.Windows

Module Module_POS_Drucker
    ''' <summary>
    ''' Code page used to turn [TEXT] and [PRAXIS] strings into bytes. escpos_CODEPAGE switches it
    ''' among 437, 932, 850 and 860, and the value stays in effect across calls until changed again.
    ''' </summary>
    Friend vCodepage As Integer = 437
    ''' <summary>
    ''' Only element 1 is read and written in this module. escpos_AUSRICHTUNG stores the preview
    ''' alignment there, and ESCPOStextToImage and escpos_QR compare it with the left and center
    ''' strings to compute a left padding; any other value counts as right.
    ''' </summary>
    Friend vAusrichtung() As String = {"<p ", "align='left'", "style='font-family:Monospace;font-size:20px'>"}
    ''' <summary>
    ''' Preview font for text lines. escpos_FONT replaces it with a copy of vFontProtoType that
    ''' carries bold and/or underline, so its size stays 48.
    ''' </summary>
    Friend vFont As New Font(FontFamily.GenericMonospace, 48, FontStyle.Regular)
    Friend vFontProtoType As New Font(FontFamily.GenericMonospace, 48, FontStyle.Regular)
    ''' <summary>
    ''' Preview flags set by escpos_FONT: index 0 is double height (bit 16), index 1 double width
    ''' (bit 32) and index 2 compressed (bit 1). ESCPOStextToImage reads them to choose clipping and
    ''' target size.
    ''' </summary>
    Friend vFontXY(2) As Boolean 'FontSize XYZ
    ''' <summary>
    ''' Passed to DrawString in ESCPOStextToImage. Nothing here changes its default settings, so
    ''' preview alignment comes from the padding image, not from this format.
    ''' </summary>
    Friend vAlign As New StringFormat

    Public Sub Testdruck()
        ' Prints a short slip through the configured connection: title, connection settings and
        ' one ruler line each for the normal and the compressed characters per line.
        Try
            ' Ends silently when no connection could be made, because ESCPOSconect then returns
            ' two Nothing entries.
            Dim vArray() As Object = ESCPOSconect()
            If vArray(1) Is Nothing Then Exit Sub
            Dim vPrinter As Printer = CType(vArray(1), Printer)
            Dim vZeichen As Integer = 48
            Dim vZeichenKomprimiert As Integer = 64
            ' Items 6 and 7 are read only when the setting holds at least eight entries. Values
            ' below 20, including non-numeric ones that Val turns into 0, fall back to 48 and 64.
            If My.Settings.ESCPOS.Count > 7 Then
                vZeichen = Val(My.Settings.ESCPOS.Item(6))
                vZeichenKomprimiert = Val(My.Settings.ESCPOS.Item(7))
            End If
            If vZeichen < 20 Then vZeichen = 48
            If vZeichenKomprimiert < 20 Then vZeichenKomprimiert = 64
            Dim vVerbindung As String
            ' Only "1" is labeled as network and every other value as serial, but ESCPOSconect
            ' connects only for "1" or "2", so other values have already ended the method above.
            If My.Settings.ESCPOS(0) = "1" Then
                vVerbindung = "Netzwerk " & My.Settings.ESCPOS(1) & ":" & My.Settings.ESCPOS(2)
            Else
                vVerbindung = "Seriell " & My.Settings.ESCPOS(3) & " " & My.Settings.ESCPOS(4) & " Baud"
            End If
            ' The handlers are called directly with fixed command strings in print mode, so no
            ' template or placeholder substitution is involved. [FONT]56 sets bits 8, 16 and 32,
            ' which escpos_FONT treats as bold, double height and double width.
            escpos_RESET(False, vPrinter, "[RESET]")
            escpos_AUSRICHTUNG(False, vPrinter, "[AUSRICHTUNG]1")
            escpos_FONT(False, vPrinter, "[FONT]56")
            escpos_TEXT(False, vPrinter, "[TEXT]1,Testdruck")
            escpos_FONT(False, vPrinter, "[FONT]0")
            escpos_AUSRICHTUNG(False, vPrinter, "[AUSRICHTUNG]0")
            escpos_TEXT(False, vPrinter, "[TEXT]1," & My.Application.Info.ProductName & " " & Now.ToString("dd.MM.yyyy HH:mm"))
            escpos_TEXT(False, vPrinter, "[TEXT]1," & vVerbindung)
            escpos_TEXT(False, vPrinter, "[TEXT]1," & vZeichen.ToString & " Zeichen je Zeile:")
            ' Repeats "1234567890" enough times and clips it to the line length. For 48
            ' characters, 48 \ 10 + 1 = 5 repeats give 50 digits, cut to 48, so the printout shows
            ' whether the configured count fits on one line.
            escpos_TEXT(False, vPrinter, "[TEXT]1," & Left(String.Concat(Enumerable.Repeat("1234567890", vZeichen \ 10 + 1)), vZeichen))
            escpos_FONT(False, vPrinter, "[FONT]1")
            escpos_TEXT(False, vPrinter, "[TEXT]1," & vZeichenKomprimiert.ToString & " Zeichen je Zeile (komprimiert):")
            escpos_TEXT(False, vPrinter, "[TEXT]1," & Left(String.Concat(Enumerable.Repeat("1234567890", vZeichenKomprimiert \ 10 + 1)), vZeichenKomprimiert))
            escpos_FONT(False, vPrinter, "[FONT]0")
            escpos_FEED(False, vPrinter, "[FEED]")
            escpos_CUT(False, vPrinter, "[CUT]")
            ' As in escposGenerieren: the printer is disposed before its connector.
            vPrinter.Dispose()
            vArray(0).dispose()
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one raw byte sequence of four consecutive command blocks for the QR code in pText.
    ''' Each block starts with 29, 40, 107, followed by a two-byte count of the bytes that follow in
    ''' that block: 4, 3, 3, and text length plus 3. The array has 41 + length entries and every
    ''' index is written. pModus picks 50 or 49 for byte 7, pSize goes into byte 16 unchanged, and
    ''' pErrorLevel is clamped into 48..51. The text is ASCII-encoded, so non-ASCII characters
    ''' arrive as "?".
    ''' </summary>
    Private Function Druck_QR(pText As String, pModus As Boolean, pSize As Byte, pErrorLevel As Byte)
        Dim vBytes(40 + Len(pText)) As Byte
        ' vL1 and vL0 split the fourth block's count (text length + 3) into high and low parts.
        ' For 300 characters, 303 gives vL1 = Int(303 / 256) = 1 and vL0 = 303 - 256 = 47; the low
        ' part is written first, at index 28.
        Dim vL1 As Integer = Int((Len(pText) + 3) / 256)
        Dim vL0 As Integer = Len(pText) + 3 - (vL1 * 256)
        If pErrorLevel < 48 Then pErrorLevel = 48
        If pErrorLevel > 51 Then pErrorLevel = 51
        vBytes(0) = 29 '1D
        vBytes(1) = 40
        vBytes(2) = 107
        vBytes(3) = 4
        vBytes(4) = 0
        vBytes(5) = 49
        vBytes(6) = 65
        If pModus Then vBytes(7) = 50 Else vBytes(7) = 49
        vBytes(8) = 0
        vBytes(9) = 29
        vBytes(10) = 40
        vBytes(11) = 107
        vBytes(12) = 3
        vBytes(13) = 0
        vBytes(14) = 49
        vBytes(15) = 67
        vBytes(16) = pSize '01-16
        vBytes(17) = 29
        vBytes(18) = 40
        vBytes(19) = 107
        vBytes(20) = 3
        vBytes(21) = 0
        vBytes(22) = 49
        vBytes(23) = 69
        vBytes(24) = pErrorLevel
        vBytes(25) = 29
        vBytes(26) = 40
        vBytes(27) = 107
        vBytes(28) = vL0
        vBytes(29) = vL1
        vBytes(30) = 49
        vBytes(31) = 80
        vBytes(32) = 48
        Dim vTextbytes() As Byte = System.Text.Encoding.ASCII.GetBytes(pText)
        ' Text bytes fill indices 33 through 32 + length, so the closing block starts directly
        ' after them, at 33 + length.
        For vI = 1 To Len(pText)
            vBytes(32 + vI) = vTextbytes(vI - 1)
        Next
        vBytes(33 + Len(pText)) = 29
        vBytes(34 + Len(pText)) = 40
        vBytes(35 + Len(pText)) = 107
        vBytes(36 + Len(pText)) = 3
        vBytes(37 + Len(pText)) = 0
        vBytes(38 + Len(pText)) = 49
        vBytes(39 + Len(pText)) = 81
        vBytes(40 + Len(pText)) = 48
        Return (vBytes)
    End Function

    ''' <summary>
    ''' Expects "[QR]mode,size,level,data", with mode 0 or 1, size 0..255 and level 48..51. Split
    ''' stops at four parts, so the data may contain commas. Template substitution stores the data's
    ''' line breaks as "|", and they are turned back into line breaks here before encoding. The
    ''' preview draws a fixed 362×362 image from Terminliste.qrcodeGen and ignores mode, size and
    ''' level; printing sends Druck_QR's bytes.
    ''' </summary>
    Private Function escpos_QR(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[QR]") Then
                Dim vBefehlStringsplit() As String = Split(pBefehlszeile.Remove(0, 4), ",", 4)
                If vBefehlStringsplit Is Nothing OrElse vBefehlStringsplit.Length <> 4 OrElse Val(vBefehlStringsplit(0)) < 0 OrElse Val(vBefehlStringsplit(0)) > 1 OrElse Val(vBefehlStringsplit(1)) < 0 OrElse Val(vBefehlStringsplit(1)) > 255 OrElse Val(vBefehlStringsplit(2)) < 48 OrElse Val(vBefehlStringsplit(2)) > 51 Then Return "Syntaxfehler"

                If pVorschau Then
                    Dim vPreviewParts As Integer = 576
                    ' The preview paper width in pixels is settings item 5. It falls back to 576
                    ' when the setting has fewer than eight entries or the value lies outside
                    ' 100..1280.
                    If My.Settings.ESCPOS.Count > 7 Then vPreviewParts = Val(My.Settings.ESCPOS.Item(5))
                    If vPreviewParts < 100 Or vPreviewParts > 1280 Then vPreviewParts = 576
                    Dim vOffset As Integer
                    If vAusrichtung(1) <> "align='left'" Then
                        ' With 576 pixels, center gives (576 - 362) \ 2 = 107 pixels of padding
                        ' and right gives 214. If the paper is narrower than 362 the offset is not
                        ' positive, and no padding image is emitted.
                        If vAusrichtung(1) = "align='center'" Then vOffset = (vPreviewParts - 362) \ 2 Else vOffset = (vPreviewParts - 362)
                    End If
                    If vOffset > 0 Then
                        ' A blank bitmap vOffset pixels wide and 1 high, placed before the QR
                        ' image on the same line, pushes the code to the right.
                        Dim vBmp As New Bitmap(vOffset, 1)
                        Return "<img src='data:image/png;base64," + Terminliste.ConvertImageToBase64String(vBmp) + "'><img src='data:image/png;base64," + Terminliste.ConvertImageToBase64String(Terminliste.qrcodeGen(vBefehlStringsplit(3).Replace("|", vbNewLine))) + "' width='362' height='362'>"
                    Else
                        Return "<img src='data:image/png;base64," + Terminliste.ConvertImageToBase64String(Terminliste.qrcodeGen(vBefehlStringsplit(3).Replace("|", vbNewLine))) + "' width='362' height='362'>"
                    End If

                Else
                    vBefehlStringsplit(3) = vBefehlStringsplit(3).Replace("|", vbNewLine)
                    ' Keeps only the text from the first BEGIN:VEVENT on, then cuts after the
                    ' first END:VEVENT. InStr is 1-based and the end marker has 10 characters, so
                    ' Left(..., position + 9) ends on its last character: a marker at 50 keeps 59
                    ' characters. Both searches ignore case.
                    If InStr(vBefehlStringsplit(3), "BEGIN:VEVENT", CompareMethod.Text) > 0 Then vBefehlStringsplit(3) = vBefehlStringsplit(3).Substring(InStr(vBefehlStringsplit(3), "BEGIN:VEVENT", CompareMethod.Text) - 1) 'Workaround Mikrophonbug
                    If InStr(vBefehlStringsplit(3), "END:VEVENT", CompareMethod.Text) > 0 Then vBefehlStringsplit(3) = Left(vBefehlStringsplit(3), InStr(vBefehlStringsplit(3), "END:VEVENT", CompareMethod.Text) + 9) 'Workaround Mikrophonbug
                    MessageBox.Show(vBefehlStringsplit(3))
                    ' Mode is true only for the exact text "1". Size and level go through Val and
                    ' become the Byte arguments of Druck_QR.
                    Dim vBinary As New Printable.Bytes(Druck_QR(vBefehlStringsplit(3), vBefehlStringsplit(0).Equals("1"), Val(vBefehlStringsplit(1)), Val(vBefehlStringsplit(2))))
                    pPrinter.Print(vBinary)
                    Return ""
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        ' All escpos_ handlers share this contract. They return "" after printing, a preview
        ' fragment in preview mode, and "Syntaxfehler" when the prefix does not match, validation
        ' fails or an exception was logged. Callers therefore cannot tell a logged runtime error
        ' from a malformed line by the return value alone.
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' The whole line must equal "[RESET]", compared without case under Option Compare Text. The
    ''' preview contributes nothing, and print mode sends the library's reset printable.
    ''' </summary>
    Private Function escpos_RESET(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile = "[RESET]" Then
                If pVorschau Then
                    Return ("")
                Else
                    ' Reinitialize printer
                    Dim Init_Reset = New Printable.Reset()
                    pPrinter.Print(Init_Reset)
                    Return ("")
                End If

            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Needs the exact line "[CUT]". The preview marks the cut with " « »", and printing asks for a
    ''' partial cut, while escpos_CUTb asks for a full one.
    ''' </summary>
    Private Function escpos_CUT(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile = "[CUT]" Then
                If pVorschau Then
                    Return (" « »")
                Else
                    ' Teilschnitt (ein Punkt bleibt stehen)
                    Dim vCutPapperPartial = New Printable.Cut(Printable.CutType.Partial)
                    pPrinter.Print(vCutPapperPartial)
                    Return ("")
                End If


            End If

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Same contract as escpos_CUT, but for the exact line "[CUTB]", and the printer gets a full
    ''' cut. The preview mark is identical, so both cut types look the same in the HTML.
    ''' </summary>
    Private Function escpos_CUTb(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile = "[CUTB]" Then
                If pVorschau Then
                    Return (" « »")
                Else
                    Dim vCutPapperPartial = New Printable.Cut(Printable.CutType.Full)
                    pPrinter.Print(vCutPapperPartial)
                    Return ("")
                End If

            End If

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Needs the exact line "[FEED]". The preview adds nothing itself; the &lt;br&gt; that
    ''' escposGenerieren appends shows the extra line.
    ''' </summary>
    Private Function escpos_FEED(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile = "[FEED]" Then
                If pVorschau Then
                    Return ("")
                Else
                    Dim vFeedLine = New Printable.Feed()
                    pPrinter.Print(vFeedLine)
                    Return ("")
                End If

            End If

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Expects "[BARCODE]a,b,data" with a between 0 and 10. Split stops at three parts, so the data
    ''' keeps any further commas. The third part is the barcode content; the second and first parts
    ''' go through Val and become the second and third arguments of the library's Barcode
    ''' constructor. The preview only shows the data as text.
    ''' </summary>
    Private Function escpos_BARCODE(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[BARCODE]") Then
                'Zeile löschen 
                Dim vBefehlStringsplit() As String = Split(pBefehlszeile.Remove(0, 9), ",", 3)

                If vBefehlStringsplit Is Nothing OrElse vBefehlStringsplit.Length <> 3 OrElse Val(vBefehlStringsplit(0)) < 0 OrElse Val(vBefehlStringsplit(0)) > 10 OrElse vBefehlStringsplit(1) Is Nothing OrElse vBefehlStringsplit(2) Is Nothing Then Return "Syntaxfehler"

                If pVorschau Then
                    Return ("Barcode: " + vBefehlStringsplit(2))

                Else
                    Dim vBarcode As New Printable.Barcode(vBefehlStringsplit(2), Val(vBefehlStringsplit(1)), Val(vBefehlStringsplit(0)))
                    pPrinter.Print(vBarcode)
                    Return ("")
                End If

            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Accepts only numbers built from bits 1, 8, 16, 32 and 128, since 185 is their sum. ANDing
    ''' with 185 leaves such a value unchanged but turns 2 or 256 into 0, which fails the check; 56
    ''' = 8 + 16 + 32 passes. Print mode passes the number unchanged to the library as FontMode.
    ''' Preview mode maps the bits onto vFontXY and a bold/underline style.
    ''' </summary>
    Private Function escpos_FONT(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[FONT]") Then
                Dim vBefehlString As String = pBefehlszeile.Remove(0, 6)
                If vBefehlString Is Nothing OrElse (CLng(Val(vBefehlString)) And 185) <> Val(vBefehlString) Then Return "Syntaxfehler"
                If pVorschau Then
                    Dim vFontStile As FontStyle
                    vFontStile = FontStyle.Regular
                    ' Each call sets all three flags anew, so a [FONT]0 line clears double height,
                    ' double width and compressed for later preview lines.
                    If (CLng(Val(vBefehlString)) And 1) = 1 Then vFontXY(2) = True Else vFontXY(2) = False
                    ' FontStyle.Bold is 1 and FontStyle.Underline is 4, so adding them to Regular
                    ' (0) builds the combined style; 136 = 128 + 8 gives Bold plus Underline.
                    If (CLng(Val(vBefehlString)) And 8) = 8 Then vFontStile += 1
                    If (CLng(Val(vBefehlString)) And 16) = 16 Then vFontXY(0) = True Else vFontXY(0) = False
                    If (CLng(Val(vBefehlString)) And 32) = 32 Then vFontXY(1) = True Else vFontXY(1) = False
                    If (CLng(Val(vBefehlString)) And 128) = 128 Then vFontStile += 4
                    ' The new font persists in the module field, so every later [TEXT] and
                    ' [PRAXIS] preview uses it until the next [FONT] line.
                    vFont = New Font(vFontProtoType, vFontStile)
                    Return ""
                Else
                    Dim vSetfont = New Printable.SetFont(CType(Convert.ToByte(vBefehlString), Printable.FontMode))
                    pPrinter.Print(vSetfont)
                    Return ("")
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Reads a number after "[AUSRICHTUNG]": 0 is left, 1 center, 2 right. Convert.ToByte throws
    ''' outside 0..255, and the Catch logs that before returning "Syntaxfehler"; values 3..255 fail
    ''' the range check. Preview mode stores the choice in vAusrichtung(1) for later text and QR
    ''' previews. Print mode declares a local of the same name, so the module field stays unchanged
    ''' and the printer gets the value as JustificationType.
    ''' </summary>
    Private Function escpos_AUSRICHTUNG(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[AUSRICHTUNG]") Then
                Dim vAusrichtungvalue As Byte
                Dim dblTemp As Double
                ' Val reads the leading number and ignores trailing text, so "[AUSRICHTUNG]1x"
                ' counts as 1.
                dblTemp = Val(pBefehlszeile.Remove(0, 13))
                vAusrichtungvalue = Convert.ToByte(dblTemp.ToString)
                If vAusrichtungvalue < 0 OrElse vAusrichtungvalue > 2 Then Return "Syntaxfehler"
                If pVorschau Then
                    If vAusrichtungvalue = 0 Then
                        vAusrichtung(1) = "align='left'"
                        Return ("")
                    ElseIf vAusrichtungvalue = 1 Then
                        vAusrichtung(1) = "align='center'"
                        Return ("")
                    ElseIf vAusrichtungvalue = 2 Then
                        vAusrichtung(1) = "align='right'"
                        Return ("")
                    End If
                Else
                    Dim vAusrichtung = New Printable.SetJustification(CType(vAusrichtungvalue, Printable.JustificationType))
                    pPrinter.Print(vAusrichtung)
                    Return ("")
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Expects at least two comma-separated decimal values after "[BYTE]", each 0..255;
    ''' Convert.ToByte throws on anything else, and the line is rejected after logging. Split stops
    ''' at 256 parts, so beyond 256 values the last part keeps the extra commas and fails. Bytes are
    ''' converted in both modes, so a bad value makes the preview show "Syntaxfehler" instead of
    ''' "Bytefolge".
    ''' </summary>
    Private Function escpos_BYTE(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[BYTE]") Then
                Dim vBefehlStringsplit() As String = Split(pBefehlszeile.Remove(0, 6), ",", 256)
                If vBefehlStringsplit Is Nothing OrElse vBefehlStringsplit.Length < 2 Then Return "Syntaxfehler"
                Dim vBytes(vBefehlStringsplit.Length - 1) As Byte
                For vIndex = 0 To vBytes.Length - 1
                    vBytes(vIndex) = Convert.ToByte(vBefehlStringsplit(vIndex))
                Next
                If pVorschau Then
                    Return ("Bytefolge")
                Else

                    Dim vBytefolge = New Printable.Bytes(vBytes)
                    pPrinter.Print(vBytefolge)
                    Return ("")
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' The rest of the line is an image file path. Both modes accept only a 1-bit-per-pixel image
    ''' whose height is a multiple of 24. Otherwise the preview explains the requirement, and
    ''' printing outputs a warning text line instead. Print mode sends the image as bands of 24
    ''' pixel rows, after a three-byte header and followed by two closing bytes.
    ''' </summary>
    Private Function escpos_IMAGE(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[IMAGE]") Then
                Dim vBefehlStringsplit As String = pBefehlszeile.Remove(0, 7)
                If vBefehlStringsplit Is Nothing Then Return "Syntaxfehler"
                If pVorschau Then
                    Dim vImage As Bitmap = Drawing.Image.FromFile(vBefehlStringsplit, True)
                    If System.Drawing.Image.GetPixelFormatSize(vImage.PixelFormat) = 1 AndAlso Int(vImage.Height / 24) * 24 = vImage.Height Then 'und Höhe = Vielfaches von 24
                        Return "<img src='data:image/png;base64,".ToString + Terminliste.ConvertImageToBase64String(vImage) + "' width='" + CStr(vImage.Width) + "' height='" + CStr(vImage.Height) + "'>"
                    Else
                        Return ("Grafik:" & vBefehlStringsplit & "... Bild nicht einfarbig, oder Höhe kein Vielfaches von 24! Es kann so nicht gedruckt werden. Das Bild muss als schwarz/weiß *.bmp vorliegen (höhe muss ein Vielfaches von 24 Pixel sein, z.B: 240)")
                    End If

                Else
                    Dim vImage As Bitmap = Drawing.Image.FromFile(vBefehlStringsplit, True)
                    If System.Drawing.Image.GetPixelFormatSize(vImage.PixelFormat) = 1 AndAlso Int(vImage.Height / 24) * 24 = vImage.Height Then 'und Höhe = Vielfaches von 24
                        ' vWidthLSB holds Width \ 256 and vWidthMSB the remainder; the remainder
                        ' is written first in each band header. A 384-pixel image gives vWidthLSB
                        ' = 1 and vWidthMSB = 128. A width of 65536 or more makes Convert.ToByte
                        ' throw.
                        Dim vWidthLSB As Byte = Convert.ToByte(vImage.Width \ 256)
                        Dim vWidthMSB As Byte = Convert.ToByte(vImage.Width - vWidthLSB * 256)

                        ' Each band takes 5 header bytes, 3 bytes per column and one line-feed
                        ' byte, 3·Width + 6 bytes for 24 rows. Over Height/24 bands plus 5 framing
                        ' bytes that is (Width + 2)·Height/8 + 5 bytes, which fits in the (Width +
                        ' 6)·Height/8 + 5 entries allocated here.
                        Dim vbyteImage(CInt(((vImage.Width + 6) * vImage.Height / 8) + 4)) As Byte
                        Dim vbytecounter As Integer
                        vbyteImage(0) = 27 'ESC 3 0  Zeilenabstand
                        vbyteImage(1) = 51
                        vbyteImage(2) = 0
                        vbytecounter = 2

                        ' Height / 24 is floating division, but the height was checked to be a
                        ' multiple of 24, so it is whole; a height of 240 gives bands 0..9.
                        For vRow = 0 To (vImage.Height / 24) - 1 '24 Pixel übereinander 
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = 27 'ESC * 
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = 42
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = 33
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = vWidthMSB
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = vWidthLSB
                            For vBimg = 0 To vImage.Width - 1
                                Dim vakt_x As Integer = vBimg
                                For vB8 = 0 To 2
                                    vbytecounter += 1
                                    vbyteImage(vbytecounter) = 0
                                    For vBitY = 0 To 7
                                        ' Within each group of 8 rows, bit vBitY takes row (vB8 +
                                        ' 1)·8 − vBitY − 1 of the band, so the topmost pixel lands
                                        ' in bit 7 and the lowest in bit 0. For vB8 = 1, vBitY = 7
                                        ' selects row 8 and vBitY = 0 selects row 15.
                                        Dim vakt_y As Integer = (vRow * 24) + ((((vB8 + 1) * 8) - vBitY) - 1)
                                        Dim vColor As System.Drawing.Color = vImage.GetPixel(vakt_x, vakt_y)
                                        ' ToArgb is -1 only for opaque white, so every other
                                        ' color, including black, sets the bit.
                                        If vColor.ToArgb <> -1 Then vbyteImage(vbytecounter) += Convert.ToByte(2 ^ vBitY)
                                    Next vBitY
                                Next vB8

                            Next vBimg
                            vbytecounter += 1
                            vbyteImage(vbytecounter) = 10 'neue Zeile
                        Next vRow
                        vbytecounter += 1
                        vbyteImage(vbytecounter) = 27
                        vbytecounter += 1
                        vbyteImage(vbytecounter) = 50
                        Dim vBilddaten = New Printable.Bytes(vbyteImage)
                        pPrinter.Print(vBilddaten)
                    Else
                        Dim vDruckfehlernonbreak = New Printable.TextLine("...Bild kann nicht gedruckt werden!...", Printable.CodePage.PC437_USA, True)
                        pPrinter.Print(vDruckfehlernonbreak)

                    End If
                    Return ("")
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Expects "[TEXT]flag,text". Only the first comma splits, so the text may contain commas, and
    ''' a line without any comma is rejected. The flag is not read here; escposFeldvariablenErsetzen
    ''' uses it. Printing encodes the text with the current vCodepage and follows it with a feed, so
    ''' each [TEXT] line ends its own printed line.
    ''' </summary>
    Private Function escpos_TEXT(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[TEXT]") Then
                Dim vBefehlStringsplit() As String = Split(pBefehlszeile.Remove(0, 6), ",", 2)
                If vBefehlStringsplit Is Nothing OrElse vBefehlStringsplit.Length < 2 Then Return "Syntaxfehler"
                If pVorschau Then
                    Return (ESCPOStextToImage(vBefehlStringsplit(1)))
                Else

                    ' Byte-Array förmig aufbereiten
                    Dim vBytes() As Byte = System.Text.Encoding.GetEncoding(vCodepage).GetBytes(vBefehlStringsplit(1))

                    Dim vPrintbytetext = New Printable.Bytes(vBytes)
                    pPrinter.Print(vPrintbytetext)
                    Dim vVorschub = New Printable.Feed()
                    pPrinter.Print(vVorschub)
                    Return ("")
                End If

            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function


    ''' <summary>
    ''' The number after "[PRAXIS]" is a 1-based line number into the file built from vPfadVorlagen,
    ''' vMandant and vTerminvorlage_ESCPOS(1, 0), split on CRLF. Numbers up to the line count pass
    ''' the check; 0 gives index -1, which throws and is logged. The chosen line is used verbatim,
    ''' without placeholder substitution. With pStringOnly in preview mode it comes back as plain
    ''' text, not an image tag. The file is read again on every call.
    ''' </summary>
    Friend Function escpos_PRAXIS(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String, Optional pStringOnly As Boolean = False)
        'Druckt eine vordefinierte Praxiszeile (länge variabel z.B. bei QR-Info) von einer ausgewählten Zeile in vPfadVorlage
        Try
            If pBefehlszeile.StartsWith("[PRAXIS]") Then
                Dim vBefehlStringsplit As String = pBefehlszeile.Remove(0, 8)
                If vBefehlStringsplit Is Nothing Then Return "Syntaxfehler"
                Dim vVorlagezeilen() As String = Split(My.Computer.FileSystem.ReadAllText(vPfadVorlagen + vMandant + "\" + vTerminvorlage_ESCPOS(1, 0)), vbCrLf)
                If vVorlagezeilen.Length < Val(vBefehlStringsplit) Then Return "Syntaxfehler"

                If pVorschau Then
                    If pStringOnly Then Return (vVorlagezeilen(Val(vBefehlStringsplit) - 1))
                    Return (ESCPOStextToImage(vVorlagezeilen(Val(vBefehlStringsplit) - 1)))
                Else
                    ' Byte-Array förmig aufbereiten
                    Dim vBytes() As Byte = System.Text.Encoding.GetEncoding(vCodepage).GetBytes(vVorlagezeilen(Val(vBefehlStringsplit) - 1))

                    ' Printing mirrors escpos_TEXT: the line is encoded with the current
                    ' vCodepage, sent as raw bytes and followed by a feed.
                    Dim vPrintbytetext = New Printable.Bytes(vBytes)
                    pPrinter.Print(vPrintbytetext)
                    Dim vVorschub = New Printable.Feed()
                    pPrinter.Print(vVorschub)
                    Return ("")
                End If

            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"

    End Function

    ''' <summary>
    ''' Maps 0..3 to the .NET code pages 437, 932, 850 and 860 used to encode later text. In print
    ''' mode it passes the same 0..3 number to the library's SetCodePage, so the printer's table and
    ''' the encoding should match. vCodepage also changes in preview mode, and the change outlasts
    ''' the current run.
    ''' </summary>
    Private Function escpos_CODEPAGE(pVorschau As Boolean, ByRef pPrinter As Object, pBefehlszeile As String)
        Try
            If pBefehlszeile.StartsWith("[CODEPAGE]") Then
                Dim vBefehlString As String = pBefehlszeile.Remove(0, 10)
                If vBefehlString Is Nothing OrElse Val(vBefehlString) < 0 OrElse Val(vBefehlString) > 3 Then Return "Syntaxfehler"
                If Val(vBefehlString) = 0 Then vCodepage = 437
                If Val(vBefehlString) = 1 Then vCodepage = 932
                If Val(vBefehlString) = 2 Then vCodepage = 850
                If Val(vBefehlString) = 3 Then vCodepage = 860
                If pVorschau Then
                    Return ("Zeichensatz: " + vBefehlString)
                Else
                    Dim vSetcodepage = New Printable.SetCodePage(CType(Convert.ToByte(vBefehlString), Byte))
                    pPrinter.Print(vSetcodepage)
                    Return ("")
                End If

            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return "Syntaxfehler"
    End Function

    ''' <summary>
    ''' Reads the template at pVorlage and returns HTML in preview mode. In print mode it sends the
    ''' commands and returns Nothing, as it also does after a logged exception. Lines are handled in
    ''' template order. Alignment, font flags and code page carry over from earlier calls until a
    ''' line sets them.
    ''' </summary>
    Public Function escposGenerieren(pVorschau As Boolean, pVorlage As String)
        'Befehle in [] müssen auch im Vorschaumodus funktionieren und ESC/POS-Befehle in HTML umsetzen.
        Try
            Dim vReturnString As String = "<HTML><head><style>p {line-height: 1.0; margin-top: 0;	margin-bottom: 0; width:576px;}</style></head><body>"

            Dim vTerminzeilen(0) As String
            ' Replacing [/TERMINE] with [TERMINE] makes both markers split points, so blocks
            ' alternate between outside and inside. "Kopf[TERMINE]Zeile[/TERMINE]Fuss" gives Kopf,
            ' Zeile, Fuss. Case is ignored.
            Dim vHTMLTemplateMsplit() As String = Split(Replace((My.Computer.FileSystem.ReadAllText(pVorlage)), "[/TERMINE]", "[TERMINE]", , , CompareMethod.Text), "[TERMINE]", , CompareMethod.Text)
            Dim vTempstring As String

            For vIndex2 = 1 To vHTMLTemplateMsplit.Length 'Anzahl Vorlageblöcke
                vTerminzeilen = Split(vHTMLTemplateMsplit(vIndex2 - 1), vbNewLine, , CompareMethod.Text)
                'übertragen nacheinander alle geänderten Zeilen in ReturnString(vR)
                Dim vEnumsize As Integer : If vIndex2 Mod 2 = 0 Then vEnumsize = TerminlisteCount Else vEnumsize = 1
                For vEnumTermine = 1 To vEnumsize
                    For vIndex3 = 1 To vTerminzeilen.Length
                        ' Substitution already appends a line break to [TEXT], [BARCODE], [IMAGE]
                        ' and [QR] lines, so empty lines appear between them. Empty lines match no
                        ' prefix and are skipped by both dispatch loops.
                        vTempstring &= escposFeldvariablenErsetzen(vTerminzeilen(vIndex3 - 1), vEnumTermine, pVorschau) & vbNewLine
                    Next vIndex3
                Next vEnumTermine
            Next vIndex2

            Dim vZeilen() As String = Split(vTempstring, vbNewLine)

            If vZeilen Is Nothing Then Return ""

            If pVorschau Then
                ' Handlers return HTML fragments. A <br> is appended after the line-producing ones
                ' but not after alignment, code page, font and reset lines, so those add no
                ' vertical space.
                For vIndex = 0 To vZeilen.Length - 1
                    If vZeilen(vIndex).StartsWith("[AUSRICHTUNG]") Then
                        vReturnString &= escpos_AUSRICHTUNG(True, Nothing, vZeilen(vIndex))
                    ElseIf vZeilen(vIndex).StartsWith("[BARCODE]") Then
                        vReturnString &= escpos_BARCODE(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[BYTE]") Then
                        vReturnString &= escpos_BYTE(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[CODEPAGE]") Then
                        vReturnString &= escpos_CODEPAGE(True, Nothing, vZeilen(vIndex))
                    ElseIf vZeilen(vIndex).StartsWith("[CUT]") Then
                        vReturnString &= escpos_CUT(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[CUTB]") Then
                        vReturnString &= escpos_CUTb(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[FEED]") Then
                        vReturnString &= escpos_FEED(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[FONT]") Then
                        vReturnString &= escpos_FONT(True, Nothing, vZeilen(vIndex))
                    ElseIf vZeilen(vIndex).StartsWith("[IMAGE]") Then
                        vReturnString &= escpos_IMAGE(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[PRAXIS]") Then
                        vReturnString &= escpos_PRAXIS(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[QR]") Then
                        vReturnString &= escpos_QR(True, Nothing, vZeilen(vIndex)) & "<br>"
                    ElseIf vZeilen(vIndex).StartsWith("[RESET]") Then
                        vReturnString &= escpos_RESET(True, Nothing, vZeilen(vIndex))
                    ElseIf vZeilen(vIndex).StartsWith("[TEXT]") Then
                        vReturnString &= escpos_TEXT(True, Nothing, vZeilen(vIndex)) & "<br>"
                    End If
                Next vIndex
                vReturnString += "</p></body></HTML>"
                Return (vReturnString)

            Else
                ' Print mode opens a new connection on every call. If none is available, nothing
                ' is sent and no message is shown here.
                Dim vArray() As Object = ESCPOSconect()
                If vArray(1) IsNot Nothing Then
                    Dim vPrinter As Printer = CType(vArray(1), Printer)

                    For vIndex = 0 To vZeilen.Length - 1
                        If vZeilen(vIndex).StartsWith("[AUSRICHTUNG]") Then
                            escpos_AUSRICHTUNG(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[BARCODE]") Then
                            escpos_BARCODE(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[BYTE]") Then
                            escpos_BYTE(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[CODEPAGE]") Then
                            escpos_CODEPAGE(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[CUT]") Then
                            escpos_CUT(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[CUTB]") Then
                            escpos_CUTb(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[FEED]") Then
                            escpos_FEED(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[FONT]") Then
                            escpos_FONT(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[IMAGE]") Then
                            escpos_IMAGE(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[PRAXIS]") Then
                            escpos_PRAXIS(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[QR]") Then
                            MessageBox.Show(vZeilen(vIndex))
                            escpos_QR(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[RESET]") Then
                            escpos_RESET(False, vPrinter, vZeilen(vIndex))
                        ElseIf vZeilen(vIndex).StartsWith("[TEXT]") Then
                            escpos_TEXT(False, vPrinter, vZeilen(vIndex))
                        End If
                    Next vIndex
                    vPrinter.Dispose()
                    vArray(0).dispose()
                End If
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Returns the template line with its placeholders replaced for appointment pTerminIndex. Only
    ''' [TEXT], [BARCODE], [IMAGE] and [QR] lines change; all others come back as given, without an
    ''' added line break. Placeholders ending in xx take the current appointment. Those ending in a
    ''' two-digit number take that appointment regardless of block, so a header line can use
    ''' &lt;!--NAME02--&gt; for the second appointment.
    ''' </summary>
    Private Function escposFeldvariablenErsetzen(pVorlagenzeile As String, pTerminIndex As Integer, pVorschauaktiv As Boolean)
        Dim vZeilenwert As String = pVorlagenzeile
        Dim vTerminindex2 As String = pTerminIndex.ToString("00")
        Dim vValue(3, 0) As String
        ' A [TEXT] line whose flag character is 0 yields an empty string when the appointment
        ' index equals TerminlisteCount. Such a line therefore appears after every appointment
        ' except the last.
        If pVorlagenzeile.StartsWith("[TEXT]") AndAlso pVorlagenzeile.Substring(6, 1) = "0" AndAlso pTerminIndex = TerminlisteCount Then Return ("")
        If pVorlagenzeile.StartsWith("[TEXT]") OrElse pVorlagenzeile.StartsWith("[BARCODE]") OrElse pVorlagenzeile.StartsWith("[IMAGE]") Then
            vZeilenwert = vZeilenwert.Replace("<!--TEXT1-->", Terminliste.TextBox1.Text)
            vZeilenwert = vZeilenwert.Replace("<!--TEXT2-->", Terminliste.TextBox2.Text)
            vZeilenwert = vZeilenwert.Replace("<!--TEXT3-->", Terminliste.TextBox3.Text)
            vZeilenwert = vZeilenwert.Replace("<!--HEUTE-->", Now.ToString("dd.MM.yyyy"))
            ' TAG converts the stored date string with Convert.ToDateTime and formats the
            ' abbreviated weekday in the current culture. ZEIT and ENDE keep the first five
            ' characters, so "08:30:00" becomes "08:30".
            If Val(vTerminindex2) <= TerminlisteCount Then
                vZeilenwert = vZeilenwert.Replace("<!--Nxx-->", vTerminindex2)
                vZeilenwert = vZeilenwert.Replace("<!--TAGxx-->", Convert.ToDateTime(Terminlistenfeld(0, pTerminIndex)).ToString("ddd"))
                vZeilenwert = vZeilenwert.Replace("<!--DATUMxx-->", Terminlistenfeld(0, pTerminIndex))
                vZeilenwert = vZeilenwert.Replace("<!--ZEITxx-->", Mid(Terminlistenfeld(1, pTerminIndex), 1, 5))
                vZeilenwert = vZeilenwert.Replace("<!--NAMExx-->", Terminlistenfeld(2, pTerminIndex))
                vZeilenwert = vZeilenwert.Replace("<!--REZEPTxx-->", Terminlistenfeld(3, pTerminIndex))
                vZeilenwert = vZeilenwert.Replace("<!--DAUERxx-->", Terminlistenfeld(4, pTerminIndex))
                vZeilenwert = vZeilenwert.Replace("<!--ENDExx-->", Mid(Terminlistenfeld(5, pTerminIndex), 1, 5))
                vZeilenwert = vZeilenwert.Replace("<!--BEHANDLERxx-->", Terminlistenfeld(6, pTerminIndex))
                For vStammindex = 0 To 25
                    ' Master data is used as it stands and gets a trailing space, in the preview
                    ' and in the printed bytes alike.
                    vZeilenwert = vZeilenwert.Replace("<!--STAMM" + vStammindex.ToString("00") + "xx-->", Terminliste.vData(vStammindex, pTerminIndex) & " ")
                Next
            End If
            ' Runs 34 Replace calls for every appointment, even when the line has no such
            ' placeholder, and the TAG date conversion is evaluated each time.
            For vTerminzeile = 1 To TerminlisteCount
                vTerminindex2 = vTerminzeile.ToString("00")
                vZeilenwert = vZeilenwert.Replace("<!--TAG" + vTerminindex2 + "-->", Convert.ToDateTime(Terminlistenfeld(0, vTerminzeile)).ToString("ddd"))
                vZeilenwert = vZeilenwert.Replace("<!--DATUM" + vTerminindex2 + "-->", Terminlistenfeld(0, vTerminzeile))
                vZeilenwert = vZeilenwert.Replace("<!--ZEIT" + vTerminindex2 + "-->", Mid(Terminlistenfeld(1, vTerminzeile), 1, 5))
                vZeilenwert = vZeilenwert.Replace("<!--NAME" + vTerminindex2 + "-->", Terminlistenfeld(2, vTerminzeile))
                vZeilenwert = vZeilenwert.Replace("<!--REZEPT" + vTerminindex2 + "-->", Terminlistenfeld(3, vTerminzeile))
                vZeilenwert = vZeilenwert.Replace("<!--DAUER" + vTerminindex2 + "-->", Terminlistenfeld(4, vTerminzeile))
                vZeilenwert = vZeilenwert.Replace("<!--ENDE" + vTerminindex2 + "-->", Mid(Terminlistenfeld(5, vTerminzeile), 1, 5))
                vZeilenwert = vZeilenwert.Replace("<!--BEHANDLER" + vTerminindex2 + "-->", Terminlistenfeld(6, vTerminzeile))
                For vStammindex = 0 To 25
                    vZeilenwert = vZeilenwert.Replace("<!--STAMM" + vStammindex.ToString("00") + vTerminindex2 + "-->", Terminliste.vData(vStammindex, vTerminzeile) & " ")
                Next
            Next
            vZeilenwert += vbNewLine
        ElseIf pVorlagenzeile.StartsWith("[QR]") Then
            If pTerminIndex <= TerminlisteCount Then
                ' <!--QRaxx--> receives Get_icsExportString for the current appointment, and the
                ' numbered <!--QRa01-->... forms receive it for the appointment with that number.
                vValue(0, 0) = Get_icsExportString(pTerminIndex, pVorschauaktiv)
                vZeilenwert = vZeilenwert.Replace("<!--QRaxx-->", vValue(0, 0))
            End If
            For vTerminzeile = 1 To TerminlisteCount
                vTerminindex2 = vTerminzeile.ToString("00")
                vValue(0, 0) = Get_icsExportString(vTerminzeile, pVorschauaktiv)
                vZeilenwert = vZeilenwert.Replace("<!--QRa" + vTerminindex2 + "-->", vValue(0, 0))
            Next

            ' Turns line breaks in the calendar text into "|" so the QR payload stays on one
            ' template line when escposGenerieren splits on line breaks. escpos_QR turns them
            ' back.
            vZeilenwert = vZeilenwert.Replace(vbNewLine, "|")

            vZeilenwert += vbNewLine

        End If
        Return (vZeilenwert)
    End Function


    ''' <summary>
    ''' Returns a two-element array, connector at 0 and printer at 1, which the callers dispose
    ''' printer first. Settings item 0 chooses the link: "1" uses host item 1 and port item 2, "2"
    ''' uses serial port item 3 and baud item 4. Any other value, or an exception during
    ''' construction, yields two Nothing entries, which callers test at index 1.
    ''' </summary>
    Private Function ESCPOSconect()
        Try
            If My.Settings.ESCPOS(0) = "1" Then
                ' Adresse und Port
                Dim vConnector As New Connectors.NetworkPrinterConnector(My.Settings.ESCPOS(1), Val(My.Settings.ESCPOS(2)))
                ' Drucker definieren
                Dim vPrinter As New Printer(vConnector)
                Return {vConnector, vPrinter}
            ElseIf My.Settings.ESCPOS(0) = "2" Then
                Dim mSerial As New Connectors.SerialPortConnector(My.Settings.ESCPOS(3), Val(My.Settings.ESCPOS(4)))
                Dim vPrinter As New Printer(mSerial)
                Return {mSerial, vPrinter}
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return {Nothing, Nothing}
    End Function

    ''' <summary>
    ''' Renders one line of printer text as a PNG for the HTML preview. The image is sized so its
    ''' on-screen width matches the share of the paper width its characters take. It is drawn at
    ''' vFont's natural size and then scaled by the img tag's width and height. An empty string is
    ''' replaced by a space so the bitmap has a non-zero size.
    ''' </summary>
    Private Function ESCPOStextToImage(pText As String)
        'Liefert den String für die HTML Vorschau des selektierten Druckertextes (einer Zeile)
        If pText = "" Then pText = " "

        Dim vPreviewParts As Integer = 576 '576 Pixel SET für 80mm, evtl Font etc varieren dann
        Dim vLinelimitefektiv As Integer = 48 ' 48x Zeichen
        Dim vEffectParts As Integer = 64 '64x Zwischendoppeltzeichen
        ' Items 5, 6 and 7 give the paper width in pixels, characters per line and compressed
        ' characters per line; out-of-range values fall back below.
        If My.Settings.ESCPOS.Count > 7 Then
            vPreviewParts = Val(My.Settings.ESCPOS.Item(5))
            vLinelimitefektiv = Val(My.Settings.ESCPOS.Item(6))
            vEffectParts = Val(My.Settings.ESCPOS.Item(7))
        End If
        If vPreviewParts < 100 Or vPreviewParts > 1280 Then vPreviewParts = 576
        If vLinelimitefektiv < 20 Then vLinelimitefektiv = 48
        If vEffectParts < 20 Then vEffectParts = 64
        ' Fonts
        Dim vG As Graphics = Terminliste.CreateGraphics
        ' Measuring uses a Graphics from the Terminliste form in pixel units. The measured size
        ' only sets the bitmap resolution; the img attributes decide the displayed size.
        vG.PageUnit = GraphicsUnit.Pixel

        Dim vTextLineLen As SizeF
        Dim vTextbox(1) As Integer
        vTextbox(0) = vPreviewParts
        vTextbox(1) = 24 ' Standartschriftgrösse: 48 (ergibt Höhe von 24 pixel)
        If vFontXY(0) = True Then vTextbox(1) = 48 'Doppelthöhe aktiv, 48
        ' Text beyond the line capacity is cut off, not wrapped, and double width halves the
        ' capacity. With 576 pixels and 48 characters, a 20-character line is 576·20 \ 48 = 240
        ' pixels wide. Double width allows 24 characters, giving 2·576·24 \ 48 = 576. Compressed
        ' at 64 per line, 32 characters give 288.
        If vFontXY(1) = True Then
            'Doppelbreite aktiv
            If vFontXY(2) = True Then ' Kompressed-Font aktiv
                pText = Left(pText, vEffectParts \ 2)
                vTextbox(0) = (2 * vPreviewParts * pText.Length) \ vEffectParts
                'You have a character size of 16 x 48 Dots for doublewidth, doubleheight and compressed font.
            Else
                pText = Left(pText, vLinelimitefektiv \ 2)
                vTextbox(0) = (2 * vPreviewParts * pText.Length) \ vLinelimitefektiv
                'You have a character size of 24 x 48 Dots for doublewidth and doubleheight font.
            End If
        Else
            If vFontXY(2) = True Then ' Kompressed-Font aktiv
                pText = Left(pText, vEffectParts)
                vTextbox(0) = (vPreviewParts * pText.Length) \ vEffectParts
                'You have a character size of 8 x 16 Dots for compressed font.
            Else
                pText = Left(pText, vLinelimitefektiv)
                vTextbox(0) = (vPreviewParts * pText.Length) \ vLinelimitefektiv
                'You have a character size of 12 x 24 Dots for Font A.
            End If

        End If

        vTextLineLen = New SizeF(vG.MeasureString(pText, vFont).Width, vG.MeasureString(pText, vFont).Height)

        Dim vBmp = New Bitmap(vTextLineLen.Width, vTextLineLen.Height * 90 \ 100, vG)

        vG = Graphics.FromImage(vBmp)
        ' Hintergrund einfärben
        vG.Clear(Color.White)

        ' Text wiedergeben (flexible Ausrichtung lokal)
        vG.DrawString(pText, vFont, New SolidBrush(Color.Black), New Point(0, 0), vAlign)
        Dim vOffset As Integer
        If vAusrichtung(1) <> "align='left'" Then
            'mögichkeit: "align='center'"
            If vAusrichtung(1) = "align='center'" Then vOffset = (vPreviewParts - vTextbox(0)) \ 2 Else vOffset = (vPreviewParts - vTextbox(0))
        End If
        ' Centering a 240-pixel line on 576 gives (576 - 240) \ 2 = 168 pixels of padding, and
        ' right alignment gives 336. A full-width line gets offset 0 and no padding image.
        If vOffset > 0 Then
            Dim vBmp2 = New Bitmap(vOffset, 1)
            Return "<img src='data:image/png;base64,".ToString + Terminliste.ConvertImageToBase64String(vBmp2) + "'><img src='data:image/png;base64,".ToString + Terminliste.ConvertImageToBase64String(vBmp) + "' width='" + vTextbox(0).ToString() + "' height='" + vTextbox(1).ToString() + "' border='0'>"
        End If
        Return "<img src='data:image/png;base64,".ToString + Terminliste.ConvertImageToBase64String(vBmp) + "' width='" + vTextbox(0).ToString() + "' height='" + vTextbox(1).ToString() + "' border='0'>"
    End Function

End Module
