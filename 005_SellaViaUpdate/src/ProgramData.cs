/*
 * Plain holder for a program's name and its four version parts, each kept as a string; callers
 * fill it with the installed program's values and pass it to UpdateManager.SearchUpdate.
 */
using SellaVia.Update.Contracts;

namespace SellaVia.Update
{
    public class ProgramData : IProgramData
    {
        #region Fields (5) 

        private string _name;
        private string _majorVersion;
        private string _minorVersion;
        private string _revision;
        private string _build;

        #endregion Fields 

        #region Properties (5) 

        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        /// <summary>
        /// VersionComparer reads this and the other three version parts with int.Parse, so each
        /// must hold a decimal integer or the comparison fails.
        /// </summary>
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

        #endregion Properties 
    }
}
