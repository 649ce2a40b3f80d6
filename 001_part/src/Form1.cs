/*
 * Renumbers the file_no values of m_file_info into a gap-free run starting at 0. On load the form
 * reads a database file path from the current user's registry and opens Module1.Cn and Module1.Cn2
 * on that file through LocalDB. It then shows Form2 modally and, if ReturnDialog is true
 * afterwards, counts the distinct file_no values. The start button walks the numbers in ascending
 * order and renames each one that differs from its target, and the stop button clears TEISHI_Flag
 * to end that loop early. Closing the form closes and disposes both connections.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace ファイル情報デフラグ
{
    public partial class Form1
    {
        /// <summary>
        /// Read once Form2's modal dialog has closed; false disables the start button and skips the
        /// count.
        /// </summary>
        public bool ReturnDialog;
        /// <summary>
        /// Number of distinct file_no values, used as the denominator of the progress label; it
        /// stays 0 if the count is not reached.
        /// </summary>
        public long Max_Kensuu;

        /// <summary>
        /// True while a run may continue; Button1_Click sets it when a run starts and Button2_Click
        /// clears it.
        /// </summary>
        public bool TEISHI_Flag;

        public Form1()
        {
            Load += new System.EventHandler(Form1_Load);
            Closed += new System.EventHandler(Form1_Closed);
            InitializeComponent();
        }

        // フォームがロードされるとき    
        private void Form1_Load(object sender, System.EventArgs e)
        {
            try
            {
                // If the key is missing, regKey is null, and the resulting exception is shown by
                // the catch below and disables the start button.
                var regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\\jalmetra\\ファイル管理システム：ローカル：FTP");
                Module1.DB_Cnnect = (string)regKey.GetValue("SQL_FILE");
                regKey.Close();

                // DBに接続
                Module1.Cn.ConnectionString = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + Module1.DB_Cnnect + ";Integrated Security=True;Connect Timeout=30 ";
                Module1.Cn.Open();
                Module1.Cn2.ConnectionString = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + Module1.DB_Cnnect + ";Integrated Security=True;Connect Timeout=30 ";
                Module1.Cn2.Open();

                //確認フォームの表示
                My.MyProject.Forms.Form2.ShowDialog();

                //戻り確認
                if (!ReturnDialog)
                {
                    //デフラグボタンの使用不可
                    Button1.Enabled = false;
                    return;
                }

                // レコード件数の取得
                var cmd = Module1.Cn.CreateCommand();
                cmd.CommandText = "SELECT COUNT(*) AS CNT  FROM (SELECT distinct file_no FROM m_file_info) AS W_TB ";
                var RS = cmd.ExecuteReader();
                cmd.Dispose();

                Max_Kensuu = 0L;
                while (RS.Read())
                {
                    Max_Kensuu = Convert.ToInt64(RS["CNT"]);
                    Label1.Text = "件数（0/" + Max_Kensuu.ToString() + "）";
                }
                RS.Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show("次のエラーが発生したため入力できません。\r\n" + ex.Message, "ファイル管理システム");
                Button1.Enabled = false;
            }
        }

        //デフラグ開始ボタン
        private void Button1_Click(object sender, System.EventArgs e)
        {
            DialogResult result = MessageBox.Show("ファイルをデフラグしますか？", "管理者用ファイル管理", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (result == DialogResult.Yes)
            {
                // コマンドの作成
                var cmd = Module1.Cn.CreateCommand();
                var cmd2 = Module1.Cn2.CreateCommand();

                // i holds the last number assigned, so starting at -1 makes the first target 0.
                long i = -1L;
                long W_file_no;
                long W_Count = 1L;

                TEISHI_Flag = true;
                try
                {
                    // テーブル内容の取得
                    while (true)
                    {
                        // Each pass re-queries for the smallest file_no above i, so rows already
                        // moved to i or below are not read again. Example: 0, 3, 7 stays 0, then 3
                        // becomes 1, then 7 becomes 2, and the next query finds nothing.
                        cmd.CommandText = "SELECT file_no  FROM m_file_info  WHERE file_no > @file_no ORDER BY file_no ";
                        cmd.Parameters.Clear();
                        cmd.Parameters.AddWithValue("@file_no", i);
                        var RS = cmd.ExecuteReader();
                        cmd.Dispose();

                        if (!RS.Read())
                        {
                            RS.Close();
                            break;
                        }

                        W_file_no = Convert.ToInt64(RS["file_no"]);

                        i++;

                        //ファイル番号を変更
                        if (i != W_file_no)
                        {
                            // RS on Cn is still open here, so the update runs on Cn2. Every row
                            // sharing the old number moves together, which keeps the step count in
                            // line with the distinct count.
                            cmd2.CommandText = "UPDATE  m_file_info SET  file_no = @new_no WHERE file_no = @old_no";
                            cmd2.Parameters.Clear();
                            cmd2.Parameters.AddWithValue("@new_no", i);
                            cmd2.Parameters.AddWithValue("@old_no", W_file_no);
                            cmd2.ExecuteNonQuery();
                            cmd2.Dispose();
                        }

                        // 件数表示
                        Label1.Text = "件数（" + W_Count.ToString() + "/" + Max_Kensuu.ToString() + "）";
                        // DoEvents
                        System.Windows.Forms.Application.DoEvents();

                        // DoEvents above lets a Button2 click run during the loop. The flag is
                        // checked only after the current number is renamed, so a stop leaves 0 to
                        // i assigned and the rest untouched.
                        W_Count++;

                        //停止ボタン Flag確認
                        if (!TEISHI_Flag)
                        {
                            RS.Close();
                            break;
                        }

                        RS.Close();
                    }

                    // A stopped run and a finished one both disable the start button; an exception
                    // skips this, leaving it enabled.
                    if (!TEISHI_Flag)
                    {
                        // 停止ボタンが押されたら
                        MessageBox.Show("デフラグが中止されました。", "ファイル管理システム");
                    }
                    else
                    {
                        // デフラグ完了
                        MessageBox.Show("デフラグが終了しました。", "ファイル管理システム");
                    }

                    //デフラグボタン使用不可
                    Button1.Enabled = false;
                }
                catch (Exception ex)
                {
                    MessageBox.Show("次のエラーが発生したため入力できません。\r\n" + ex.Message, "ファイル管理システム");
                }
            }
        }

        //停止ボタン
        private void Button2_Click(object sender, System.EventArgs e)
        {
            // Takes effect only while Button1_Click's loop is pumping messages through DoEvents.
            TEISHI_Flag = false;
        }

        // フォームが閉じられるとき
        private void Form1_Closed(object sender, System.EventArgs e)
        {
            // Closes the two connections opened in Form1_Load.
            Module1.Cn.Close();
            Module1.Cn.Dispose();
            Module1.Cn2.Close();
            Module1.Cn2.Dispose();
        }
    }
}
