/*
 * Admin login dialog: looks up a user by name and encrypted password among members of group ZZZ
 * with u_check 0, reports the outcome to Form1 through ReturnDialog, and hides itself on success,
 * on cancel, or on the third failure since it loaded.
 */
using System;
using System.Windows.Forms;

namespace ファイル情報デフラグ
{
    // 管理者ログイン認証
    public partial class Form2 : Form
    {
        // Counts failed logins since this dialog was loaded.
        private int login_sw;

        public Form2()
        {
            // Load is hooked before the controls are built; Form2_Load then clears both boxes and
            // the failure count.
            Load += new EventHandler(Form2_Load);
            InitializeComponent();
        }

        // キャンセル
        private void Button2_Click(object sender, EventArgs e)
        {
            My.MyProject.Forms.Form1.ReturnDialog = false;
            Hide();
        }

        // ログイン
        private void Button1_Click(object sender, EventArgs e)
        {
            string strSql = "Select * FROM m_user ";
            strSql = strSql + " INNER JOIN tbl_group ON m_user.user_no = tbl_group.user_no ";
            strSql = strSql + " WHERE u_check = 0 AND group_no = 'ZZZ' ";
            strSql = strSql + " AND login_name = @login_name ";
            strSql = strSql + " AND login_password = @login_password ";

            var cmd = Module1.Cn.CreateCommand();
            cmd.CommandText = strSql;
            cmd.Parameters.AddWithValue("@login_name", TextBox1.Text);
            // The typed password is encrypted with the same key as the stored ones and compared as
            // ciphertext, which works because EC_password gives the same output for the same
            // input.
            cmd.Parameters.AddWithValue("@login_password", Module1.EC_password(TextBox2.Text, "a1b2c3d4e5f6g7"));
            var result = cmd.ExecuteReader();
            cmd.Dispose();
            // No row means a wrong name or password, a user outside ZZZ, or a nonzero u_check.
            if (!result.Read())
            {
                result.Close();
                My.MyProject.Forms.Form1.ReturnDialog = false;
                MessageBox.Show("管理者ユーザでは、ありません。\r\nユーザ名・パスワードが違います。", "ログイン認証");
                login_sw = login_sw + 1;
                if (login_sw == 3)
                {
                    Hide();
                }
            }
            else
            {
                My.MyProject.Forms.Form1.ReturnDialog = true;
                result.Close();
                Hide();
            }
        }

        // ロード
        private void Form2_Load(object sender, EventArgs e)
        {
            TextBox1.Text = "";
            TextBox2.Text = "";
            login_sw = 0;
            My.MyProject.Forms.Form1.ReturnDialog = false;
        }
    }
}
