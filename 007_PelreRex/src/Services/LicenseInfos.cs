/*
 * A list of loaded licenses, searched by product code alone or by product and customer code
 * together. Both lookups scan in list order and stop at the first match; GetInfo returns null when
 * nothing matches.
 */
using PelreRex.Exceptions;
using PelreRex.Security;
using System;
using System.Collections.Generic;

namespace PelreRex.Services
{
    class LicenseInfos : List<LicenseInfo>
    {
        public Boolean Contains(string productCode)
        {
            foreach (LicenseInfo info in this)
            {
                if (info.productCode == productCode) { return true; }
            }

            return false;
        }

        public LicenseInfo GetInfo(string clientCode, string productCode)
        {
            foreach (LicenseInfo info in this)
            {
                if (info.productCode == productCode && info.customerCode == clientCode) { return info; }
            }

            return null;
        }
    }
}
