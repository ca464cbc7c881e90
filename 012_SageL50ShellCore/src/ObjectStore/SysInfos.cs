/*
 * Typed collection of SysInfo rows read through Component.DataServer, so it needs initialization
 * first; rows added through it are marked as new.
 */
using SageL50Shell.Core.ObjectStore.PersistentObjects;
using System.Data;

namespace SageL50Shell.Core.ObjectStore
{
    internal class SysInfos : PersistentSysInfoCollection<SysInfo>
    {
        public SysInfos()
            : base(Component.DataServer)
        {
        }

        protected override object AddNewCore()
        {
            SysInfo sys = (SysInfo)base.AddNewCore();
            sys.RowState = DataRowState.Added;
            return sys;
        }
    }
}
