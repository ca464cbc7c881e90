using System;
using System.Collections.Generic;

namespace SageL50Shell.Core.UpgradeManager
{
    public class UpgradeScripts : List<UpgradeScript>
    {
        #region Public Methods

        public void Add(UpgradeScript item)
        {
            //Validate all script versions are sequential
            if (this.Count == 0)
            {
                //First Item must have a FromVersion of 1.0.0.0
                if (item.FromVersion != "1.0.0.0")
                {
                    throw new Exception("Upgrade Script Error! The 1st script MUST have a FromVersion='1.0.0.0'");
                }
            }
            else if (item.FromVersion != this[this.Count - 1].ToVersion) //Next Upgrade Script Item's FromVersion myst match the last upgrade script item ToVersion
            {
                throw new Exception("Upgrade script error! All database upgrade scripts must be sequential");
            }

            base.Add(item);
        }

        #endregion
    }
}
