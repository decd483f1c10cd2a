/*
 * Starts ProcessDirective.exe under mono on a private Xvfb display and inspects the titles of its
 * top-level windows through libX11 calls. Start launches the server and the program, polls Windows
 * until the expected text appears or time runs out, then kills both processes. Windows lists the
 * root window's children and reads each one's _NET_WM_NAME. The two facts compare a start without
 * arguments with a start given staff id 1.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// The start as a user runs it (mono ProcessDirective.exe [staff id]) on an X display of its own; the windows it opens are read from that display.
    /// </summary>
    public class ProgramTests
    {
        /// <summary>
        /// Starts the program on a display of its own, waits until it has a window whose name contains <paramref name="expected"/>
        /// (or 20 seconds), then ends it and returns the names of the top-level windows.
        /// </summary>
        private static string[] Start(string args, string expected)
        {
            // A display number is drawn from 200 to 899 so that each run gets an X server of its
            // own.
            string display = ":" + new Random().Next(200, 900);
            using (Process xvfb = Process.Start(new ProcessStartInfo("Xvfb", display + " -screen 0 1280x1024x24") { UseShellExecute = false, RedirectStandardError = true }))
            {
                var start = new ProcessStartInfo("mono", ("ProcessDirective.exe " + args).Trim()) { WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false };
                start.EnvironmentVariables["DISPLAY"] = display;
                // MONO_IOMAP=all makes Mono ignore case and accept backslashes in file paths, as
                // on Windows.
                start.EnvironmentVariables["MONO_IOMAP"] = "all";
                // The pause gives Xvfb time to accept connections before the program connects.
                Thread.Sleep(1000);
                using (Process program = Process.Start(start))
                {
                    string[] windows = new string[0];
                    // At most 100 polls 200 ms apart make the 20 seconds of the summary. The loop
                    // ends early once any title contains the expected text.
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

        /// <summary>The names (_NET_WM_NAME) of the top-level windows of a display, read through libX11.</summary>
        private static string[] Windows(string display)
        {
            IntPtr x = XOpenDisplay(display), root, parent, children, type, items, after, data;
            // Without a reachable server there is nothing to read, and the empty list keeps the
            // polling loop going.
            if (x == IntPtr.Zero) return new string[0];
            try
            {
                int count, format;
                XQueryTree(x, XDefaultRootWindow(x), out root, out parent, out children, out count);
                IntPtr[] windows = new IntPtr[count];
                if (count > 0) Marshal.Copy(children, windows, 0, count);
                IntPtr name = XInternAtom(x, "_NET_WM_NAME", false);
                return windows.Select(w =>
                {
                    // IntPtr.Zero as the type asks for any property type, and the length of 1024
                    // is counted in 32-bit units. A window without the property yields zero items
                    // and a null data pointer, hence an empty name.
                    XGetWindowProperty(x, w, name, IntPtr.Zero, (IntPtr)1024, false, IntPtr.Zero, out type, out format, out items, out after, out data);
                    byte[] text = new byte[(int)items];
                    if (data != IntPtr.Zero) Marshal.Copy(data, text, 0, text.Length);
                    return Encoding.UTF8.GetString(text);
                }).ToArray();
            }
            finally
            {
                XCloseDisplay(x);
            }
        }

        [DllImport("libX11.so.6")] private static extern IntPtr XOpenDisplay(string name);
        [DllImport("libX11.so.6")] private static extern int XCloseDisplay(IntPtr display);
        [DllImport("libX11.so.6")] private static extern IntPtr XDefaultRootWindow(IntPtr display);
        [DllImport("libX11.so.6")] private static extern IntPtr XInternAtom(IntPtr display, string name, bool onlyIfExists);
        [DllImport("libX11.so.6")] private static extern int XQueryTree(IntPtr display, IntPtr window, out IntPtr root, out IntPtr parent, out IntPtr children, out int count);
        [DllImport("libX11.so.6")] private static extern int XGetWindowProperty(IntPtr display, IntPtr window, IntPtr property, IntPtr offset, IntPtr length, bool delete,
            IntPtr type, out IntPtr actualType, out int format, out IntPtr items, out IntPtr bytesAfter, out IntPtr data);

        [Fact]
        public void Without_a_staff_id_it_shows_the_login_message_and_no_menu()
        {
            string[] windows = Start("", "ProcessDirective");

            // This assertion needs a window named exactly ProcessDirective, which is stricter than
            // the substring check that ended the wait.
            Assert.Contains("ProcessDirective", windows);
            Assert.DoesNotContain(windows, w => w.Contains("[Rev "));
        }

        [Fact]
        public void With_a_staff_id_it_opens_the_menu_with_the_version_in_its_title()
        {
            string[] windows = Start("1", "[Rev ");

            // The wait ends on "[Rev ", but the title must also carry the menu name and version
            // 1.0.0.
            Assert.Contains(windows, w => w.Contains("作業指示メニュー画面 [Rev 1.0.0]"));
        }
    }
}
