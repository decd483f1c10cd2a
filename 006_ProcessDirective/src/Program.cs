/*
 * Starts the desktop application by reading the init file beside the executable into
 * Globals.InitParam, initializing Globals.Accessor with it, and loading the staff record named by
 * the first command-line argument into LoginUserData.StaffData. The menu form opens only if all of
 * these steps succeed; otherwise the error message is shown and the process ends.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Initialize;
using CommonProcessLib.Process;
using CommonProcessLib.Types;

namespace ProcessDirective
{
    internal static class Program
    {
        /// <summary>
        /// アプリケーションのメイン エントリ ポイント
        /// </summary>
        [STAThread]
        private static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // Startup runs after SetCompatibleTextRenderingDefault, which must precede any window,
            // including its error MessageBox.
            if (Application_Startup())
            {
                Application.Run(new ProcessDirectiveMenuForm());
            }
        }

        /// <summary>
        /// 起動時処理
        /// </summary>
        /// <returns>起動可能であればtrue</returns>
        private static bool Application_Startup()
        {
            try
            {
                string initFilePath = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + "\\" + Globals.InitFileName;
                Globals.InitParam = new InitializingInfo(initFilePath);
                Globals.InitParam.Read();
                Globals.Accessor.Initialize(Globals.InitParam);

                string[] args = Environment.GetCommandLineArgs();
                // args[0] is the program path, so length 1 means no staff id was passed.
                if (args.Length == 1)
                {
                    throw new Exception("ログイン画面から起動して下さい。");
                }
                // A non-numeric id makes int.Parse throw, which is caught and reported below.
                LoginUserData.StaffData = StaffInfo.GetData(int.Parse(args[1]));
                return true;
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                return false;
            }
        }
    }
}
