/*
 * Walks an administrator through first-time setup of a local database file and a storage folder,
 * enabling each button only after the step before it succeeds. A chosen .mdf path is tested
 * against SQL Server LocalDB, saved to the current user's registry, then used to upsert an admin
 * user, an admin group and the link between them. A chosen folder is checked for existence and its
 * path is saved under the same registry key. All database handlers share the single connection in
 * Module1.Cn, rebuilding its connection string from TextBox1 before opening and closing and
 * disposing it after each click.
 */
using System.Windows.Forms;
using Microsoft.Win32;

namespace 初期設定
{
    public partial class Form1 : Form
    {
        /// <summary>
        /// Load and Closed are hooked before InitializeComponent builds the controls; Load only
        /// fires when the form is first shown, so every control exists by the time Form1_Load
        /// touches it.
        /// </summary>
        public Form1()
        {
            Load += new System.EventHandler(Form1_Load);
            Closed += new System.EventHandler(Form1_Closed);
            InitializeComponent();
        }

        /// <summary>
        /// Picking a database file disables every later database step, so the chain of test,
        /// register and admin rows must restart from the connection test with the new path.
        /// </summary>
        private void Button1_Click(object sender, System.EventArgs e)
        {
            Button2.Enabled = false;
            Button3.Enabled = false;
            Button4.Enabled = false;
            Button5.Enabled = false;
            Button6.Enabled = false;
            var sts = OpenFileDialog1.ShowDialog();
            var Ret = OpenFileDialog1.FileName;
            // On OK only the connection test is re-enabled; a cancelled dialog clears the path and
            // leaves all database steps disabled.
            if (sts == DialogResult.OK)
            {
                TextBox1.Text = Ret;
                Button2.Enabled = true;
            }
            else
            {
                TextBox1.Text = "";
            }
        }

        /// <summary>
        /// Starts with every step button disabled, then restores the saved database file and folder
        /// from the current user's registry key if that key exists. A saved setup re-enables only
        /// the two test buttons, so registering again still needs a passing test. If one value is
        /// missing, GetValue returns null and that text box ends up empty, yet both test buttons
        /// are still enabled.
        /// </summary>
        private void Form1_Load(object sender, System.EventArgs e)
        {
            Button2.Enabled = false;
            Button3.Enabled = false;
            Button4.Enabled = false;
            Button5.Enabled = false;
            Button6.Enabled = false;
            Button8.Enabled = false;
            Button9.Enabled = false;
            RegistryKey regKey = Registry.CurrentUser.OpenSubKey(@"software\jalmetra\ファイル管理システム：ローカル");
            if (regKey != null)
            {
                TextBox1.Text = (string)regKey.GetValue("SQL_FILE");
                TextBox2.Text = (string)regKey.GetValue("FOLDER");
                Button2.Enabled = true;
                Button8.Enabled = true;
                regKey.Close();
            }
        }

        /// <summary>
        /// Tests the path in TextBox1 by attaching it through LocalDB with Windows authentication
        /// and a 30-second timeout. Success unlocks Button3; failure shows the exception message
        /// and locks Button3 again. The finally block closes and disposes the shared connection
        /// either way, so nothing stays open between clicks.
        /// </summary>
        private void Button2_Click(object sender, System.EventArgs e)
        {
            string ConnectStr;
            ConnectStr = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + TextBox1.Text + ";Integrated Security=True;Connect Timeout=30 ";
            Module1.Cn.ConnectionString = ConnectStr;
            try
            {
                Module1.Cn.Open();
                MessageBox.Show("データベース に接続されました");
                Button3.Enabled = true;
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("次のエラーが発生したためデータベースに接続できません。" + "\r\n" + ex.Message, "データベース接続");
                Button3.Enabled = false;
            }
            finally
            {
                if (Module1.Cn != null)
                {
                    Module1.Cn.Close();
                    Module1.Cn.Dispose();
                }
            }
        }

        /// <summary>
        /// Repeats the connection test before writing, so the registry only receives a path that
        /// opened at this moment. CreateSubKey opens the key or creates it if missing, and SQL_FILE
        /// is overwritten. Only after that are the three admin-data buttons enabled.
        /// </summary>
        private void Button3_Click(object sender, System.EventArgs e)
        {
            string ConnectStr;
            ConnectStr = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + TextBox1.Text + ";Integrated Security=True;Connect Timeout=30 ";
            Module1.Cn.ConnectionString = ConnectStr;
            try
            {
                Module1.Cn.Open();
                MessageBox.Show("データベース に接続されました" + "\r\n" + "データベース情報を登録");
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(@"software\jalmetra\ファイル管理システム：ローカル");
                regKey.SetValue("SQL_FILE", TextBox1.Text);
                regKey.Close();
                Button4.Enabled = true;
                Button5.Enabled = true;
                Button6.Enabled = true;
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("次のエラーが発生したためデータベースに接続できません。" + "\r\n" + ex.Message, "データベース接続");
            }
            finally
            {
                if (Module1.Cn != null)
                {
                    Module1.Cn.Close();
                    Module1.Cn.Dispose();
                }
            }
        }

        /// <summary>
        /// Releases the shared connection when the form closes; Close on an already closed
        /// connection does nothing, so this also runs cleanly after the click handlers have closed
        /// it.
        /// </summary>
        private void Form1_Closed(object sender, System.EventArgs e)
        {
            Module1.Cn.Close();
            Module1.Cn.Dispose();
        }

        /// <summary>
        /// Upserts the fixed administrator row keyed by user_no 'ZZZZZZZZZZ': an existing row has
        /// its name, note, login name, login_password and u_check reset to the literal values,
        /// otherwise a row with the same values is inserted, so clicking again leaves one row.
        /// </summary>
        private void Button4_Click(object sender, System.EventArgs e)
        {
            string ConnectStr;
            ConnectStr = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + TextBox1.Text + ";Integrated Security=True;Connect Timeout=30 ";
            Module1.Cn.ConnectionString = ConnectStr;
            try
            {
                Module1.Cn.Open();
                var command = Module1.Cn.CreateCommand();
                command.CommandText = "Select * FROM m_user WHERE user_no ='ZZZZZZZZZZ'";
                var dr = command.ExecuteReader();
                // The reader is closed in both branches before ExecuteNonQuery, because a
                // connection without multiple active result sets cannot run another command while
                // a reader is still open on it.
                if (dr.Read())
                {
                    dr.Close();
                    command.CommandText = "UPDATE  m_user SET  user_name = N'管理者', bikou =     N'管理者', login_name = 'admin', login_password = 'OiMCU4DsjMUWAFBjkjQFrw==', u_check = 0  WHERE user_no = 'ZZZZZZZZZZ'";
                    command.ExecuteNonQuery();
                }
                else
                {
                    dr.Close();
                    command = Module1.Cn.CreateCommand();
                    command.CommandText = "INSERT INTO m_user (user_no,user_name,bikou,login_name,login_password,u_check)  VALUES ( 'ZZZZZZZZZZ',N'管理者',N'管理者', 'admin', 'OiMCU4DsjMUWAFBjkjQFrw==',0)";
                    command.ExecuteNonQuery();
                }

                command.Dispose();
                dr.Close();
                MessageBox.Show("管理者情報を登録");
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("次のエラーが発生したためDBに接続できません。" + "\r\n" + ex.Message, "DB接続");
            }
            finally
            {
                if (Module1.Cn != null)
                {
                    Module1.Cn.Close();
                    Module1.Cn.Dispose();
                }
            }
        }

        /// <summary>
        /// Same upsert for the administrator group 'ZZZ' in m_group: an existing row has its name
        /// reset, otherwise the row is inserted, so repeated clicks never add a second row.
        /// </summary>
        private void Button5_Click(object sender, System.EventArgs e)
        {
            string ConnectStr;
            ConnectStr = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + TextBox1.Text + ";Integrated Security=True;Connect Timeout=30 ";
            Module1.Cn.ConnectionString = ConnectStr;
            try
            {
                Module1.Cn.Open();
                var command = Module1.Cn.CreateCommand();
                command.CommandText = "SELECT * FROM m_group WHERE group_no ='ZZZ'";
                var dr = command.ExecuteReader();
                if (dr.Read())
                {
                    dr.Close();
                    command.CommandText = "UPDATE  m_group SET group_name = N'管理者' WHERE group_no = 'ZZZ'";
                    command.ExecuteNonQuery();
                }
                else
                {
                    dr.Close();
                    command.CommandText = "INSERT INTO m_group (group_no,group_name) VALUES ('ZZZ', N'管理者')";
                    command.ExecuteNonQuery();
                }

                command.Dispose();
                dr.Close();
                MessageBox.Show("管理者用グループを登録");
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("次のエラーが発生したためDBに接続できません。" + "\r\n" + ex.Message, "DB接続");
            }
            finally
            {
                if (Module1.Cn != null)
                {
                    Module1.Cn.Close();
                    Module1.Cn.Dispose();
                }
            }
        }

        /// <summary>
        /// Links user 'ZZZZZZZZZZ' to group 'ZZZ' in tbl_group only when that pair is absent; an
        /// existing link is left untouched, so repeated clicks never add a duplicate row. Nothing
        /// here checks that the rows written by Button4 and Button5 exist.
        /// </summary>
        private void Button6_Click(object sender, System.EventArgs e)
        {
            string ConnectStr;
            ConnectStr = "Data Source=(LocalDB)\\MSSQLLocalDB;AttachDbFilename=" + TextBox1.Text + ";Integrated Security=True;Connect Timeout=30 ";
            Module1.Cn.ConnectionString = ConnectStr;
            try
            {
                Module1.Cn.Open();
                var command = Module1.Cn.CreateCommand();
                command.CommandText = "SELECT * FROM tbl_group WHERE group_no ='ZZZ' AND user_no = 'ZZZZZZZZZZ'";
                var dr = command.ExecuteReader();
                if (dr.Read())
                {
                    dr.Close();
                }
                else
                {
                    dr.Close();
                    command.CommandText = "INSERT INTO tbl_group(group_no,user_no) VALUES ('ZZZ','ZZZZZZZZZZ')";
                    command.ExecuteNonQuery();
                }

                command.Dispose();
                dr.Close();
                MessageBox.Show("管理者を管理者用グループに登録");
            }
            catch (System.Exception ex)
            {
                MessageBox.Show("次のエラーが発生したためDBに接続できません。" + "\r\n" + ex.Message, "DB接続");
            }
            finally
            {
                if (Module1.Cn != null)
                {
                    Module1.Cn.Close();
                    Module1.Cn.Dispose();
                }
            }
        }

        /// <summary>
        /// Rechecks at click time that the folder exists before saving it as FOLDER under the same
        /// registry key as SQL_FILE; a missing folder shows an error and writes nothing.
        /// </summary>
        private void Button9_Click(object sender, System.EventArgs e)
        {
            if (System.IO.Directory.Exists(TextBox2.Text))
            {
                MessageBox.Show("フォルダが確認されました" + "\r\n" + "ファイル保管庫を登録");
                RegistryKey regKey = Registry.CurrentUser.CreateSubKey(@"software\jalmetra\ファイル管理システム：ローカル");
                regKey.SetValue("FOLDER", TextBox2.Text);
                regKey.Close();
                Button9.Enabled = true;
                return;
            }

            MessageBox.Show("エラーが発生したため登録できません。", "ファイル保管庫登録");
        }

        /// <summary>
        /// Success enables Button9; on failure Button9 keeps whatever state it had, which is
        /// disabled after Button7 or Form1_Load.
        /// </summary>
        private void Button8_Click(object sender, System.EventArgs e)
        {
            if (System.IO.Directory.Exists(TextBox2.Text))
            {
                MessageBox.Show("フォルダが確認されました");
                Button9.Enabled = true;
                return;
            }

            MessageBox.Show("エラーが発生したため登録できません。", "ファイル保管庫登録");
        }

        /// <summary>
        /// Choosing a folder resets the folder chain: Button8 and Button9 are disabled, only
        /// Button8 comes back on OK, and cancelling clears the path. The new-folder button is
        /// hidden, so only existing folders can be picked.
        /// </summary>
        private void Button7_Click(object sender, System.EventArgs e)
        {
            Button8.Enabled = false;
            Button9.Enabled = false;
            FolderBrowserDialog1.Description = "フォルダを選択してください。";
            FolderBrowserDialog1.ShowNewFolderButton = false;
            if (FolderBrowserDialog1.ShowDialog() == DialogResult.OK)
            {
                TextBox2.Text = FolderBrowserDialog1.SelectedPath;
                Button8.Enabled = true;
                return;
            }

            TextBox2.Text = "";
        }
    }
}
