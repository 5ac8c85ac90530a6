/*
 * Internal record of one Program entry read from the downloaded update list, with the same name
 * and version fields as ProgramData plus a download link.
 */
using SellaVia.Update.Contracts;

namespace SellaVia.Update
{
    class ProgramUpdateData : IProgramData
    {
        #region Fields (6) 

        private string _name;
        private string _majorVersion;
        private string _minorVersion;
        private string _revision;
        private string _build;
        private string _download;

        #endregion Fields 

        #region Properties (6) 

        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        public string MajorRelease
        {
            get { return _majorVersion; }
            set { _majorVersion = value; }
        }

        public string MinorRelease
        {
            get { return _minorVersion; }
            set { _minorVersion = value; }
        }

        /// <summary>
        /// Filled from the PatchLevel element, and compared as the fourth, lowest-ranked part of
        /// the version.
        /// </summary>
        public string Revision
        {
            get { return _revision; }
            set { _revision = value; }
        }

        public string Build
        {
            get { return _build; }
            set { _build = value; }
        }

        /// <summary>
        /// Copied into the result's UpdateLink only when this entry is newer than the installed
        /// program.
        /// </summary>
        public string Link
        {
            get { return _download; }
            set { _download = value; }
        }

        #endregion Properties 
    }
}
