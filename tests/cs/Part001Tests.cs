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

        public Part001Tests()
        {
            Registry.CurrentUser.CreateSubKey(Key + "：FTP").SetValue("SQL_FILE", db);
            foreach (var (no, ver) in new[] { (3, 0), (3, 1), (7, 0), (12, 0) })
                Exec(db, "INSERT INTO m_file_info VALUES (@p, @p1, 0, 'v', 's', 'o', 0, '2026/12/15 10:00:00', 1)", no, ver);
        }

        [Fact]
        public void StartShowsTheCountOfFileNumbersAfterAdministratorLogin()
        {
            new Harness(Login("admin", "kanri"), Check<Form1>(f =>
            {
                Assert.Equal("件数（0/3）", Ctl<Label>(f, "Label1").Text);
                Assert.True(Ctl<Button>(f, "Button1").Enabled);
            })).Run(typeof(Form1).Assembly);
        }
    }
}
