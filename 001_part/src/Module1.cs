/*
 * Holds the shared database connections and connection string, and turns a password into the
 * Base64 ciphertext that logins compare against stored values.
 */
namespace ファイル情報デフラグ
{
    internal static class Module1
    {
        // 接続文字列
        public static System.Data.SqlClient.SqlConnection Cn = new System.Data.SqlClient.SqlConnection();
        public static System.Data.SqlClient.SqlConnection Cn2 = new System.Data.SqlClient.SqlConnection();
        public static string DB_Cnnect;

        // 文字列を暗号化する
        public static string EC_password(string sourceString, string password)
        {
            var rijndael = new System.Security.Cryptography.RijndaelManaged();
            byte[] key, iv;
            // With the default 256-bit key and 128-bit block this asks for 32 key bytes and 16 IV
            // bytes.
            GenerateKeyFromPassword(password, rijndael.KeySize, out key, rijndael.BlockSize, out iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            byte[] strBytes = System.Text.Encoding.UTF8.GetBytes(sourceString);
            System.Security.Cryptography.ICryptoTransform encryptor = rijndael.CreateEncryptor();
            byte[] encBytes = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);
            encryptor.Dispose();

            return System.Convert.ToBase64String(encBytes);
        }

        // パスワードから共有キーと初期化ベクトルを作成する
        private static void GenerateKeyFromPassword(string password, int keySize, out byte[] key, int blockSize, out byte[] iv)
        {
            // The fixed salt and iteration count make the derivation repeat exactly, so equal
            // inputs encrypt equally; the key is read from the stream before the IV, and swapping
            // them would change every stored password.
            byte[] salt = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上");
            var deriveBytes = new System.Security.Cryptography.Rfc2898DeriveBytes(password, salt);
            deriveBytes.IterationCount = 1000;
            key = deriveBytes.GetBytes(keySize / 8);
            iv = deriveBytes.GetBytes(blockSize / 8);
        }
    }
}
