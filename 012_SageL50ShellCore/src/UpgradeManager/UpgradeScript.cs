/*
 * Describes one upgrade step: a starting version, a higher target version, and the SQL statements
 * that move the database from one to the other.
 */
using System;
using System.Collections.Generic;

namespace SageL50Shell.Core.UpgradeManager
{
    public class UpgradeScript
    {
        #region Constructors

        /// <summary>
        /// Create an Upgrade script manually.  Validation on upgrade version are done when script added to upgrade script list
        /// </summary>
        /// <param name="fromVersion"></param>
        /// <param name="toVersion"></param>
        /// <param name="sqlScript"></param>
        public UpgradeScript(string fromVersion, string toVersion, string sqlScript)
        {
            if (new Version(toVersion) <= new Version(fromVersion))
            {
                throw new Exception("Upgrade Script Error! FromVersion must be lower than ToVersion");
            }
            _fromVersion = fromVersion;
            _toVersion = toVersion;
            _scripts = new List<string>();
            if (!String.IsNullOrEmpty(sqlScript))
            {
                _scripts.Add(sqlScript);
            }
        }

        #endregion

        #region Database Update Versions
        #region ReplaceWithGeneratedFieldTemplate:FullPropertyStrings(DatabaseFromVersion,databaseFromVersion)
        private string _fromVersion;
        public string FromVersion
        {
            get
            { return _fromVersion; }
        }

        #endregion
        #region ReplaceWithGeneratedFieldTemplate:FullPropertyStrings(DatabaseToVersion,databaseToVersion)
        private string _toVersion;
        public string ToVersion
        {
            get
            { return _toVersion; }
        }

        #endregion

        #endregion

        #region SQL Scripts
        #region ReplaceWithGeneratedFieldTemplate:FullPropertyStrings(DatabaseUpgradeScripts,databaseUpgradeScripts)
        private List<string> _scripts;
        /// <summary>
        /// Returns the list itself, so callers can add further statements after construction; an
        /// empty sqlScript leaves it empty.
        /// </summary>
        public List<string> Scripts
        {
            get
            { return _scripts; }
        }

        #endregion
        #endregion
    }
}
