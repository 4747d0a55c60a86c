/*
 * Wraps a WebClient download in a small fixed dialog. SetWebClient must run before the download
 * starts so that progress events reach the bar, and the replacing Show keeps a silent form hidden.
 */
using System;
using System.Drawing;
using System.Net;
using System.Windows.Forms;

namespace pelvato
{
    /// <summary>
    /// Shows the progress of one WebClient download, with a Cancel button that cancels it. A silent
    /// form is never shown.
    /// </summary>
    internal class DownloadProgressForm : Form
    {
        private readonly ProgressBar _progress = new ProgressBar();
        private readonly Button _cancel = new Button();
        private WebClient _client;

        public bool IsSilent { get; set; }

        public DownloadProgressForm()
        {
            Text = "Downloading";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(320, 80);
            _progress.SetBounds(12, 12, 296, 23);
            _cancel.SetBounds(233, 45, 75, 23);
            _cancel.Text = "Cancel";
            // Until SetWebClient has run, the null-conditional call makes Cancel do nothing.
            _cancel.Click += (s, e) => _client?.CancelAsync();
            Controls.Add(_progress);
            Controls.Add(_cancel);
        }

        public void SetWebClient(WebClient client)
        {
            _client = client;
            // ProgressPercentage runs from 0 to 100, which matches the bar's default range.
            _client.DownloadProgressChanged += (s, e) => _progress.Value = e.ProgressPercentage;
        }

        public new void Show()
        {
            // This hides Form.Show rather than overriding it, so a call made through a Form-typed
            // reference still shows a silent form.
            if (!IsSilent) { base.Show(); }
        }
    }
}
