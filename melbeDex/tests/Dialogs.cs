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
    /// until no form is open and every asynchronous operation started on the thread, such as a
    /// download, has run its completion. Throws if that takes more than 20 seconds.
    /// </summary>
    internal static class Dialogs
    {
        /// <summary>Counts the operations started and the callbacks posted that haven't run yet.</summary>
        private sealed class CountingContext : SynchronizationContext
        {
            private readonly WindowsFormsSynchronizationContext _forms = new WindowsFormsSynchronizationContext();
            public int Pending;
            public override SynchronizationContext CreateCopy() => this;
            public override void OperationStarted() => Interlocked.Increment(ref Pending);
            public override void OperationCompleted() => Interlocked.Decrement(ref Pending);
            public override void Send(SendOrPostCallback callback, object state) => _forms.Send(callback, state);

            public override void Post(SendOrPostCallback callback, object state)
            {
                Interlocked.Increment(ref Pending);
                _forms.Post(s => { try { callback(s); } finally { Interlocked.Decrement(ref Pending); } }, state);
            }
        }

        public static List<string> Run(Action job)
        {
            var seen = new List<string>();
            var before = SynchronizationContext.Current;
            var context = new CountingContext();
            SynchronizationContext.SetSynchronizationContext(context);
            // Else Mono puts a context of its own in place when the first control is made.
            WindowsFormsSynchronizationContext.AutoInstall = false;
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
                while (Application.OpenForms.Count > 0 || context.Pending > 0)
                {
                    if (clock.Elapsed.TotalSeconds > 20) throw new TimeoutException("The job did not finish.");
                    Application.DoEvents();
                    Thread.Sleep(20);
                }
            }
            finally
            {
                timer.Dispose();
                WindowsFormsSynchronizationContext.AutoInstall = true;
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
