using System;
using System.Collections.Generic;

namespace SageL50Shell.Core.UpgradeManager
{
    public class UpgradeScripts : List<UpgradeScript>
    {
        #region Methods (Public)

        public new void Add(UpgradeScript item)
        {
            if (Count == 0)
            {
                if (item.FromVersion != "1.0.0.0")
                    throw new Exception("Upgrade Script Error! The 1st script MUST have a FromVersion='1.0.0.0'");
            }
            else
            {
                if (item.FromVersion != this[Count - 1].ToVersion)
                    throw new Exception("Upgrade script error! All database upgrade scripts must be sequential");
            }

            base.Add(item);
        }

        #endregion
    }
}
