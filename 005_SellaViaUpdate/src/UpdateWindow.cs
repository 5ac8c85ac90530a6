/*
 * A fixed-size dialog that starts an update search on the thread pool once the form is shown. It
 * passes the manager's progress and completion reports back to the UI thread through the
 * SynchronizationContext captured at that moment. Callers go through ShowDialog(Version) so the
 * current version is stored before Search reads it. The progress bar and the link label share one
 * slot, and ShowResult hides the bar and shows the link only when an update is found. Closing the
 * form in any way asks the manager to cancel the search.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using SellaVia.Update.Contracts;

namespace SellaVia.Update.WpfDialog
{
    /// <summary>
    /// Searches for a newer version of the running program, shows the progress and then the result.
    /// </summary>
    public class UpdateWindow : Form
    {
        private readonly Label _status = new Label();
        private readonly ProgressBar _progress = new ProgressBar();
        private readonly LinkLabel _link = new LinkLabel();
        private readonly UpdateManager _manager = new UpdateManager();
        private Version _currentVersion;
        /// <summary>
        /// Set only in Search, on the UI thread; both manager handlers post through it, so it must
        /// be set before any report arrives.
        /// </summary>
        private SynchronizationContext _uiContext;

        public UpdateWindow()
        {
            Text = "Nach Updates suchen";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(420, 130);
            _status.SetBounds(12, 12, 396, 40);
            _progress.SetBounds(12, 56, 396, 20);
            // Same bounds as the progress bar, because the link takes the bar's place once a found
            // update is shown.
            _link.SetBounds(12, 56, 396, 20);
            _link.Visible = false;
            _link.LinkClicked += (sender, e) => Process.Start(_link.Text);
            Button close = new Button { Text = "Schließen", DialogResult = DialogResult.Cancel };
            close.SetBounds(333, 95, 75, 25);
            CancelButton = close;
            Controls.AddRange(new Control[] { _status, _progress, _link, close });

            // UpdateManager reports from the thread it pings on or from the download's callback.
            _manager.ProgressChanged += percent => _uiContext.Post(state => _progress.Value = percent, null);
            _manager.SearchCompleted += result => _uiContext.Post(state => ShowResult(result), null);
            Shown += (sender, e) => Search();
            // Fires for the Schließen button, the Escape key and the window's own close box alike.
            FormClosing += (sender, e) => _manager.CancelUpdateSearch();
        }

        /// <summary>
        /// Stores the version first, because Search reads it when the Shown event fires inside
        /// ShowDialog.
        /// </summary>
        public DialogResult ShowDialog(Version currentVersion)
        {
            _currentVersion = currentVersion;
            return ShowDialog();
        }

        private void Search()
        {
            _uiContext = SynchronizationContext.Current;
            _status.Text = string.Format("Suche nach einer neueren Version von {0} {1} ...", Application.ProductName, _currentVersion);
            ProgramData data = new ProgramData { Name = Application.ProductName, MajorRelease = _currentVersion.Major.ToString(), MinorRelease = _currentVersion.Minor.ToString(), Build = _currentVersion.Build.ToString(), Revision = _currentVersion.Revision.ToString() };
            // Runs the search off the UI thread so the dialog stays responsive; results come back
            // through the handlers wired in the constructor.
            ThreadPool.QueueUserWorkItem(state => _manager.SearchUpdate(data));
        }

        /// <summary>
        /// Runs on the UI thread via the posted callback; any status other than UpdateFound or
        /// NoUpdateFound, such as an error or a cancellation, gets the failure message.
        /// </summary>
        private void ShowResult(IUpdateResult result)
        {
            _progress.Visible = false;
            if (result.Status == UpdateState.UpdateFound)
            {
                _status.Text = string.Format("Version {0} von {1} steht zum Download bereit:", result.Version, Application.ProductName);
                _link.Text = result.UpdateLink;
                _link.Visible = true;
            }
            else if (result.Status == UpdateState.NoUpdateFound)
                _status.Text = string.Format("{0} {1} ist aktuell.", Application.ProductName, _currentVersion);
            else
                _status.Text = "Die Suche nach Updates ist fehlgeschlagen: Der Update-Server hat nicht geantwortet oder seine Update-Informationen waren nicht lesbar.";
        }
    }
}
