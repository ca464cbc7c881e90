/*
 * Describes one upgrade step from a database version to a higher one, together with the SQL
 * statements that perform it.
 */
using System;
using System.Collections.Generic;

namespace SageL50Shell.Core.UpgradeManager
{
    public class UpgradeScript
    {
        #region Fields (Private)

        private string _fromVersion;
        private string _toVersion;
        private List<string> _scripts;
        
        #endregion

        #region Properties (Public)

        public string FromVersion { get { return _fromVersion; } }
        public string ToVersion { get { return _toVersion; } }
        public List<string> Scripts { get { return _scripts; } }

        #endregion

        #region Constructors (Public)

        public UpgradeScript(string fromVersion, string toVersion, string sqlScript)
        {
            #region Version Validation

            if (new Version(toVersion) <= new Version(fromVersion))
                throw new Exception("Upgrade Script Error! FromVersion must be lower than ToVersion");

            #endregion

            #region Initializations

            _fromVersion = fromVersion;
            _toVersion = toVersion;
            _scripts = new List<string>();
            // A null or empty script leaves the list empty; more statements can be added through
            // Scripts.
            if (!string.IsNullOrEmpty(sqlScript))
                _scripts.Add(sqlScript);

            #endregion
        } 
        

        #endregion
    }
}
