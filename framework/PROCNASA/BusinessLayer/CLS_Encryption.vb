Imports System.Security.Cryptography

Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Encryption of values that the suite stores (passwords of its settings): AES-256, Base64 text.
    ''' </summary>
    Public Class CLS_Encryption

        ''' <summary>
        ''' Every call derives the same 32-byte key and then the next 16 bytes as the IV from one
        ''' fixed password, salt and 1000 iterations. Anything stored earlier decrypts only while
        ''' the order and these counts stay the same.
        ''' </summary>
        Private Shared Function CreateAes() As Aes
            Dim Algorithm As Aes = Aes.Create()
            Using Key As New Rfc2898DeriveBytes("LORVAVEX.PROCNASA", System.Text.Encoding.ASCII.GetBytes("PROCNASA.Encryption"), 1000)
                Algorithm.Key = Key.GetBytes(32)
                Algorithm.IV = Key.GetBytes(16)
            End Using
            Return Algorithm
        End Function

        ''' <summary>
        ''' Nothing is encrypted as an empty string. The same text always gives the same Base64
        ''' result.
        ''' </summary>
        Public Shared Function Encrypt(ByVal Value As String) As String
            Using Algorithm As Aes = CreateAes(), Encryptor As ICryptoTransform = Algorithm.CreateEncryptor()
                Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(If(Value, String.Empty))
                Return Convert.ToBase64String(Encryptor.TransformFinalBlock(Data, 0, Data.Length))
            End Using
        End Function

        ''' <summary>
        ''' Nothing or an empty value gives an empty string without decrypting; text that isn't
        ''' Base64 throws FormatException.
        ''' </summary>
        Public Shared Function Decrypt(ByVal Value As String) As String
            If String.IsNullOrEmpty(Value) Then Return String.Empty
            Using Algorithm As Aes = CreateAes(), Decryptor As ICryptoTransform = Algorithm.CreateDecryptor()
                Dim Data As Byte() = Convert.FromBase64String(Value)
                Return System.Text.Encoding.UTF8.GetString(Decryptor.TransformFinalBlock(Data, 0, Data.Length))
            End Using
        End Function

        ''' <summary>
        ''' Same result as Decrypt.
        ''' </summary>
        Public Shared Function AES256_Decrypt(ByVal Value As String) As String
            Return Decrypt(Value)
        End Function

    End Class

End Namespace
