/*
 * Decides whether the update list file names a newer version of the given program than the
 * installed one. Compare loads the file into UpdateInfoModel, takes entries whose name matches
 * exactly, and orders versions by major, minor, build, then revision.
 */
using System;
using SellaVia.Update.Contracts;


namespace SellaVia.Update
{
    class VersionComparer
    {
        #region Methods (1) 

        public IUpdateResult Compare(IProgramData data, string infoFilePath)
        {
            bool isInXmlDatabase = false;
            IUpdateResult _updateResult = new UpdateResult();
            UpdateInfoModel _model = new UpdateInfoModel();
            _model.Load(infoFilePath);
            Version sourceVersion = null, comparedVersion = null;
            int majorRelease;
            int minorRelease;
            int build;
            int revision;

            foreach (ProgramUpdateData pData in _model.Programs)
            {
                if (data.Name.Equals(pData.Name))
                {
                    isInXmlDatabase = true;
                    // Installed values use int.Parse and throw on non-numeric text, while listed
                    // values use TryParse and become 0 when unreadable; a negative part makes the
                    // Version constructor throw.
                    sourceVersion = new Version(int.Parse(data.MajorRelease), int.Parse(data.MinorRelease), int.Parse(data.Build), int.Parse(data.Revision));
                    Int32.TryParse(pData.MajorRelease, out majorRelease);
                    Int32.TryParse(pData.MinorRelease, out minorRelease);
                    Int32.TryParse(pData.Build, out build);
                    Int32.TryParse(pData.Revision, out revision);
                    comparedVersion = new Version(majorRelease, minorRelease, build, revision);

                    if (sourceVersion.CompareTo(comparedVersion) < 0)
                    {
                        _updateResult.Status = UpdateState.UpdateFound;
                        _updateResult.UpdateLink = pData.Link;
                        // TrimEnd drops dots left by empty trailing parts, so "1.2.." becomes
                        // "1.2".
                        _updateResult.Version = string.Format("{0}.{1}.{2}.{3}", pData.MajorRelease, pData.MinorRelease, pData.Build, pData.Revision).TrimEnd('.');
                    }
                    else
                        _updateResult.Status = UpdateState.NoUpdateFound;
                }
            }

            if (!isInXmlDatabase)
                _updateResult.Status = UpdateState.NoUpdateFound;

            return _updateResult;
        }

        #endregion Methods 

    }
}
