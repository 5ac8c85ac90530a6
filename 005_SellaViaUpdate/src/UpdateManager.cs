/*
 * Finds out whether a newer version of a program exists by downloading an XML update list and
 * comparing it with the caller's version data. SearchUpdate pings the list's host, starts an
 * asynchronous download to a per-user file under local application data and returns at once; the
 * WebClient completion handler checks the download, runs VersionComparer on the saved file and
 * raises SearchCompleted. The steps share the _updateResult field, whose Status goes to Searching
 * and then to a final state. Subscribe to SearchCompleted first, because a failed ping or download
 * start raises it before SearchUpdate returns.
 */
using System;
using System.ComponentModel;
using System.Net;
using System.IO;
using System.Net.NetworkInformation;
using SellaVia.Update.Contracts;

namespace SellaVia.Update
{
    /// <summary>
    /// Update-Manager for Dalnono Products
    /// </summary>
    public class UpdateManager
    {
        #region Fields (6) 

        private const string UpdateInfoFilePath = "ftp://updates.example/InfoFiles/UpdateInfo.xml";
        private Uri _updateInfoFileUri = null;
        private WebClient _webClient = null;
        private string _localFileName = "";
        private IUpdateResult _updateResult = null;
        private IProgramData _programData = null;

        #endregion Fields 

        #region Delegates and Events (2) 

        // Events (2) 

        public event SearchProgressChangedHandler ProgressChanged;

        public delegate void SearchProgressChangedHandler(int percent);

        public event SearchProgressCompleteHandler SearchCompleted;

        /// <summary>
        /// Receives the final result, whose Status is Cancelled, ErrorOccurred, UpdateFound or
        /// NoUpdateFound.
        /// </summary>
        public delegate void SearchProgressCompleteHandler(IUpdateResult result);

        #endregion Delegates and Events 

        #region Constructors (1) 

        public UpdateManager()
        {
            _localFileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "DalnonoUpdateManager", "Updates", "UpdateInfo.xml");
            // The environment variable SELLAVIA_UPDATE_INFO_URI, when set, replaces the default address.
            _updateInfoFileUri = new Uri(Environment.GetEnvironmentVariable("SELLAVIA_UPDATE_INFO_URI") ?? UpdateInfoFilePath);
            _webClient = new WebClient();
            _webClient.DownloadProgressChanged += new DownloadProgressChangedEventHandler(_webClient_DownloadProgressChanged);
            _webClient.DownloadFileCompleted += new AsyncCompletedEventHandler(_webClient_DownloadFileCompleted);
            _updateResult = new UpdateResult();
        }

        #endregion Constructors 

        #region Methods (6) 

        // Public Methods (2) 

        public IUpdateResult SearchUpdate(IProgramData data)
        {
            _programData = data;

            if(ConnectUpdateServer())
                GetUpdateInfo();
            
            // A finished comparison replaces _updateResult with a new object, so read the final
            // outcome from the SearchCompleted argument rather than from this return value.
            return _updateResult;
        }

        public void CancelUpdateSearch()
        {
            // CancelAsync makes the completion handler run with Cancelled set, which reports
            // UpdateState.Cancelled.
            if (_updateResult.Status == UpdateState.Searching)
                _webClient.CancelAsync();
        }

        // Private Methods (4) 

        private void CompareVersion()
        {
            VersionComparer comparer = new VersionComparer();
            // Replaces the shared result, so the link and version of a found update reach
            // SearchCompleted through this field.
            _updateResult = comparer.Compare(_programData, _localFileName);
        }

        private void GetUpdateInfo()
        {
            if (!Directory.Exists(Path.GetDirectoryName(_localFileName)))
                Directory.CreateDirectory(Path.GetDirectoryName(_localFileName));
            try
            {
                // WebClient allows one transfer at a time; starting a second search while one runs
                // throws, which is reported as ErrorOccurred.
                _webClient.DownloadFileAsync(_updateInfoFileUri, _localFileName);
                _updateResult.Status = UpdateState.Searching;
            }
            catch (Exception)
            {
                _updateResult.Status = UpdateState.ErrorOccurred;
                fireSearchCompleted(_updateResult);
            }
        }

        private bool FileSizeNotNull()
        {
            if (File.Exists(_localFileName))
            {
                FileInfo fileInfo = new FileInfo(_localFileName);

                if (fileInfo.Length > 0)
                    return true;
            }

            return false;
        }

        private bool ConnectUpdateServer()
        {
            Ping ping = new Ping();

            try
            {
                // Authority is the host, plus the port when it is not the scheme's default; only a
                // TimedOut reply or an exception, such as an unresolvable host, counts as
                // unreachable.
                PingReply reply = ping.Send(_updateInfoFileUri.Authority);

                if (reply.Status.Equals(IPStatus.TimedOut))
                    throw new Exception();
            }
            catch (Exception)
            {
                _updateResult.Status = UpdateState.ErrorOccurred;
                fireSearchCompleted(_updateResult);
                return false;
            }

            return true;
        }

        private void _webClient_DownloadFileCompleted(object sender, AsyncCompletedEventArgs e)
        {
            if (e.Cancelled)
                _updateResult.Status = UpdateState.Cancelled;
            else
            {
                if (e.Error != null)
                    _updateResult.Status = UpdateState.ErrorOccurred;
                else
                {
                    // A missing or empty file counts as a failed download before any parsing is
                    // tried.
                    if (!FileSizeNotNull())
                        _updateResult.Status = UpdateState.ErrorOccurred;
                    else
                    {
                        try
                        {
                            CompareVersion();
                        }
                        catch (Exception)
                        {
                            // A malformed list or a non-numeric installed version ends here; the
                            // status goes on the result object in use before the comparison.
                            _updateResult.Status = UpdateState.ErrorOccurred;
                        }
                    }
                }
            }

            fireSearchCompleted(_updateResult);
        }

        private void _webClient_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            if (ProgressChanged != null)
                ProgressChanged(e.ProgressPercentage);
        }

        protected void fireSearchCompleted(IUpdateResult result)
        {
            // Sends the _updateResult field, not the argument; every call here passes that same
            // field.
            if (SearchCompleted != null)
                SearchCompleted(_updateResult);
        }

        #endregion Methods 
    }
}
