Imports System.Security.Cryptography

Module ModCryptography
    'variables
    Private IV() As Byte = {50, 199, 10, 159, 132, 55, 236, 189, 51, 243, 244, 91, 17, 136, 39, 230}

    Public Function GetEncryptTransform(ByVal Password As String) As ICryptoTransform
        'calculate the hash value from the given password
        Dim bytHash() As Byte
        bytHash = System.Text.Encoding.UTF8.GetBytes(GetHash(Password))

        'the encryption key is generated using the hash function and the IV is a constand pre-defined array
        Dim objAlg As New RijndaelManaged
        Return objAlg.CreateEncryptor(bytHash, IV)

    End Function
    Public Function GetDecryptTransform(ByVal Password As String) As ICryptoTransform
        'calculate the hash value from the given password
        Dim bytHash() As Byte
        bytHash = System.Text.Encoding.UTF8.GetBytes(GetHash(Password))

        'the encryption key is generated using the hash function and the IV is a constand pre-defined array
        Dim objAlg As New RijndaelManaged
        Return objAlg.CreateDecryptor(bytHash, IV)
    End Function
    Private Function GetHash(ByVal PlainText As String) As String
        Try : Dim bytValue() As Byte, strHash As String
            Dim bytHash() As Byte
            bytValue = System.Text.Encoding.UTF8.GetBytes(PlainText)
            Dim sha As New MD5CryptoServiceProvider
            bytHash = sha.ComputeHash(bytValue)
            strHash = Replace(BitConverter.ToString(bytHash), "-", "")
            Return strHash
        Catch ex As Exception
            Throw
        End Try
    End Function
End Module
