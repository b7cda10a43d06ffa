Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Turns a string into a hash written as hex characters.
''' </summary>
Public Class SimpleHash

    ''' <summary>
    ''' Compute hash for string Using the supplied hash algorithm
    ''' </summary>
    ''' <paramname="plainText">The plaintext string to hash</param>
    ''' <paramname="hashAlgorithm">The name of the hash algorithm. Supports MD5, SHA1, SHA256, SHA384, and SHA512 (default Is MD5)
    '''</param>
    ''' <returns>The hash value as a string of Hex characters</returns>
    Public Shared Function ComputeHash( _
    ByVal plainText As String, _
    ByVal hashAlgorithm As String _
    ) As String

        ' Convert plain text into a byte array.
        Dim plainTextBytes() As Byte = Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold the plain text.
        Dim plainTextWithBytes(plainTextBytes.Length - 1) As Byte

        ' Copy text bytes into array for hashing
        Dim n As Int32
        ' The copy is byte for byte, so the input hashed is exactly the UTF-8 encoding of
        ' plainText. A Nothing plainText fails earlier, in GetBytes.
        For n = 0 To plainTextBytes.Length - 1
            plainTextWithBytes(n) = plainTextBytes(n)
        Next

        ' Compute hash value of our plain text.
        If hashAlgorithm Is Nothing Then hashAlgorithm = ""
        Dim hash As HashAlgorithm
        ' The match ignores case, so "sha256" selects SHA256. Nothing, empty or any unknown name
        ' falls to MD5.
        Select Case hashAlgorithm.ToUpper
            Case "SHA1"
                hash = New SHA1Managed()

            Case "SHA256"
                hash = New SHA256Managed()

            Case "SHA384"
                hash = New SHA384Managed()

            Case "SHA512"
                hash = New SHA512Managed()

            Case Else
                hash = New MD5CryptoServiceProvider()
        End Select

        ' Digest lengths are MD5 16 bytes, SHA1 20, SHA256 32, SHA384 48 and SHA512 64.
        Dim hashBytes() As Byte = hash.ComputeHash(plainTextWithBytes)
        Dim hashBytesFolded(hashBytes.Length - 1) As Byte

        For n = 0 To hashBytes.Length - 1
            hashBytesFolded(n) = hashBytes(n)
        Next

        ' Convert result into a string of hex characters
        Dim output As String = ""
        Dim i As Int32
        For i = 0 To UBound(hashBytes)
            ' Hex writes upper case letters.
            output += Hex(hashBytes(i))
        Next

        Return output

    End Function

    ''' <summary>
    ''' helper function to convert a string to ascii byte array
    ''' </summary>
    ''' <paramname="str">string to convert</param>
    ''' <returns>ascii byte array</returns>
    Public Shared Function StrToByteArray(ByVal str As String) As Byte()
        ' ASCIIEncoding turns any character above 127 into "?" (63), so different non-ASCII
        ' strings can give the same bytes. An empty string gives an empty array.
        Dim encoding As New ASCIIEncoding()
        Return encoding.GetBytes(str)
    End Function

End Class
