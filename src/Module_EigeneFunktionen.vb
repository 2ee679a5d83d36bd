' Hashes a string to a lowercase hexadecimal MD5 digest, and cuts substrings from either end of a
' string with the length clamped instead of throwing.
Imports System.Security
Imports System.Text 'StringBuilder

Module Module_EigeneFunktionen

    Public Function GetHashMD5(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        ' ASCII encoding turns every non-ASCII character into "?" before hashing.
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)

        Dim sBuilder As New StringBuilder()
        For Each Elem As Byte In bytesToHash
            sBuilder.Append(Elem.ToString("x2"))
        Next

        Return sBuilder.ToString()
    End Function


    Public Function sLeft(sText As String, nLen As Integer) As String
        If sText Is Nothing Or nLen < 1 Then Return ""
        ' Clamping makes sRight("abc", 5) return "abc"; a length below 1 or a Nothing text returns
        ' "".
        If nLen > sText.Length Then nLen = sText.Length
        Return sText.Substring(0, nLen)
    End Function

    Public Function sRight(sText As String, nLen As Integer) As String
        If sText Is Nothing Or nLen < 1 Then Return ""
        If nLen > sText.Length Then nLen = sText.Length
        Return sText.Substring(sText.Length - nLen)
    End Function

End Module
