Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Module Module1
    ''' <summary>
    ''' One connection serves both forms; it is opened in Form1_Load and closed in Form1_Closed.
    ''' </summary>
    Public Cn As New SqlConnection
    Public DB_Cnnect As String       'データベースへの接続文字列（ファイルの場所）
    Public DB_Password As String    'データベースのパスワード

    ''' <summary>
    ''' Rijndael defaults apply: a 256-bit key, a 128-bit block, CBC mode and PKCS7 padding. For
    ''' example, 3 input bytes pad to one 16-byte block, giving 24 Base64 characters. Key and IV
    ''' both come from the password, so the output is deterministic.
    ''' </summary>
    Public Function EC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim inputData As Byte() = Encoding.UTF8.GetBytes(sourceString)

        Dim rijndael As New RijndaelManaged()
        ' These are placeholder arrays; GenerateKeyFromPassword replaces both through ByRef.
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()

        Dim encryptedData As Byte() = encryptor.TransformFinalBlock(inputData, 0, inputData.Length)

        encryptor.Dispose()

        Return Convert.ToBase64String(encryptedData)


    End Function

    ''' <summary>
    ''' Reverses EC_password and needs the same password to derive the same key and IV.
    ''' </summary>
    Public Function DC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim rijndael As New RijndaelManaged()
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        Dim inputData As Byte() = Convert.FromBase64String(sourceString)

        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()

        Dim decryptedData As Byte() = decryptor.TransformFinalBlock(inputData, 0, inputData.Length)

        decryptor.Dispose()

        Return Encoding.UTF8.GetString(decryptedData)

    End Function

    'パスワードから共通鍵を生成する関数
    'keySizeとblockSizeはビットで指定する
    Private Sub GenerateKeyFromPassword(ByVal password As String, ByVal keySize As Integer, ByRef key As Byte(), ByVal blockSize As Integer, ByRef iv As Byte())

        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        ' Uses PBKDF2 with a fixed salt and 1000 iterations, so a given password always yields the
        ' same byte stream.
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)

        deriveBytes.IterationCount = 1000


        ' 256 \ 8 gives 32 key bytes, and the IV takes the next 16 bytes of the same stream.
        ' Changing the call order or the iteration count would make existing stored values
        ' undecryptable.
        key = deriveBytes.GetBytes(keySize \ 8)


        iv = deriveBytes.GetBytes(blockSize \ 8)

    End Sub

End Module
