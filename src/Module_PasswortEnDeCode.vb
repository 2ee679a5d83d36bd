Option Compare Text
Imports System.Text
Imports System.Security.Cryptography
Module Module_PasswortEnDeCode
    Private v_salt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
    Private password As String = "<PASSWORD>"
    'der variable v_salt kann ein beliebiger Text hinzugefügt werden, sie darf nicht leer sein!!!!!
    '8 und keine Zahlen Reihenfolge verändern

    Public Function tpVerschluesseln(texto As String, Optional pPassword As String = "") As String
        Try
            ' An empty password falls back to the module password, while tpEntschluesseln always
            ' uses the module password, so only text encrypted with the default decrypts there.
            If pPassword = "" Then pPassword = password
            If String.IsNullOrEmpty(texto) Then Return String.Empty
            ' Key and IV come from 20 MD5 rounds over the password bytes followed by the salt,
            ' with one 16-byte segment split into an 8-byte key and an 8-byte IV.
            Dim crypt = New PKCSKeyGenerator(pPassword, v_salt, 20, 1) 'salt mit Kunden Passwort versalzen
            Dim ct = crypt.Encryptor
            Dim plaintext() As Byte
            ' ASCII encoding turns any non-ASCII character into '?', so such characters do not
            ' survive a round trip.
            plaintext = Encoding.ASCII.GetBytes(texto)
            ' DESCryptoServiceProvider defaults to CBC with PKCS7 padding, so a 5-character text
            ' pads to one 8-byte block and yields 12 Base64 characters.
            Return Convert.ToBase64String(ct.TransformFinalBlock(plaintext, 0, plaintext.Length))
        Catch ex As Exception
            ' Any failure is logged and the function returns an empty string instead of throwing.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return String.Empty
    End Function
    Public Function tpEntschluesseln(texto As String, kuerzen As Boolean) As String
        Try
            If String.IsNullOrEmpty(texto) Then Return String.Empty
            Dim crypt = New PKCSKeyGenerator(password, v_salt, 20, 1)
            Dim ct = crypt.Decryptor
            Dim decoded() As Byte
            ' Input that is not valid Base64 throws here and ends in the logged empty result.
            decoded = Convert.FromBase64String(texto)
            Dim result() As Byte
            result = ct.TransformFinalBlock(decoded, 0, decoded.Length)

            If kuerzen Then
                ' Drops the first two decrypted bytes and strips NUL characters, so bytes "ab"
                ' followed by "xyz" and a NUL give "xyz"; fewer than two bytes throws and returns
                ' empty.
                Return Replace(Encoding.ASCII.GetString(result, 2, result.Length - 2), Chr(0), "")
            Else
                Return Encoding.ASCII.GetString(result)
            End If

        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return String.Empty
    End Function

    Private Class PKCSKeyGenerator

        ''' <summary>
        ''' Both arrays hold 8 bytes, the DES key and block size, and are filled by Generate.
        ''' </summary>
        Private key(7) As Byte
        Private iv(7) As Byte
        Private des As New DESCryptoServiceProvider

        Public Sub New(keystring As String, salt As Byte(), iterationsMd5 As Integer, segments As Integer)
            Me.Generate(keystring, salt, iterationsMd5, segments)
        End Sub

        Public ReadOnly Property Encryptor() As ICryptoTransform
            Get
                Return des.CreateEncryptor(key, iv)
            End Get
        End Property

        Public ReadOnly Property Decryptor() As ICryptoTransform
            Get
                Return des.CreateDecryptor(key, iv)
            End Get
        End Property

        ''' <summary>
        ''' Repeated MD5 hashing turns password and salt into key material; the returned encryptor
        ''' is ignored by the constructor.
        ''' </summary>
        Public Function Generate(keystring As String, salt As Byte(), iterationsMd5 As Integer, segments As Integer) As ICryptoTransform
            Dim segmentLenght = 16
            ' Each segment adds one 16-byte MD5 digest.
            Dim keyarray(segmentLenght * segments - 1) As Byte
            Dim ClearPass = System.Text.Encoding.ASCII.GetBytes(keystring)
            Dim keySaltUnsec(ClearPass.Length + salt.Length - 1) As Byte


            Array.Copy(ClearPass, keySaltUnsec, ClearPass.Length)
            Array.Copy(salt, 0, keySaltUnsec, ClearPass.Length, salt.Length)

            Dim hash As New MD5CryptoServiceProvider

            'do md5-pbe
            Dim keyMaterialUnsec() As Byte = Nothing
            Dim keyMaterialSecuOld() As Byte = Nothing
            ' Sized for a previous 16-byte digest followed by password and salt, which later
            ' segments hash.
            Dim keyMaterialSecuCurrent(segmentLenght + keySaltUnsec.Length - 1) As Byte

            For outerLoop = 0 To segments - 1
                If outerLoop = 0 Then
                    ' The first segment starts hashing from password plus salt directly.
                    keyMaterialSecuOld = keySaltUnsec
                Else
                    ' Later segments prefix the previous segment's final digest to password plus
                    ' salt.
                    Array.Copy(keyMaterialSecuOld, keyMaterialSecuCurrent, keyMaterialSecuOld.Length)
                    Array.Copy(keySaltUnsec, 0, keyMaterialSecuCurrent, keyMaterialSecuOld.Length, keySaltUnsec.Length)
                    keyMaterialSecuOld = keyMaterialSecuCurrent
                End If

                For innerLoop = 0 To iterationsMd5 - 1 'in rinjndael muss der wert eine 1 sein
                    ' Each round hashes the previous digest, so 20 rounds mean one hash of the
                    ' input and 19 of 16-byte digests.
                    keyMaterialUnsec = hash.ComputeHash(keyMaterialSecuOld)
                    keyMaterialSecuOld = keyMaterialUnsec
                Next

                ' Segment n fills bytes 16n to 16n+15.
                Array.Copy(keyMaterialUnsec, 0, keyarray, outerLoop * segmentLenght, keyMaterialUnsec.Length)
            Next outerLoop

            ' Only the first 16 bytes are used: bytes 0 to 7 become the key, 8 to 15 the IV.
            Array.Copy(keyarray, 0, key, 0, 8)
            Array.Copy(keyarray, 8, iv, 0, 8)

            Return Me.Encryptor
        End Function

    End Class

End Module
