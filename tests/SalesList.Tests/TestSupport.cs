using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Initialize;

namespace SalesList.Tests
{
    /// <summary>Start-up as the program does it, its private members, and answers to the windows the code opens.</summary>
    static class TestSupport
    {
        public static readonly Assembly Program = typeof(PayMaster.PayMaster).Assembly;

        public static void InitGlobals()
        {
            Globals.InitParam = new InitializingInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName));
            Globals.InitParam.Read();
            Globals.Accessor.Initialize(Globals.InitParam);
        }

        /// <summary>Mono keeps the process arguments that Environment.GetCommandLineArgs returns here.</summary>
        [DllImport("__Internal")]
        static extern int mono_runtime_set_main_args(int argc, string[] argv);

        /// <summary>Runs the action with the given command line, then puts the real one back.</summary>
        public static void WithCommandLine(string[] args, Action action)
        {
            string[] saved = Environment.GetCommandLineArgs();
            mono_runtime_set_main_args(args.Length, args);
            try { action(); }
            finally { mono_runtime_set_main_args(saved.Length, saved); }
        }

        public static T Get<T>(object target, string name)
        {
            return (T)target.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(target);
        }

        public static object Call(object target, string name, params object[] args)
        {
            Type type = target as Type ?? target.GetType();
            MethodInfo method = type.GetMethod(name, BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public);
            try { return method.Invoke(target is Type ? null : target, args); }
            catch (TargetInvocationException e) { throw e.InnerException; }
        }

        /// <summary>Runs the action while a timer in its modal loops looks at each window it opens, then closes it; returns the texts those windows held.</summary>
        public static List<string> Answering(Action action, Action<Form> look = null)
        {
            var texts = new List<string>();
            var known = new HashSet<Form>(Application.OpenForms.Cast<Form>());
            using (var timer = new Timer { Interval = 200 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => !known.Contains(f)).ToList())
                    {
                        texts.AddRange(f.GetType().GetFields(BindingFlags.Instance | BindingFlags.NonPublic)
                            .Where(fi => fi.FieldType == typeof(string)).Select(fi => (string)fi.GetValue(f)).Where(t => !string.IsNullOrEmpty(t)));
                        texts.Add(f.Text);
                        if (look != null) look(f);
                        f.Close();
                    }
                };
                timer.Start();
                action();
            }
            return texts;
        }

        /// <summary>Answers an open/save file dialog (Mono's dialog form) as a user would: the path into its file-name box, then its Open/Save button.</summary>
        public static void ChooseFile(Form dialog, string path)
        {
            Func<Control, IEnumerable<Control>> all = null;
            all = c => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(all(x)));
            all(dialog).OfType<ComboBox>().Single(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
            ((Button)dialog.AcceptButton).PerformClick();
        }
        /// <summary>Runs SQL on the test database outside the program (setup and checks).</summary>
        internal static System.Data.DataTable Sql(string sql)
        {
            var p = Globals.InitParam.Postgres;
            using (var con = new Npgsql.NpgsqlConnection(string.Format("Server={0};Port={1};User Id={2};Password={3};Database={4}", p.IpAddress, p.Port, p.UserName, p.Password, p.DbName)))
            using (var adp = new Npgsql.NpgsqlDataAdapter(sql, con))
            {
                var table = new System.Data.DataTable();
                adp.Fill(table);
                return table;
            }
        }
    }
}
