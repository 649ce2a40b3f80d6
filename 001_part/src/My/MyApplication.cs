namespace ファイル情報デフラグ.My
{
    // The start of the program: My.Application runs Form1 as its main form.
    internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
    {
        [System.STAThread]
        internal static void Main(string[] args)
        {
            MyProject.Application.Run(args);
        }

        protected override void OnCreateMainForm()
        {
            MainForm = MyProject.Forms.Form1;
            // Mono leaves the main form disabled when the login dialog shown in its Load ends with Hide.
            MainForm.Load += (sender, e) => MainForm.Enabled = true;
        }
    }

    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
    }
}
