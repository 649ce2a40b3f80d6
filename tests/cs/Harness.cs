using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

namespace Tests
{
    /// <summary>
    /// Runs a program from its entry point and answers, one step each in turn, the forms that come
    /// up on top (login, message boxes, file dialogs, then the main form itself), from a WinForms
    /// timer. Texts holds the text of each message box answered.
    /// </summary>
    public class Harness
    {
        public const string Key = @"software\jalmetra\ファイル管理システム：ローカル";
        readonly Queue<Action<Form>> steps = new Queue<Action<Form>>();
        readonly Timer timer = new Timer { Interval = 30 };
        public readonly List<string> Texts = new List<string>();
        Form last;
        Exception failure;

        public Harness(params Action<Form>[] steps)
        {
            foreach (var s in steps) this.steps.Enqueue(s);
            timer.Tick += Tick;
        }

        void Tick(object sender, EventArgs e)
        {
            if (steps.Count == 0) return;
            var onMain = OnMainForm.Contains(steps.Peek());
            var top = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Enabled && (f.Modal || onMain));
            if (top == null || top == last) return;
            last = top;
            EventHandler hidden = null;
            hidden = (s, _) => { if (!top.Visible && last == top) last = null; top.VisibleChanged -= hidden; };
            top.VisibleChanged += hidden;
            var step = steps.Dequeue();
            timer.Stop();
            top.BeginInvoke((Action)(() =>
            {
                timer.Start();
                try { step(top); }
                catch (Exception ex) { failure = failure ?? ex; Application.Exit(); }
            }));
        }

        /// <summary>Runs the program's entry point until its main form closes.</summary>
        public void Run(Assembly program)
        {
            timer.Start();
            var main = program.EntryPoint;
            main.Invoke(null, main.GetParameters().Length == 0 ? null : new object[] { new string[0] });
            // The hidden login dialog is disposed here rather than by its finalizer at exit.
            var my = program.GetType(main.DeclaringType.Namespace.Split('.')[0] + ".My.MyProject");
            var forms = my?.GetProperty("Forms", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
            foreach (var hidden in forms?.GetType().GetFields().Select(m => m.GetValue(forms) as Form).Where(m => m != null) ?? Enumerable.Empty<Form>())
                hidden.Dispose();
            timer.Stop();
            if (failure != null) throw failure;
            Assert.Empty(steps);
        }

        /// <summary>Closes a message box (or any dialog) with the given result.</summary>
        public Action<Form> Answer(DialogResult result) => f =>
        {
            var text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
            if (text != null) Texts.Add((string)text.GetValue(f));
            f.DialogResult = result;
        };

        public Action<Form> Ok => Answer(DialogResult.OK);

        /// <summary>Chooses a path in the main form's file or folder dialog and closes it with OK.</summary>
        public static Action<Form> Choose(string dialog, string path) => f =>
        {
            const BindingFlags flags = BindingFlags.NonPublic | BindingFlags.Instance;
            var main = Application.OpenForms.Cast<Form>().First(m => m.GetType().GetProperty(dialog, flags) != null);
            var d = main.GetType().GetProperty(dialog, flags).GetValue(main);
            Func<string, Control> part = name => (Control)d.GetType().BaseType.GetField(name, flags).GetValue(d);
            if (d is FileDialog)
            {
                // Typed into the file name box and opened, as a user does.
                part("fileNameComboBox").Text = path;
                ((Button)part("openSaveButton")).PerformClick();
                return;
            }
            ((FolderBrowserDialog)d).SelectedPath = path;
            f.DialogResult = DialogResult.OK;
        };

        static readonly HashSet<Action<Form>> OnMainForm = new HashSet<Action<Form>>();

        /// <summary>A step for the main form rather than for a dialog.</summary>
        public static Action<Form> OnMain(Action<Form> step)
        {
            OnMainForm.Add(step);
            return step;
        }

        /// <summary>Checks the main form, then closes it.</summary>
        public static Action<Form> Check<T>(Action<T> check) where T : Form => OnMain(f =>
        {
            try { check((T)f); }
            finally { f.Close(); }
        });

        public static Action<Form> Login(string name, string password) => f =>
        {
            f.Controls["TextBox1"].Text = name;
            f.Controls["TextBox2"].Text = password;
            ((Button)f.Controls["Button1"]).PerformClick();
        };

        public static T Ctl<T>(Form f, string name) where T : Control => (T)f.Controls.Find(name, true)[0];

        /// <summary>A database made from database/schema.sql, with the administrator admin (password "kanri") in ZZZ when asked.</summary>
        public static string NewDatabase(bool administrator = true)
        {
            var db = Path.Combine(Path.GetTempPath(), "kanri-" + Guid.NewGuid().ToString("N") + ".mdf");
            File.WriteAllBytes(db, new byte[0]);
            var root = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            Exec(db, File.ReadAllText(Path.Combine(root, "..", "..", "..", "database", "schema.sql")));
            if (administrator)
            {
                Exec(db, "INSERT INTO m_user VALUES ('ZZZZZZZZZZ', '管理者', '管理者', 'admin', @p, 0)",
                    Encrypt("kanri"));
                Exec(db, "INSERT INTO m_group VALUES ('ZZZ', '管理者')");
                Exec(db, "INSERT INTO tbl_group VALUES ('ZZZ', 'ZZZZZZZZZZ')");
            }
            return db;
        }

        /// <summary>A password in the form the programs store (EC_password with their key).</summary>
        public static string Encrypt(string plain) => (string)typeof(初期設定.Form1).Assembly.GetType("初期設定.Module1")
            .GetMethod("EC_password").Invoke(null, new object[] { plain, "a1b2c3d4e5f6g7" });

        /// <summary>Runs SQL with the values as @p, @p1, @p2, ...</summary>
        public static void Exec(string db, string sql, params object[] values)
        {
            var cn = new SqlConnection { ConnectionString = "AttachDbFilename=" + db };
            cn.Open();
            var cmd = cn.CreateCommand();
            cmd.CommandText = sql;
            for (int i = 0; i < values.Length; i++) cmd.Parameters.AddWithValue("@p" + (i == 0 ? "" : i.ToString()), values[i]);
            cmd.ExecuteNonQuery();
            cn.Close();
        }

        /// <summary>The rows of a query, each as its columns joined by "|".</summary>
        public static List<string> Rows(string db, string sql, params string[] columns)
        {
            var cn = new SqlConnection { ConnectionString = "AttachDbFilename=" + db };
            cn.Open();
            var cmd = cn.CreateCommand();
            cmd.CommandText = sql;
            var dr = cmd.ExecuteReader();
            var list = new List<string>();
            while (dr.Read()) list.Add(string.Join("|", columns.Select(c => dr[c].ToString())));
            dr.Close();
            cn.Close();
            return list;
        }
    }
}
