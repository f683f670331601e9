Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Hashing for the licence keys. A key is the hash of its plain text written as lower-case hex:
''' an MD5 key has 32 characters, the four 8-character boxes of the key forms.
''' </summary>
Public Class clsEncryption

    Public Class SimpleHash

        ''' <summary>
        ''' Hash of plainText (UTF-8) with the named algorithm ("MD5", "SHA1", ...), as hex. When
        ''' saltBytes is given it is hashed after the text.
        ''' </summary>
        Public Shared Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal saltBytes() As Byte) As String
            Dim plainTextBytes() As Byte = Encoding.UTF8.GetBytes(plainText)
            If Not saltBytes Is Nothing Then
                plainTextBytes = plainTextBytes.Concat(saltBytes).ToArray
            End If

            Dim hashBytes() As Byte
            Using hash As HashAlgorithm = Security.Cryptography.HashAlgorithm.Create(hashAlgorithm)
                hashBytes = hash.ComputeHash(plainTextBytes)
            End Using

            Dim sbHash As New StringBuilder
            For Each bHash As Byte In hashBytes
                sbHash.Append(bHash.ToString("x2"))
            Next
            Return sbHash.ToString
        End Function

        ''' <summary>
        ''' True when hashValue is the hash of plainText (letters in either case).
        ''' </summary>
        Public Shared Function VerifyHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal hashValue As String) As Boolean
            Return String.Compare(ComputeHash(plainText, hashAlgorithm, Nothing), hashValue, StringComparison.OrdinalIgnoreCase) = 0
        End Function

    End Class

End Class
