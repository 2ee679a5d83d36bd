' Stand-in for the ESC/POS library Vadavo.NEscPos: the printable commands of src/Module_POS_Drucker.vb.
' Each class yields the ESC/POS byte sequence of one command (ESC = 1B, GS = 1D).
Imports System.Collections.Generic
Imports System.Text

Namespace Global.Vadavo.NEscPos.Printable

    ''' <summary>Something the printer can print: a sequence of bytes.</summary>
    Public Interface IPrintable
        Function GetBytes() As Byte()
    End Interface

    ''' <summary>Cut modes of GS V (function B: feed to the cutting position, then cut).</summary>
    Public Enum CutType As Byte
        Full = 65
        [Partial] = 66
    End Enum

    ''' <summary>Barcode systems of GS k, function B (m = 65 + value).</summary>
    Public Enum BarcodeType As Byte
        UpcA = 0
        UpcE = 1
        Ean13 = 2
        Ean8 = 3
        Code39 = 4
        Itf = 5
        Codabar = 6
        Code93 = 7
        Code128 = 8
        Gs1DataBarOmnidirectional = 9
        Gs1DataBarTruncated = 10
    End Enum

    ''' <summary>Print mode bits of ESC !.</summary>
    <Flags>
    Public Enum FontMode As Byte
        FontA = 0
        FontB = 1
        Emphasized = 8
        DoubleHeight = 16
        DoubleWidth = 32
        Underline = 128
    End Enum

    ''' <summary>Values of ESC a.</summary>
    Public Enum JustificationType As Byte
        Left = 0
        Center = 1
        Right = 2
    End Enum

    ''' <summary>Character code tables of ESC t (value = table number n).</summary>
    Public Enum CodePage As Byte
        PC437_USA = 0
    End Enum

    ''' <summary>Raw bytes, sent unchanged.</summary>
    Public Class Bytes
        Implements IPrintable
        Private ReadOnly mData As Byte()
        Public Sub New(data As Byte())
            If data Is Nothing Then Throw New ArgumentNullException(NameOf(data))
            mData = CType(data.Clone(), Byte())
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return CType(mData.Clone(), Byte())
        End Function
    End Class

    ''' <summary>ESC @ : initialise the printer.</summary>
    Public Class Reset
        Implements IPrintable
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1B, &H40}
        End Function
    End Class

    ''' <summary>ESC d 1 : print the buffer and feed one line.</summary>
    Public Class Feed
        Implements IPrintable
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1B, &H64, 1}
        End Function
    End Class

    ''' <summary>GS V m 0 : feed to the cutting position and cut (full or partial).</summary>
    Public Class Cut
        Implements IPrintable
        Private ReadOnly mType As CutType
        Public Sub New(type As CutType)
            mType = type
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1D, &H56, CByte(mType), 0}
        End Function
    End Class

    ''' <summary>
    ''' GS h height, then GS k (65 + type) length data. Code128 data without a code set selection
    ''' ("{A", "{B", "{C") is printed in code set B.
    ''' </summary>
    Public Class Barcode
        Implements IPrintable
        Private ReadOnly mContent As String
        Private ReadOnly mHeight As Byte
        Private ReadOnly mType As BarcodeType
        Public Sub New(content As String, height As Integer, type As BarcodeType)
            If content Is Nothing Then Throw New ArgumentNullException(NameOf(content))
            If height < 1 OrElse height > 255 Then Throw New ArgumentOutOfRangeException(NameOf(height), height, "Barcode height must be 1..255 dots.")
            If type = BarcodeType.Code128 AndAlso Not content.StartsWith("{", StringComparison.Ordinal) Then content = "{B" & content
            If content.Length < 1 OrElse content.Length > 255 Then Throw New ArgumentOutOfRangeException(NameOf(content), content.Length, "Barcode data must be 1..255 characters.")
            mContent = content
            mHeight = CByte(height)
            mType = type
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Dim data As Byte() = Encoding.ASCII.GetBytes(mContent)
            Dim result(6 + data.Length) As Byte
            result(0) = &H1D : result(1) = &H68 : result(2) = mHeight
            result(3) = &H1D : result(4) = &H6B : result(5) = CByte(65 + mType) : result(6) = CByte(data.Length)
            Array.Copy(data, 0, result, 7, data.Length)
            Return result
        End Function
    End Class

    ''' <summary>ESC ! n : select the print mode (font, emphasis, double size, underline).</summary>
    Public Class SetFont
        Implements IPrintable
        Private ReadOnly mMode As FontMode
        Public Sub New(mode As FontMode)
            mMode = mode
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1B, &H21, CByte(mMode)}
        End Function
    End Class

    ''' <summary>ESC a n : left, centred or right alignment.</summary>
    Public Class SetJustification
        Implements IPrintable
        Private ReadOnly mJustification As JustificationType
        Public Sub New(justification As JustificationType)
            mJustification = justification
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1B, &H61, CByte(mJustification)}
        End Function
    End Class

    ''' <summary>ESC t n : select the character code table n.</summary>
    Public Class SetCodePage
        Implements IPrintable
        Private ReadOnly mTable As Byte
        Public Sub New(table As Byte)
            mTable = table
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Return New Byte() {&H1B, &H74, mTable}
        End Function
    End Class

    ''' <summary>
    ''' ESC t n, then the text encoded in that code table, then (if feed) ESC d 1.
    ''' </summary>
    Public Class TextLine
        Implements IPrintable
        Private ReadOnly mText As String
        Private ReadOnly mCodePage As CodePage
        Private ReadOnly mFeed As Boolean
        Public Sub New(text As String, codePage As CodePage, feed As Boolean)
            If text Is Nothing Then Throw New ArgumentNullException(NameOf(text))
            mText = text
            mCodePage = codePage
            mFeed = feed
        End Sub
        Public Function GetBytes() As Byte() Implements IPrintable.GetBytes
            Dim encoding As Encoding
            Select Case mCodePage
                Case CodePage.PC437_USA
                    encoding = Encoding.GetEncoding(437)
                Case Else
                    Throw New NotSupportedException("Code page " & mCodePage.ToString() & " is not supported.")
            End Select
            Dim textBytes As Byte() = encoding.GetBytes(mText)
            Dim result As New List(Of Byte)(textBytes.Length + 6)
            result.AddRange(New SetCodePage(CByte(mCodePage)).GetBytes())
            result.AddRange(textBytes)
            If mFeed Then result.AddRange(New Feed().GetBytes())
            Return result.ToArray()
        End Function
    End Class

End Namespace
