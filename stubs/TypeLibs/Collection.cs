// Stand-in for the Collection of the Visual Basic 6 run time's type library (VBA), which can't be
// had here: its interface and coclass, with only the members that the MigV2 stand-in server and
// the example call. The object behind it is the stand-in server's (stubs/MigV2Server).
namespace VBA
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("F65EF5DA-8EBE-4A5E-A0B2-428CEBC5A66F")]
    public interface _Collection
    {
        /// <summary>The item at a 1-based position.</summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        object Item([In, MarshalAs(UnmanagedType.Struct)] object Index);

        void Add([In, MarshalAs(UnmanagedType.Struct)] object Item);

        int Count();
    }

    [ComImport, Guid("F65EF5DA-8EBE-4A5E-A0B2-428CEBC5A66F"), CoClass(typeof(CollectionClass))]
    public interface Collection : _Collection
    {
    }

    [ComImport, Guid("A874E034-75E0-48E9-9729-A640D767F417"), ClassInterface(ClassInterfaceType.None)]
    public class CollectionClass : _Collection, Collection
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Item([In, MarshalAs(UnmanagedType.Struct)] object Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Struct)] object Item);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Count();
    }
}
