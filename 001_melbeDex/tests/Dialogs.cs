using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace pelvaTo.Tests
{
    /// <summary>
    /// Runs a job on a Windows Forms thread as the host does: every modal dialog that opens is
    /// described (title, message, the text of its controls) and closed, then messages are pumped
    /// until no form is open.
    /// </summary>
    internal static class Dialogs
    {
        public static List<string> Run(Action job)
        {
            var seen = new List<string>();
            var before = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
            var timer = new System.Windows.Forms.Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList())
                {
                    seen.Add(Describe(form));
                    form.Close();
                }
            };
            try
            {
                timer.Start();
                job();
                var clock = Stopwatch.StartNew();
                while (Application.OpenForms.Count > 0 && clock.Elapsed.TotalSeconds < 20)
                {
                    Application.DoEvents();
                    Thread.Sleep(20);
                }
            }
            finally
            {
                timer.Dispose();
                SynchronizationContext.SetSynchronizationContext(before);
            }
            return seen;
        }

        private static string Describe(Control control)
        {
            // Mono's message box draws its message instead of showing it in a control.
            var message = control.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
            return control.Text + "|" + message?.GetValue(control) + "|"
                + string.Join("|", control.Controls.Cast<Control>().Select(Describe));
        }
    }
}
