/*
 * Parses an update list XML file into ProgramUpdateData objects kept in Programs. Load expects a
 * root element with a Programs child holding Program elements; each needs a Name attribute and
 * MajorRelease, MinorRelease, Build, PatchLevel and Link children carrying Number or Uri
 * attributes.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace SellaVia.Update
{
    class UpdateInfoModel
    {
        #region Fields (1) 

        private List<ProgramUpdateData> _programmList;

        #endregion Fields 

        #region Constructors (1) 

        public UpdateInfoModel()
        {
            Programs = new List<ProgramUpdateData>();
        }

        #endregion Constructors 

        #region Properties (1) 

        public List<ProgramUpdateData> Programs
        {
            get { return _programmList; }
            set { _programmList = value; }
        }

        #endregion Properties 

        #region Methods (1) 

        /// <summary>
        /// Appends to Programs without clearing it, so loading twice lists each entry twice; a
        /// missing element or attribute raises NullReferenceException, which the catch passes on
        /// unchanged.
        /// </summary>
        public void Load(string modelSource)
        {
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                // With no resolver, external DTDs and entities named in the file are not fetched.
                xmlDoc.XmlResolver = null;
                xmlDoc.Load(modelSource);
                if (xmlDoc.InnerXml.Length > 0)
                {
                    // The path is relative to the root element, whatever its name, so only a
                    // direct Programs child is found.
                    XmlNode programs = xmlDoc.DocumentElement.SelectSingleNode("Programs");

                    if (programs != null)
                    {
                        XmlNodeList list = programs.SelectNodes("Program");

                        foreach (XmlNode programm in list)
                        {
                            ProgramUpdateData data = new ProgramUpdateData();
                            data.Name = programm.Attributes["Name"].Value;
                            data.MajorRelease = programm.SelectSingleNode("MajorRelease").Attributes["Number"].Value;
                            data.MinorRelease = programm.SelectSingleNode("MinorRelease").Attributes["Number"].Value;
                            data.Build = programm.SelectSingleNode("Build").Attributes["Number"].Value;
                            data.Revision = programm.SelectSingleNode("PatchLevel").Attributes["Number"].Value;
                            data.Link = programm.SelectSingleNode("Link").Attributes["Uri"].Value;
                            Programs.Add(data);
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion Methods 
    }
}
