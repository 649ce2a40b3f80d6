/*
 * Tests the setup program from its entry point: each test clears its registry key, builds a
 * schema-only database without an administrator, and then presses Form1's buttons through the
 * harness, checking enabled buttons, message texts, registry values and rows written.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;
using 初期設定;
using static Tests.Harness;

namespace Tests
{
    public class Part006Tests
    {
        readonly string db = NewDatabase(administrator: false);

        /// <summary>
        /// Passing false makes the delete a no-op when the key is absent, so every test starts
        /// unregistered.
        /// </summary>
        public Part006Tests() => Registry.CurrentUser.DeleteSubKeyTree(Key, false);

        static void Press(Form f, string button) => Ctl<Button>(f, button).PerformClick();

        /// <summary>
        /// Returns the Enabled flags in the order the buttons are named.
        /// </summary>
        static bool[] Enabled(Form f, params string[] buttons) => Array.ConvertAll(buttons, b => Ctl<Button>(f, b).Enabled);

        /// <summary>
        /// Null when either the key or the value is missing.
        /// </summary>
        static object Registered(string name) => Registry.CurrentUser.OpenSubKey(Key)?.GetValue(name);

        [Fact]
        public void StartShowsTheRegisteredDatabaseAndFolder()
        {
            using (var k = Registry.CurrentUser.CreateSubKey(Key))
            {
                k.SetValue("SQL_FILE", db);
                k.SetValue("FOLDER", "/tmp");
            }
            new Harness(Check<Form1>(f =>
            {
                Assert.Equal(db, Ctl<TextBox>(f, "TextBox1").Text);
                Assert.Equal("/tmp", Ctl<TextBox>(f, "TextBox2").Text);
                // With both values stored, Button1, Button2 and Button8 are on and Button3,
                // Button4 and Button9 are off.
                Assert.Equal(new[] { true, true, false, false, true, false }, Enabled(f, "Button1", "Button2", "Button3", "Button4", "Button8", "Button9"));
            })).Run(typeof(Form1).Assembly);
        }

        [Fact]
        public void WithoutTheKeyOnlyTheTwoChoosersAreUsable()
        {
            new Harness(Check<Form1>(f =>
            {
                Assert.Equal("", Ctl<TextBox>(f, "TextBox1").Text);
                // Only Button1 and Button7, the two choosers, are on.
                Assert.Equal(new[] { true, false, false, false, false, false, true, false, false },
                    Enabled(f, "Button1", "Button2", "Button3", "Button4", "Button5", "Button6", "Button7", "Button8", "Button9"));
            })).Run(typeof(Form1).Assembly);
        }

        [Fact]
        public void ChoosingADatabaseFileFillsThePathAndCancellingClearsIt()
        {
            // h is never run; it only gathers texts through its Answer steps while the other
            // harness drives the program.
            var h = new Harness();
            new Harness(Check<Form1>(f =>
            {
                // The first press is answered by Choose with db; the second by Cancel, which
                // empties the path and turns Button2 off.
                Press(f, "Button1");
                Assert.Equal(db, Ctl<TextBox>(f, "TextBox1").Text);
                Assert.True(Ctl<Button>(f, "Button2").Enabled);
                Press(f, "Button1");
                Assert.Equal("", Ctl<TextBox>(f, "TextBox1").Text);
                Assert.False(Ctl<Button>(f, "Button2").Enabled);
            }), Choose("OpenFileDialog1", db), h.Answer(DialogResult.Cancel)).Run(typeof(Form1).Assembly);
        }

        [Fact]
        public void ConnectionTestEnablesRegistrationOnlyForADatabaseFile()
        {
            using (var k = Registry.CurrentUser.CreateSubKey(Key)) k.SetValue("SQL_FILE", db);
            var notDatabase = Path.GetTempFileName();
            // The file exists, so only its content keeps the connection from succeeding.
            File.WriteAllText(notDatabase, "これはデータベースではありません。これはデータベースではありません。これはデータベースではありません。");
            var h = new Harness();
            new Harness(Check<Form1>(f =>
            {
                // Each case shows one message, answered in turn by the three h.Ok steps.
                foreach (var (file, ok) in new[] { (db, true), (db + ".missing", false), (notDatabase, false) })
                {
                    Ctl<TextBox>(f, "TextBox1").Text = file;
                    Press(f, "Button2");
                    Assert.Equal(ok, Ctl<Button>(f, "Button3").Enabled);
                }
            }), h.Ok, h.Ok, h.Ok).Run(typeof(Form1).Assembly);
            Assert.Equal("データベース に接続されました", h.Texts[0]);
            Assert.StartsWith("次のエラーが発生したためデータベースに接続できません。", h.Texts[1]);
            Assert.StartsWith("次のエラーが発生したためデータベースに接続できません。", h.Texts[2]);
        }

        [Fact]
        public void RegisteringTheDatabaseThenTheAdministratorGroupAndMembershipTwiceLeavesOneOfEach()
        {
            var h = new Harness();
            new Harness(Check<Form1>(f =>
            {
                // Choose, the connection test and registration come first; then Button4 to Button6
                // run twice, giving two plus six messages for the eight Ok steps, of which the
                // first five texts are checked.
                Press(f, "Button1");
                Press(f, "Button2");
                Press(f, "Button3");
                Assert.Equal(new[] { true, true, true }, Enabled(f, "Button4", "Button5", "Button6"));
                for (int i = 0; i < 2; i++)
                    foreach (var b in new[] { "Button4", "Button5", "Button6" })
                        Press(f, b);
            }), Choose("OpenFileDialog1", db), h.Ok, h.Ok, h.Ok, h.Ok, h.Ok, h.Ok, h.Ok, h.Ok).Run(typeof(Form1).Assembly);
            Assert.Equal(new[] { "データベース に接続されました", "データベース に接続されました\r\nデータベース情報を登録", "管理者情報を登録", "管理者用グループを登録", "管理者を管理者用グループに登録" }, h.Texts.GetRange(0, 5));
            Assert.Equal(db, Registered("SQL_FILE"));
            var users = Rows(db, "SELECT * FROM m_user", "user_no", "user_name", "login_name", "u_check", "login_password");
            // Assert.Single shows that the second round added no second user row.
            var stored = Assert.Single(users).Split('|')[4];
            Assert.Equal("ZZZZZZZZZZ|管理者|admin|0|" + stored, users[0]);
            // The stored password is in the EC_password form that the logins of the other programs compare.
            var module = typeof(Form1).Assembly.GetType("初期設定.Module1");
            // Decrypting and encrypting again must give the stored text back, which holds only if
            // it was made by EC_password with the shared key.
            var plain = (string)module.GetMethod("DC_password").Invoke(null, new object[] { stored, "a1b2c3d4e5f6g7" });
            Assert.Equal(stored, Encrypt(plain));
            Assert.Equal(new[] { "ZZZ|管理者" }, Rows(db, "SELECT * FROM m_group", "group_no", "group_name"));
            Assert.Equal(new[] { "ZZZ|ZZZZZZZZZZ" }, Rows(db, "SELECT * FROM tbl_group", "group_no", "user_no"));
        }

        [Fact]
        public void AFolderIsRegisteredOnlyWhenItExists()
        {
            // A new, uniquely named folder that exists for the checks.
            var folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
            var h = new Harness();
            new Harness(Check<Form1>(f =>
            {
                Press(f, "Button7");
                Assert.Equal(folder, Ctl<TextBox>(f, "TextBox2").Text);
                Ctl<TextBox>(f, "TextBox2").Text = folder + "-missing";
                // A missing folder fails the check, so Button9 stays off.
                Press(f, "Button8");
                Assert.False(Ctl<Button>(f, "Button9").Enabled);
                Ctl<TextBox>(f, "TextBox2").Text = folder;
                Press(f, "Button8");
                Assert.True(Ctl<Button>(f, "Button9").Enabled);
                Ctl<TextBox>(f, "TextBox2").Text = folder + "-missing";
                // Button9 is still on from the last check, yet a missing folder writes nothing.
                Press(f, "Button9");
                Assert.Null(Registered("FOLDER"));
                Ctl<TextBox>(f, "TextBox2").Text = folder;
                Press(f, "Button9");
            }), Choose("FolderBrowserDialog1", folder), h.Ok, h.Ok, h.Ok, h.Ok).Run(typeof(Form1).Assembly);
            // One message for each of the four presses after the chooser, in order.
            Assert.Equal(new[] { "エラーが発生したため登録できません。", "フォルダが確認されました", "エラーが発生したため登録できません。", "フォルダが確認されました\r\nファイル保管庫を登録" }, h.Texts);
            Assert.Equal(folder, Registered("FOLDER"));
        }
    }
}
