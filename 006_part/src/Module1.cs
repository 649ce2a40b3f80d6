/*
 * Holds the connection shared by the setup form and a pair of string encryption helpers.
 * EC_password and DC_password each derive the same key and IV from a password through
 * GenerateKeyFromPassword, so text encrypted under one password decrypts only with that same
 * password. Ciphertext travels as Base64 text.
 */
namespace 初期設定
{
    internal static class Module1
    {
        /// <summary>
        /// One connection object reused by every database handler in Form1; each caller sets
        /// ConnectionString before Open.
        /// </summary>
        public static System.Data.SqlClient.SqlConnection Cn = new System.Data.SqlClient.SqlConnection();

        // 文字列を暗号化する
        public static string EC_password(string sourceString, string password)
        {
            // RijndaelManaged defaults to a 256-bit key and 128-bit block in CBC mode with PKCS7
            // padding, so a 5-byte UTF-8 input pads to one 16-byte block and returns 24 Base64
            // characters.
            var rijndael = new System.Security.Cryptography.RijndaelManaged();
            byte[] key, iv;

            // パスワードから共有キーと初期化ベクトルを作成
            GenerateKeyFromPassword(password, rijndael.KeySize, out key, rijndael.BlockSize, out iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            // 文字列をバイト型配列に変換
            byte[] strBytes = System.Text.Encoding.UTF8.GetBytes(sourceString);

            // 対称暗号化オブジェクトの作成
            System.Security.Cryptography.ICryptoTransform encryptor = rijndael.CreateEncryptor();

            byte[] encBytes = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);

            // 後始末
            encryptor.Dispose();

            // バイト型配列を base64 エンコードして返す
            return System.Convert.ToBase64String(encBytes);
        }

        // 暗号文字列を復号する
        public static string DC_password(string sourceString, string password)
        {
            // Input that is not valid Base64 throws FormatException, and a wrong password usually
            // fails here with a CryptographicException from the padding check.
            var rijndael = new System.Security.Cryptography.RijndaelManaged();
            byte[] key, iv;

            // パスワードから共有キーと初期化ベクトルを作成
            GenerateKeyFromPassword(password, rijndael.KeySize, out key, rijndael.BlockSize, out iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            // 文字列をバイト型配列に変換
            byte[] strBytes = System.Convert.FromBase64String(sourceString);

            // 対称暗号化オブジェクトの作成
            System.Security.Cryptography.ICryptoTransform decryptor = rijndael.CreateDecryptor();

            byte[] decBytes = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);

            // 後始末
            decryptor.Dispose();

            // バイト型配列を文字列に変換して返す
            return System.Text.Encoding.UTF8.GetString(decBytes);
        }

        // パスワードから共有キーと初期化ベクトルを作成する
        private static void GenerateKeyFromPassword(string password, int keySize, out byte[] key, int blockSize, out byte[] iv)
        {
            // パスワードから共有キーと初期化ベクトルを作成
            // saltを決める (1バイト以上。今回は適当に。)
            byte[] salt = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上");

            // Rfc2898DeriveBytesオブジェクトを作成する
            var deriveBytes = new System.Security.Cryptography.Rfc2898DeriveBytes(password, salt);
            // IterationCountプロパティにハッシュ値を計算する回数を設定する
            deriveBytes.IterationCount = 1000;

            // 共有キーと初期化ベクトルを生成する
            key = deriveBytes.GetBytes(keySize / 8);
            // Both arrays come from one PBKDF2 stream with a fixed salt and 1000 iterations: with
            // the defaults, bytes 0 to 31 form the key and bytes 32 to 47 the IV, so a given
            // password always yields the same pair and equal plaintexts encrypt to equal output.
            iv = deriveBytes.GetBytes(blockSize / 8);
        }
    }
}
