Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Reflection


Module Module1

    '接続文字列
    Public Cn As New SqlClient.SqlConnection
    Public DB_Cnnect As String
    Public DB_Password As String

    Public FTP_URL As String
    Public FTP_USER As String
    Public FTP_PASSWORD As String



    ''' <summary>
    ''' Encrypts with the RijndaelManaged defaults (256-bit key, 128-bit block, CBC, PKCS7) and
    ''' returns Base64. Key and IV come only from the password and a fixed salt, so equal inputs
    ''' always give equal output, which the login query relies on. Example: a 5-byte UTF-8 text pads
    ''' to one 16-byte block, giving 24 Base64 characters.
    ''' </summary>
    Function EC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim rijndael As RijndaelManaged = New RijndaelManaged()
        ' One-byte placeholders; GenerateKeyFromPassword replaces both through ByRef.
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}

        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        Dim strBytes As Byte() = Encoding.UTF8.GetBytes(sourceString)
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
        encryptor.Dispose()

        Return Convert.ToBase64String(encBytes)
    End Function

    ''' <summary>
    ''' Inverse of EC_password: Base64-decodes, then decrypts with the same derived key and IV; text
    ''' that is not Base64 throws FormatException.
    ''' </summary>
    Function DC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim rijndael As RijndaelManaged = New RijndaelManaged()
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}

        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        Dim strBytes As Byte() = Convert.FromBase64String(sourceString)
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()
        Dim decBytes As Byte() = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
        decryptor.Dispose()

        Return Encoding.UTF8.GetString(decBytes)

    End Function

    Private Sub GenerateKeyFromPassword(ByVal password As String, _
                                        ByVal keySize As Integer, _
                                        ByRef key As Byte(), _
                                        ByVal blockSize As Integer, _
                                        ByRef iv As Byte())

        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        Dim pdb As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(password, salt)
        ' PBKDF2 (HMAC-SHA1) with a fixed salt; the count is set before any GetBytes call so both
        ' key and IV are derived with 1000 rounds.
        pdb.IterationCount = 1000

        'Key,IVを返す
        key = pdb.GetBytes(keySize \ 8)
        ' Successive GetBytes calls continue one stream: with default sizes the key is bytes 0-31
        ' (256\8) and the IV is bytes 32-47, so swapping these two lines changes both values.
        iv = pdb.GetBytes(blockSize \ 8)
    End Sub
End Module
