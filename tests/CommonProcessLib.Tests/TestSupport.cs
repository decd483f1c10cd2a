using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Initialize;

namespace CommonProcessLib.Tests
{
    /// <summary>Start-up as the programs do it, and answers to the message boxes the code opens.</summary>
    static class TestSupport
    {
        public static void InitGlobals()
        {
            Globals.InitParam = new InitializingInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName));
            Globals.InitParam.Read();
            Globals.Accessor.Initialize(Globals.InitParam);
        }

        /// <summary>A key no seed row uses.</summary>
        public static int NewId() { return 900000 + new Random().Next(99999); }

        /// <summary>Runs the action and closes every window it opens from a timer ticking in the modal loop; returns how many it closed.</summary>
        public static int AnsweringDialogs(Action action)
        {
            int closed = 0;
            using (var timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) => { foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) { f.Close(); closed++; } };
                timer.Start();
                action();
            }
            return closed;
        }
    }
}
