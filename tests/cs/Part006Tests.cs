using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;
using 初期設定;
using static Tests.Harness;

namespace Tests
{
    public class Part006Tests
    {
        [Fact]
        public void StartShowsTheRegisteredDatabaseAndFolder()
        {
            var db = NewDatabase();
            var k = Registry.CurrentUser.CreateSubKey(Key);
            k.SetValue("SQL_FILE", db);
            k.SetValue("FOLDER", "/tmp");
            var h = new Harness(Check<Form1>(f =>
            {
                Assert.Equal(db, Ctl<TextBox>(f, "TextBox1").Text);
                Assert.Equal("/tmp", Ctl<TextBox>(f, "TextBox2").Text);
                Assert.True(Ctl<Button>(f, "Button2").Enabled);
                Assert.False(Ctl<Button>(f, "Button3").Enabled);
            }));
            h.Run(typeof(Form1).Assembly);
        }
    }
}
