// Stand-in for the Access database engine's DAO (Microsoft.Office.Interop.Access.Dao): only DBEngine.CompactDatabase as
// dbsrv calls it. Without the Access engine the compacted copy is a plain copy of the source file; a missing source or
// an existing destination is refused as the engine refuses them.
using System.IO;

namespace Microsoft.Office.Interop.Access.Dao
{
    public class DBEngine
    {
        public void CompactDatabase(string SrcName, string DstName, object DstLocale, object Options, object SrcLocale)
        {
            File.Copy(SrcName, DstName, false);
        }
    }
}
