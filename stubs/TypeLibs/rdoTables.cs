// Stand-in for rdoTables of the RDO 2.0 type library, which can't be had here. MigV2 names it as a
// parameter type (_MigBase.ItemExistsInTables) and calls none of its members.
namespace RDO
{
    using System.Runtime.InteropServices;

    [ComImport, Guid("88B87D13-58AA-4664-AE1A-5FA71787FA93")]
    public interface rdoTables
    {
    }
}
