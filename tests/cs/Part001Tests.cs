/*
 * Drives the defragmenting program from its entry point: each test gets a fresh database with the
 * admin user, registers its path, adds a user outside ZZZ, logs in through the dialog and checks
 * Form1's label, button, messages and renumbered rows.
 */
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;
using ファイル情報デフラグ;
using static Tests.Harness;

namespace Tests
{
    public class Part001Tests
    {
        readonly string db = NewDatabase();
        readonly Harness h = new Harness();

        public Part001Tests()
        {
            // Puts this test's database path under the "：FTP" subkey as SQL_FILE, from which the
            // started program opens it.
            using (var k = Registry.CurrentUser.CreateSubKey(Key + "：FTP")) k.SetValue("SQL_FILE", db);
            Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"));
        }

        void Files(params (int no, int ver)[] files)
        {
            // Each row's file_view records its original numbers, so (3, 1) gives "3.1" and a
            // renumbered row can be traced back.
            foreach (var (no, ver) in files)
                Exec(db, "INSERT INTO m_file_info VALUES (@p, @p1, 0, @p2, 's', 'o', 0, '2026/12/15 10:00:00', 1)", no, ver, no + "." + ver);
        }

        static void Press(Form f, string button) => Ctl<Button>(f, button).PerformClick();

        [Fact]
        public void StartShowsTheCountOfFileNumbersAfterAdministratorLogin()
        {
            Files((3, 0), (3, 1), (7, 0), (12, 0));
            new Harness(Login("admin", "kanri"), Check<Form1>(f =>
            {
                // The rows (3,0), (3,1), (7,0), (12,0) hold three distinct file numbers, hence the
                // 3.
                Assert.Equal("件数（0/3）", Ctl<Label>(f, "Label1").Text);
                Assert.True(Ctl<Button>(f, "Button1").Enabled);
            })).Run(typeof(Form1).Assembly);
        }

        [Fact]
        public void AWrongPasswordAUserOutsideZZZOrCancelLeaveTheStartButtonOff()
        {
            var off = Check<Form1>(f => Assert.False(Ctl<Button>(f, "Button1").Enabled));
            // Two failures stay under the limit of three, so the dialog remains open for the
            // cancel; each failure's message box is answered by one Ok.
            new Harness(Login("admin", "x"), h.Ok, Login("yamada", "pw1"), h.Ok, f => Press(f, "Button2"), off).Run(typeof(Form1).Assembly);
            Assert.Equal(2, h.Texts.Count);
            Assert.Contains("ユーザ名・パスワードが違います。", h.Texts[0]);
        }

        [Fact]
        public void DefragAfterYesRenumbersInOrderKeepingVersionsAndNoDoesNothing()
        {
            Files((3, 0), (3, 1), (7, 0), (12, 0), (12, 1));
            new Harness(Login("admin", "kanri"), Check<Form1>(f =>
            {
                // The first run is answered No, so all five rows keep their numbers.
                Press(f, "Button1");
                Assert.Equal(5, Rows(db, "SELECT * FROM m_file_info WHERE file_no >= 3", "file_no").Count);
                Press(f, "Button1");
                Assert.Equal("件数（3/3）", Ctl<Label>(f, "Label1").Text);
                Assert.False(Ctl<Button>(f, "Button1").Enabled);
            }), h.Answer(DialogResult.No), h.Answer(DialogResult.Yes), h.Ok).Run(typeof(Form1).Assembly);
            // The first two texts are the confirmations; only the finish message follows them.
            Assert.Equal(new[] { "デフラグが終了しました。" }, h.Texts.Skip(2));
            Assert.Equal(new[] { "0|0|3.0", "0|1|3.1", "1|0|7.0", "2|0|12.0", "2|1|12.1" },
                Rows(db, "SELECT * FROM m_file_info ORDER BY file_no, file_ver", "file_no", "file_ver", "file_view"));
        }

        [Fact]
        public void StopDuringARunEndsItLeavingTheRowsRenumberedSoFar()
        {
            // 400 odd numbers 1, 3, ..., 799, so no row starts at its target index.
            Files(Enumerable.Range(0, 400).Select(i => (2 * i + 1, 0)).ToArray());
            new Harness(Login("admin", "kanri"), Check<Form1>(f => Press(f, "Button1")),
                h.Answer(DialogResult.Yes), OnMain(f => Press(f, "Button2")), h.Ok).Run(typeof(Form1).Assembly);
            Assert.Equal(new[] { "デフラグが中止されました。" }, h.Texts.Skip(1));
            var numbers = Rows(db, "SELECT * FROM m_file_info ORDER BY file_no", "file_no").Select(int.Parse).ToList();
            // done counts the leading rows already at their index; done = 5, for example, means 0
            // to 4 are renumbered and the rest must still read 11, 13, and so on.
            int done = numbers.TakeWhile((n, i) => n == i).Count();
            Assert.InRange(done, 1, 399);
            Assert.Equal(Enumerable.Range(done, 400 - done).Select(i => 2 * i + 1), numbers.Skip(done));
        }
    }
}
