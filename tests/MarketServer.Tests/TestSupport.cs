using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

// The tests share one database folder setting, the UI's static state and the display.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace MarketServer.Tests
{
    static class TestSupport
    {
        /// <summary>
        /// Points |DataDirectory| at a new empty folder, so the next open makes fresh databases.
        /// </summary>
        public static string FreshData()
        {
            string folder = Path.Combine(Path.GetTempPath(), "netbar-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            AppDomain.CurrentDomain.SetData("DataDirectory", folder);
            return folder;
        }

        /// <summary>
        /// The program's folder, Application.StartupPath: under the test host it is the host's
        /// folder. It gets the Data folder that an installed program has there.
        /// </summary>
        public static string ProgramFolder()
        {
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Data"));
            return Application.StartupPath;
        }

        public static T Get<T>(object target, string field)
        {
            return (T)target.GetType().GetField(field, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(target);
        }

        public static object Call(object target, string method, params object[] args)
        {
            Type type = target.GetType();
            MethodInfo info = null;
            while (info == null)
            {
                info = type.GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.DeclaredOnly);
                type = type.BaseType;
            }
            return info.Invoke(target, args);
        }
    }

    /// <summary>
    /// Answers every message box with OK while it lives, and keeps the texts they showed. It can
    /// also act on other open windows, for example close the login of a started program.
    /// </summary>
    sealed class AutoAnswer : IDisposable
    {
        public readonly List<string> Messages = new List<string>();

        private readonly Timer timer = new Timer { Interval = 50 };

        public AutoAnswer(Action<Form> onOtherForm = null)
        {
            timer.Tick += (sender, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (form.GetType().Name == "MessageBoxForm")
                    {
                        if (form.Visible && form.DialogResult == DialogResult.None)
                        {
                            Messages.Add((string)form.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form));
                            form.DialogResult = DialogResult.OK;
                        }
                    }
                    else if (onOtherForm != null)
                    {
                        onOtherForm(form);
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
