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
        }
    }

    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
    }
}
