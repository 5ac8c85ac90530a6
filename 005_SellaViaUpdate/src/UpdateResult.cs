/*
 * Outcome of one update search; UpdateLink and Version are set only when VersionComparer finds a
 * newer entry and otherwise stay null.
 */
using System;
using SellaVia.Update.Contracts;

namespace SellaVia.Update
{
    class UpdateResult : IUpdateResult
    {
        #region Fields (3) 

        private string _updateLink;
        private UpdateState _updateState;
        private String _version;

        #endregion Fields 

        #region Properties (3) 

        public String UpdateLink
        {
            get { return _updateLink; }
            set { _updateLink = value; }
        }

        public UpdateState Status
        {
            get { return _updateState; }
            set { _updateState = value; }
        }

        /// <summary>
        /// Built from the list's own version strings, not from the parsed numbers.
        /// </summary>
        public String Version
        {
            get { return _version; }
            set { _version = value; }
        }

        #endregion Properties 
    }
}
