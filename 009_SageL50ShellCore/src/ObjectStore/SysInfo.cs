/*
 * SysInfo is the concrete record type and SysInfos is its collection, bound to the connection from
 * Component.DataServer. AddNewCore marks each new SysInfo as Added after the base has attached the
 * server.
 */
using SageL50Shell.Core.ObjectStore.PersistentObjects;
using Obtaza.Data.Core;
using System.Data.OleDb;
using System.Data;

namespace SageL50Shell.Core.ObjectStore
{
    internal class SysInfo:PersistentSysInfo
    {
        public SysInfo()
        {
            
        }

    }
    
    internal class SysInfos: PersistentSysInfoCollection<SysInfo> 
    {

        public SysInfos():
            base(SageL50Shell.Core.Component.DataServer)
        {
            
        }

        protected override object AddNewCore()
        {
            SysInfo oSysInfo = (SysInfo)base.AddNewCore();
            oSysInfo.RowState = DataRowState.Added;
            return oSysInfo;
        }
    }
    

}
