Imports System
Imports System.Text
Imports System.Security.Cryptography

Public Class SimpleHash

    Public Shared Function ComputeHash(ByVal plainText As String,
                                             ByVal hashAlgorithm As String,
                                             ByVal saltBytes As Byte()
                                            ) As String
        ' If salt is not specified, generate it on the fly.
        If (saltBytes Is Nothing) Then

            ' Define min and max salt sizes.
            Dim minSaltSize = 32
            Dim maxSaltSize = 32

            ' Generate a random number for the size of the salt.
            Dim random = New Random()
            Dim saltSize = random.Next(minSaltSize, maxSaltSize)

            ' Allocate a byte array, which will hold the salt.
            saltBytes = New Byte(saltSize - 1) {}

            ' Initialize a random number generator.
            Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()

            ' Fill the salt with cryptographically strong byte values.
            rng.GetNonZeroBytes(saltBytes)
        End If

        ' Convert plain text into a byte array.
        Dim plainTextBytes = Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold plain text and salt.
        Dim plainTextWithSaltBytes = New Byte(plainTextBytes.Length + saltBytes.Length - 1) {}

        ' Copy plain text bytes into resulting array.

        Dim ctr As Integer
        For ctr = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(ctr) = plainTextBytes(ctr)
        Next

        ' Append salt bytes to the resulting array.
        For ctr = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainTextBytes.Length + ctr) = saltBytes(ctr)
        Next

        Dim hash As HashAlgorithm

        If hashAlgorithm Is Nothing Then
            hashAlgorithm = ""
        End If

        ' Initialize appropriate hashing algorithm class.
        Select Case hashAlgorithm.ToUpper()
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

        ' Compute hash value of our plain text with appended salt.
        Dim hashBytes = hash.ComputeHash(plainTextWithSaltBytes)

        ' Create array which will hold hash and original salt bytes.
        Dim hashWithSaltBytes = New Byte(hashBytes.Length + saltBytes.Length - 1) {}

        ' Copy hash bytes into resulting array.
        For ctr = 0 To hashBytes.Length - 1
            hashWithSaltBytes(ctr) = hashBytes(ctr)
        Next

        ' Append salt bytes to the result.
        For ctr = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + ctr) = saltBytes(ctr)
        Next

        ' Convert result into a base64-encoded string.

        Dim hashValue = Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.
        Return hashValue
    End Function


    Public Shared Function VerifyHash(ByVal plainText As String,
                                            ByVal hashAlgorithm As String,
                                            ByVal hashValue As String
                                            ) As Boolean
        Try
            ' Convert base64-encoded hash value into a byte array.
            Dim hashWithSaltBytes = Convert.FromBase64String(hashValue)

            Dim hashSizeInBits As Integer, hashSizeInBytes As Integer

            If hashAlgorithm Is Nothing Then
                hashAlgorithm = ""
            End If

            ' Make sure that hashing algorithm name is specified.
            Select Case hashAlgorithm.ToUpper()
                Case "SHA1"
                    hashSizeInBits = 160
                Case "SHA256"
                    hashSizeInBits = 256
                Case "SHA384"
                    hashSizeInBits = 384
                Case "SHA512"
                    hashSizeInBits = 512
                Case Else
                    hashSizeInBits = 128
            End Select

            ' Convert size of hash from bits to bytes.
            hashSizeInBytes = hashSizeInBits / 8

            ' Make sure that the specified hash value is long enough.
            If hashWithSaltBytes.Length < hashSizeInBytes Then
                Return False
            End If

            ' Allocate array to hold original salt bytes retrieved from hash.
            Dim saltBytes = New Byte(hashWithSaltBytes.Length - hashSizeInBytes - 1) {}


            Dim ctr As Integer

            ' Copy salt from the end of the hash to the new array.
            For ctr = 0 To saltBytes.Length - 1
                saltBytes(ctr) = hashWithSaltBytes(hashSizeInBytes + ctr)
            Next

            ' Compute a new hash string.
            Dim expectedHashString As String = SimpleHash.ComputeHash(plainText, hashAlgorithm, saltBytes)

            ' If the computed hash matches the specified hash,
            ' the plain text value must be correct.
            Return (hashValue = expectedHashString)
        Catch ex As Exception
            Return False
            'Errore di decodifica base64
        End Try
    End Function

End Class
