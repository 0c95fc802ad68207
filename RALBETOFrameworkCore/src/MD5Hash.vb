Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class MD5Hash
    ''' <summary>
    ''' Reads the whole file into memory before hashing.
    ''' </summary>
    Public Shared Function GetMd5Hash(ByVal filePath As String) As String
        Using hasher As MD5 = MD5.Create()
            ' Read the file and compute the hash.
            Dim data = hasher.ComputeHash(File.ReadAllBytes(filePath))


            ' Create a new Stringbuilder to collect the bytes
            ' and create a string.
            Dim sBuilder As StringBuilder = New StringBuilder()

            ' Loop through each byte of the hashed data 
            ' and format each one as a hexadecimal string.
            For Each character In data
                ' Each byte becomes two lowercase hex digits, so an MD5 hash is 32 characters.
                sBuilder.Append(character.ToString("x2"))
            Next character

            ' Return the hexadecimal string.
            Return sBuilder.ToString()
        End Using
    End Function

    ' Verify a hash against another hash.
    Public Shared Function VerifyMd5Hash(ByVal hash1 As String, ByVal hash2 As String) As Boolean

        ' Create a StringComparer an comare the hashes.
        If StringComparer.OrdinalIgnoreCase.Compare(hash1, hash2) <> 0 Then
            ' Case is ignored, so the lowercase output of GetMd5Hash matches uppercase hashes.
            Return False
        End If
        Return True

    End Function
End Class
