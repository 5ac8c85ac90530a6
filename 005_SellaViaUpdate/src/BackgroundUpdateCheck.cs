using System;
using System.Diagnostics;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SellaVia.Update.Contracts;

namespace SellaVia.Update.WpfDialog
{
    /// <summary>
    /// Searches in the background for a newer version of the running program and tells the user when one is found.
    /// </summary>
    public class BackgroundUpdateCheck
    {
        private SynchronizationContext _uiContext;
        private string _productName;

        /// <summary>Raised on the caller's thread once the search has ended, whatever its outcome.</summary>
        public event EventHandler UpdateSearchCompleted;

        public void Start(string productName)
        {
            _productName = productName;
            _uiContext = SynchronizationContext.Current ?? new SynchronizationContext();
            Version version = Assembly.GetEntryAssembly().GetName().Version;
            ProgramData data = new ProgramData { Name = productName, MajorRelease = version.Major.ToString(), MinorRelease = version.Minor.ToString(), Build = version.Build.ToString(), Revision = version.Revision.ToString() };
            UpdateManager manager = new UpdateManager();
            // UpdateManager reports from the thread it pings on or from the download's callback.
            manager.SearchCompleted += result => _uiContext.Post(state => OnSearchCompleted(result), null);
            ThreadPool.QueueUserWorkItem(state => manager.SearchUpdate(data));
        }

        private void OnSearchCompleted(IUpdateResult result)
        {
            if (UpdateSearchCompleted != null)
                UpdateSearchCompleted(this, EventArgs.Empty);

            if (result.Status == UpdateState.UpdateFound &&
                MessageBox.Show(string.Format("Version {0} von {1} ist verfügbar:{2}{3}{2}{2}Download-Link jetzt öffnen?", result.Version, _productName, Environment.NewLine, result.UpdateLink),
                    _productName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes)
                Process.Start(result.UpdateLink);
        }
    }
}
