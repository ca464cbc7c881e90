/*
 * Concrete SysInfo row type that adds nothing to PersistentSysInfo; its empty constructor leaves
 * field registration and defaults to the base constructor.
 */
using SageL50Shell.Core.ObjectStore.PersistentObjects;

namespace SageL50Shell.Core.ObjectStore
{
    //********************************************************** 
    // Class Name : SageL50Shell.Core.ObjectStore.SysInfo
    // Implements : SageL50Shell.Core.ObjectStore.PersistentObjects.PersistentSysInfo
    //********************************************************** 
    internal class SysInfo : PersistentSysInfo
    {
        public SysInfo()
        {
        }
    }
}
