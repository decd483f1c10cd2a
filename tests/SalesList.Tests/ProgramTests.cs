using System;
using System.Collections.Generic;
using System.Linq;
using CommonProcessLib.Types;
using Xunit;

namespace SalesList.Tests
{
    /// <summary>The program's own start (Program.Main and its Application_Startup) with the command line a user gives.</summary>
    public class ProgramTests
    {
        /// <summary>Runs PayMaster.exe's entry point in this domain, which also makes it the entry assembly whose folder holds Setting.ini.</summary>
        static List<string> Start(params string[] args)
        {
            List<string> shown = null;
            string[] commandLine = new[] { "PayMaster.exe" }.Concat(args).ToArray();
            TestSupport.WithCommandLine(commandLine, () =>
                shown = TestSupport.Answering(() => AppDomain.CurrentDomain.ExecuteAssemblyByName(TestSupport.Program.GetName(), args)));
            return shown;
        }

        [Fact]
        public void StartWithStaffIdLoadsThatStaffMemberAndOpensTheMenu()
        {
            LoginUserData.StaffData = new StaffData();

            List<string> shown = Start("1");

            Assert.Equal(new[] { "会計管理 [Rev 1.0.0]" }, shown);
            Assert.Equal(1, LoginUserData.getID());
            Assert.Equal("山田 太郎", LoginUserData.getname());
        }

        [Fact]
        public void StartWithoutStaffIdTellsToStartFromTheLoginScreen()
        {
            List<string> shown = Start();

            Assert.Contains("ログイン画面から起動して下さい。", shown);
            Assert.DoesNotContain(shown, t => t.StartsWith("会計管理"));
        }
    }
}
