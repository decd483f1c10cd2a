using System;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// The start as a user runs it (mono ProcessDirective.exe [staff id]); the windows it opens are read from the X display.
    /// </summary>
    public class ProgramTests
    {
        /// <summary>
        /// Starts the program on a display of its own, waits until a window whose name contains <paramref name="expected"/>
        /// is shown (or 20 seconds), then ends it and returns the names of the shown windows.
        /// </summary>
        private static string[] Start(string args, string expected)
        {
            string display = ":" + new Random().Next(200, 900);
            using (Process xvfb = Process.Start(new ProcessStartInfo("Xvfb", display + " -screen 0 1280x1024x24") { UseShellExecute = false, RedirectStandardError = true }))
            {
                var start = new ProcessStartInfo("mono", ("ProcessDirective.exe " + args).Trim()) { WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false };
                start.EnvironmentVariables["DISPLAY"] = display;
                start.EnvironmentVariables["MONO_IOMAP"] = "all";
                Thread.Sleep(1000);
                using (Process program = Process.Start(start))
                {
                    string[] windows = new string[0];
                    for (int i = 0; i < 100 && !windows.Any(w => w.Contains(expected)); i++)
                    {
                        Thread.Sleep(200);
                        windows = Windows(display);
                    }
                    program.Kill();
                    program.WaitForExit();
                    xvfb.Kill();
                    xvfb.WaitForExit();
                    return windows;
                }
            }
        }

        /// <summary>The names (_NET_WM_NAME) of the shown top-level windows of a display.</summary>
        private static string[] Windows(string display)
        {
            return Run("xwininfo", "-display " + display + " -root -children").Split('\n').Select(line => line.Trim().Split(' ')[0]).Where(id => id.StartsWith("0x"))
                .Where(id => Run("xwininfo", "-display " + display + " -id " + id).Contains("IsViewable"))
                .Select(id => Run("xprop", "-display " + display + " -id " + id + " _NET_WM_NAME")).ToArray();
        }

        private static string Run(string file, string args)
        {
            using (Process p = Process.Start(new ProcessStartInfo(file, args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true }))
            {
                string output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return output;
            }
        }

        [Fact]
        public void Without_a_staff_id_it_shows_the_login_message_and_no_menu()
        {
            string[] windows = Start("", "\"ProcessDirective\"");

            Assert.Contains(windows, w => w.Contains("\"ProcessDirective\""));
            Assert.DoesNotContain(windows, w => w.Contains("[Rev "));
        }

        [Fact]
        public void With_a_staff_id_it_opens_the_menu_with_the_version_in_its_title()
        {
            string[] windows = Start("1", "[Rev ");

            Assert.Contains(windows, w => w.Contains("作業指示メニュー画面 [Rev 1.0.0]"));
        }
    }
}
