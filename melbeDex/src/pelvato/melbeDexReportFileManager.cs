/*
 * Fetches the report definition XML from the URL in the settings into a uniquely named temp file,
 * then copies it over melbeDexReports.xml in the application folder. A DownloadProgressForm tracks
 * the download, and the completion callback decides the outcome and closes that form. The
 * _issilent field is shared by the public entry point, the callback and HandleWebException. It
 * must be set before StartDownload runs, and it turns every message box off.
 */
using System;
using System.IO;
using System.Net;
using System.Windows.Forms;

namespace pelvato
{
    internal class melbeDexReportFileManager
    {
        /// <summary>
        /// The flag goes into a field rather than being passed along, because the completion
        /// callback and HandleWebException read it when they run, after this call has returned.
        /// </summary>
        public void DownloadReportDefinitionFile(string applicationPath, bool isSilent = false)
        {
            _issilent = isSilent;
            StartDownload(Properties.Settings.Default.ReportDefinitionUrl, applicationPath);
        }


        /// <summary>
        /// Failures before the transfer begins, such as a malformed URL rejected by the Uri
        /// constructor, land in the outer catch. Failures during the transfer arrive in
        /// DownloadFileCompleted instead.
        /// </summary>
        private void StartDownload(string url, string applicationPath)
        {
            try
            {

                // Build a unique temp file path and the destination path
                string tempPath = Path.Combine(Path.GetTempPath(), $"melbeDexReportDef_{Guid.NewGuid()}.xml");
                // The destination name is fixed, so each successful download replaces the previous
                // file.
                string destPath = Path.Combine(applicationPath, "melbeDexReports.xml");

                // Show download progress form
                DownloadProgressForm downloadForm = new DownloadProgressForm();
                // The form copies the silent flag, so its Show does nothing when the download is
                // silent.
                downloadForm.IsSilent = _issilent;
                downloadForm.TopMost = true;

                // Create WebClient with proxy support
                using (WebClient downloader = CreateProxyAwareWebClient())
                {
                    // This wires the bar to the client's progress events and the Cancel button to
                    // CancelAsync.
                    downloadForm.SetWebClient(downloader);

                    // Exactly one of three branches runs: cancelled, failed or succeeded. Only the
                    // missing-file case returns early, and every other path reaches the Close at
                    // the end.
                    downloader.DownloadFileCompleted += (s, e) =>
                    {
                        // A cancel from the form's button leaves a partial temp file. It is
                        // deleted here, and any error from the delete is ignored.
                        if (e.Cancelled)
                        {
                            // Clean up temp file if cancelled
                            try { File.Delete(tempPath); } catch { }
                        }
                        else if (e.Error != null)
                        {
                            // Handle different types of errors
                            if (e.Error is WebException webEx)
                            {
                                // WebExceptions carry a status, which HandleWebException turns
                                // into a specific explanation.
                                HandleWebException(webEx, "downloading Report Definition");
                            }
                            else
                            {
                                // Other errors only get their own message, and no message appears
                                // when silent.
                                if (!_issilent)
                                {
                                    MessageBox.Show($"Error downloading report definition: {e.Error.Message}",
                                                  "Download Error",
                                                  MessageBoxButtons.OK,
                                                  MessageBoxIcon.Error);
                                }
                            }
                            // Clean up temp file
                            try { File.Delete(tempPath); } catch { }
                        }
                        else
                        {
                            // Download successful
                            try
                            {
                                // Verify file exists
                                if (!File.Exists(tempPath))
                                {
                                    // The transfer reported success but no file exists, so the
                                    // existing destination file is left untouched.
                                    if (!_issilent)
                                    {
                                        MessageBox.Show("The report definition file download appears to have been blocked or corrupted. " +
                                                      "This may be due to firewall restrictions. Please contact your system administrator.",
                                                      "Download Issue",
                                                      MessageBoxButtons.OK,
                                                      MessageBoxIcon.Warning);
                                    }
                                    // The form is closed here because the return skips the Close
                                    // at the end of the callback.
                                    downloadForm.Close();
                                    return;
                                }

                                // Copy the file to the destination (overwrite if exists)
                                File.Copy(tempPath, destPath, true);

                                // Reaching this point means the copy succeeded and the destination
                                // was overwritten.
                                if (!_issilent)
                                {
                                    MessageBox.Show("The melbeDex report definition file has been downloaded and saved to your computer.",
                                                    "Download Complete",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information);
                                }
                            }
                            catch (Exception ex)
                            {
                                // A failed copy does not delete the temp file, which is why its
                                // path is shown so the user can place it by hand.
                                if (!_issilent)
                                {
                                    MessageBox.Show($"Unexpected Problem: {ex.Message}\n\n" +
                                                  $"The report definition file has been downloaded to: {tempPath}",
                                                  "Download Error",
                                                  MessageBoxButtons.OK,
                                                  MessageBoxIcon.Error);
                                }
                            }
                        }

                        // This closes the dialog after a cancel, an error or a successful copy.
                        downloadForm.Close();
                    };

                    // DownloadFileAsync returns at once, so the dialog is shown first and the
                    // completion callback does all the remaining work later.
                    downloadForm.Show();
                    downloader.DownloadFileAsync(new Uri(url), tempPath);
                }
            }
            catch (Exception ex)
            {
                if (!_issilent)
                {
                    MessageBox.Show($"Error preparing download: {ex.Message}",
                                    "Download Error",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// The client uses the system's default proxy with the current user's network credentials.
        /// If that setup throws, the empty catch returns the client as it stands. For example, a
        /// null default proxy fails on the Credentials line, so neither the proxy nor the
        /// User-Agent header is set.
        /// </summary>
        private WebClient CreateProxyAwareWebClient()
        {
            WebClient client = new WebClient();

            try
            {
                // Get system proxy settings
                IWebProxy proxy = WebRequest.DefaultWebProxy;

                // Set credentials for proxy authentication (use default network credentials)
                proxy.Credentials = CredentialCache.DefaultNetworkCredentials;

                // This line runs only if setting the credentials did not throw.
                client.Proxy = proxy;

                // Set user agent and headers
                client.Headers.Add("User-Agent", "melbeDex Update Client");
            }
            catch (Exception)
            {
            }

            return client;
        }


        /// <summary>
        /// The message is built as a prefix naming the operation plus a status-specific reason. For
        /// example, a Timeout while downloading gives "Network error while downloading Report
        /// Definition: The connection timed out…".
        /// </summary>
        private void HandleWebException(WebException ex, string operation)
        {
            string message = $"Network error while {operation}: ";

            switch (ex.Status)
            {
                case WebExceptionStatus.ConnectFailure:
                    message += "Failed to connect to server. This may be due to firewall restrictions.";
                    break;
                case WebExceptionStatus.TrustFailure:
                    message += "The server's security certificate was not trusted. This may be due to a school network using HTTPS inspection.";
                    break;
                case WebExceptionStatus.SecureChannelFailure:
                    message += "Failed to establish a secure connection (SSL/TLS). This may be due to a security restriction or HTTPS inspection.";
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure:
                    message += "Unable to resolve proxy server address. Please check your proxy settings.";
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    message += "Unable to resolve server address. The server may be unavailable or your internet connection may be down.";
                    break;
                case WebExceptionStatus.Timeout:
                    message += "The connection timed out. The server may be slow or unavailable.";
                    break;
                default:
                    // Statuses not listed, such as a protocol error with a response, fall through
                    // to here. A 404 would read "Server returned error: 404" followed by the
                    // server's description.
                    if (ex.Response is HttpWebResponse httpResponse)
                    {
                        message += $"Server returned error: {(int)httpResponse.StatusCode} {httpResponse.StatusDescription}";
                    }
                    else
                    {
                        // With no HTTP response, the exception's own text is used.
                        message += ex.Message;
                    }
                    break;
            }

            // The advice to contact an administrator is added to every variant, but only when the
            // download is not silent.
            if (!_issilent)
            {
                MessageBox.Show(message + "\n\nContact your system administrator if this problem persists.",
                              "Connection Error",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// This field is overwritten on each call to DownloadReportDefinitionFile.
        /// </summary>
        private bool _issilent;
    }
}
