using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Initialize;
using CommonProcessLib.Process;
using CommonProcessLib.Types;
using Npgsql;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// What the program sets at start-up (settings beside the assembly, staff 1), the test database and the forms' private members.
    /// </summary>
    internal static class TestEnv
    {
        private static bool started;

        public static void Start()
        {
            if (started) return;
            Globals.InitParam = new InitializingInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName));
            Globals.InitParam.Read();
            Globals.Accessor.Initialize(Globals.InitParam);
            LoginUserData.StaffData = StaffInfo.GetData(1);
            started = true;
        }

        private static NpgsqlConnection Open()
        {
            var p = Globals.InitParam.Postgres;
            var conn = new NpgsqlConnection(string.Format("Server={0};Port={1};User Id={2};Password={3};Database={4}", p.IpAddress, p.Port, p.UserName, p.Password, p.DbName));
            conn.Open();
            return conn;
        }

        /// <summary>SQL with @p0, @p1 ... parameters; returns the first column of the first row.</summary>
        public static object Scalar(string sql, params object[] values)
        {
            using (var conn = Open())
            using (var cmd = new NpgsqlCommand(sql, conn))
            {
                for (int i = 0; i < values.Length; i++) cmd.Parameters.AddWithValue("p" + i, values[i] ?? DBNull.Value);
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>A number no other test uses (9 characters, as RegisterForm's 指示書No allows).</summary>
        public static string NewNo(string head = "T")
        {
            return head + Guid.NewGuid().ToString("N").Substring(0, 9 - head.Length).ToUpper();
        }

        /// <summary>Inserts a 業務マスター row and returns its 業務id.</summary>
        public static int InsertWork(string no, DateTime? delivery, string howToDelivery = "持参", string summaryNo = null)
        {
            int id = (int)Scalar("SELECT COALESCE(MAX(業務id), 0) + 1 FROM 業務マスター");
            Scalar("INSERT INTO 業務マスター (業務id, 指示書no, 集計用指示書no, 顧客id, 担当者id, jobname, 最終納入日, 納入方法) VALUES (@p0, @p1, @p2, 1, 2, 'テスト', @p3, @p4)",
                id, no, summaryNo, delivery, howToDelivery);
            return id;
        }

        public static T Get<T>(object target, string name)
        {
            return (T)target.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(target);
        }

        public static void Set(object target, string name, object value)
        {
            target.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(target, value);
        }

        /// <summary>Runs a private method of a form (an event handler takes (null, EventArgs.Empty)).</summary>
        public static object Call(object target, string name, params object[] args)
        {
            try
            {
                return target.GetType().GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(target, args);
            }
            catch (TargetInvocationException ex)
            {
                throw ex.InnerException;
            }
        }

        public static void Handler(object target, string name)
        {
            Call(target, name, null, EventArgs.Empty);
        }

        /// <summary>A RegisterForm after its own Load (combo boxes filled from the masters), with no message shown; shown on the screen when asked.</summary>
        public static RegisterForm OpenRegisterForm(bool shown = false)
        {
            var form = new RegisterForm();
            using (var dialogs = new Dialogs())
            {
                if (shown)
                {
                    form.Show();
                }
                else
                {
                    Handler(form, "RegisterForm_Load");
                }
                Xunit.Assert.Empty(dialogs.Messages);
            }
            return form;
        }

        /// <summary>A DataGridViewCellValidatingEventArgs (its constructor is internal).</summary>
        public static DataGridViewCellValidatingEventArgs Validating(int column, int row, object value)
        {
            return (DataGridViewCellValidatingEventArgs)Activator.CreateInstance(typeof(DataGridViewCellValidatingEventArgs),
                BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public, null, new object[] { column, row, value }, null);
        }
    }

    /// <summary>
    /// Answers the message boxes and dialogs the code opens while it is alive: a WinForms timer on the test's thread
    /// (it ticks inside the dialog's own loop) records each message box's text and closes it with the given answer;
    /// onDialog gets any other modal form (once).
    /// </summary>
    internal sealed class Dialogs : IDisposable
    {
        public readonly List<string> Messages = new List<string>();
        private readonly Timer timer = new Timer { Interval = 50 };
        private readonly HashSet<Form> seen = new HashSet<Form>();

        public Dialogs(DialogResult answer = DialogResult.OK, Action<Form> onDialog = null)
        {
            timer.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList())
                {
                    if (form.GetType().Name == "MessageBoxForm")
                    {
                        Messages.Add((string)form.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form));
                        form.DialogResult = answer;
                    }
                    else if (onDialog != null && seen.Add(form))
                    {
                        // run after this tick, so the timer can answer the message boxes the dialog opens
                        form.BeginInvoke(onDialog, form);
                    }
                }
            };
            timer.Start();
        }

        public void Dispose()
        {
            timer.Dispose();
        }
    }
}
