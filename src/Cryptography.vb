REM A cryptography class to help keep user stuff safe

Imports System.Security.Cryptography

#Region "Global Utility Class"

''' <summary>
''' Encryption and decryption share the encryptor, decryptor and encoding fields, which only PrepKey
''' sets, so each of them calls PrepKey before using those fields.
''' </summary>
Public Class SelvinixCryptography

    ' encoding
    Private enc As System.Text.UTF8Encoding
    ' encryptor
    Private encryptor As ICryptoTransform
    ' decryptor
    Private decryptor As ICryptoTransform
    ' 256-bit AES KEY data (placeholder)
    Private KEY_256() As Byte = New Byte(31) {}
    ' 128-bit IV data (placeholder)
    Private IV_128() As Byte = New Byte(15) {}

    ''' <summary>
    ''' Returns the Base64 text of the AES-CBC ciphertext in an Object. Null or empty input and any
    ''' exception, including one from PrepKey, all give an empty string.
    ''' </summary>
    Public Function EncryptStr(ByVal strItem As String, Optional ByVal strKey As String = "PLACEHOLDER.IV16") As Object

        Dim r As String = String.Empty

        Try
            If Not String.IsNullOrEmpty(strItem) Then
                ' prep KEY
                PrepKey(strKey)
                Dim msE As New IO.MemoryStream
                ' doing encryption
                Dim csE As New CryptoStream(msE, encryptor, CryptoStreamMode.Write)
                Dim itemBytes As Byte() = enc.GetBytes(strItem)
                csE.Write(itemBytes, 0, itemBytes.Length)
                ' Writes the last padded block, which would otherwise be missing from the output.
                ' With the default PKCS7 padding, 5 input bytes become 16 cipher bytes, or 24
                ' Base64 characters.
                csE.FlushFinalBlock()
                r = Convert.ToBase64String(msE.ToArray)
                msE.Close()
                csE.Close()
            End If
        Catch ex As Exception
            r = "" ' return empty string on error
        End Try

        Return r

    End Function

    ''' <summary>
    ''' PrepKey runs outside the Try here, so an exception from it reaches the caller instead of
    ''' becoming an empty string.
    ''' </summary>
    Public Function DecryptStr(ByVal strItem As String, Optional ByVal strKey As String = "PLACEHOLDER.IV16") As Object

        Dim r As String = String.Empty

        If Not String.IsNullOrEmpty(strItem) Then

            ' prep KEY
            PrepKey(strKey)

            Try
                Dim enBytes As Byte() = Convert.FromBase64String(strItem)
                Dim msD As New IO.MemoryStream(enBytes)
                ' decypt data
                Dim csD As New CryptoStream(msD, decryptor, CryptoStreamMode.Read)
                ' The upper bound gives enBytes.Length + 1 slots. Plaintext is never longer than
                ' the ciphertext, so 16 cipher bytes fill at most 15 of 17 slots.
                Dim data2(enBytes.Length) As Byte
                ' A read may return part of the data, so it goes on until nothing is left.
                Dim outD As Integer = 0
                Dim readD As Integer
                Do
                    readD = csD.Read(data2, outD, data2.Length - outD)
                    outD += readD
                Loop While readD > 0
                msD.Close()
                csD.Close()
                ' Only the first outD bytes hold decrypted data, and the rest of the buffer is
                ' ignored.
                r = enc.GetString(data2, 0, outD)
            Catch ex As Exception
                r = String.Empty ' return empty string on error
            End Try
        End If
        Return r
    End Function

    ''' <summary>
    ''' The IV comes from the UTF-8 bytes of strKey. CreateEncryptor throws unless they match the
    ''' 16-byte block size.
    ''' </summary>
    Public Sub PrepKey(ByVal strKey As String)
        ' get KEY and IV
        KEY_256 = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER.KEY.FOR.AES.256.BITS")
        IV_128 = System.Text.Encoding.UTF8.GetBytes(strKey)

        ' create RijndaelManaged class
        Dim aesAlg As New RijndaelManaged With {.Mode = CipherMode.CBC}
        enc = New System.Text.UTF8Encoding
        ' create ecnryptor
        encryptor = aesAlg.CreateEncryptor(KEY_256, IV_128)
        decryptor = aesAlg.CreateDecryptor(KEY_256, IV_128)
    End Sub

    ''' <summary>
    ''' This only encodes to Base64 and does not encrypt.
    ''' </summary>
    Public Function ConvertStrToBase64(ByVal str As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(str))
    End Function

    Public Function ConvertBase64toStr(ByVal str64 As String) As String
        ' Text that is not valid Base64 throws a FormatException.
        Dim todecodeByte As Byte() = Convert.FromBase64String(str64)
        Return System.Text.Encoding.UTF8.GetString(todecodeByte)
    End Function

End Class

Public Class ErrorVar
    Private mVariableValue As Integer

    Event VariableChanged(ByVal mvalue As Integer)

    Public Property Variable() As Integer

        Get
            Variable = mVariableValue
        End Get

        Set(ByVal value As Integer)
            mVariableValue = value
            ' The event is raised on every assignment, even when the value is unchanged. It fires
            ' after the store, so handlers see the new value.
            RaiseEvent VariableChanged(mVariableValue)
        End Set

    End Property

End Class

#End Region
