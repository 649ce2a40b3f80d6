/*
 * Entry point of the setup program: enables visual styles, then runs Form1 until it closes.
 */
namespace 初期設定
{
    internal static class Program
    {
        [System.STAThread]
        private static void Main()
        {
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.Run(new Form1());
        }
    }
}
