// Stand-in for what regsvr32 and the registry do for the MigV2 COM server on Windows: one call
// registers a class factory with ole32's CoRegisterClassObject (stubs/ole32.c) for the CLSID of
// each ComImport class of the interop and for VBA's Collection, so that `new MigrateClass()`
// reaches the stand-in server classes of this folder.
namespace MigV2Server
{
    using System;
    using System.Runtime.InteropServices;

    public static class Registration
    {
        private static bool registered;

        /// <summary>Registers every class once a process; later calls do nothing.</summary>
        public static void RegisterAll()
        {
            lock (typeof(Registration))
            {
                if (registered)
                    return;
                Register(typeof(MigV2.MigrateClass), () => new MigrateServer());
                Register(typeof(MigV2.StrParseClass), () => new StrParse());
                Register(typeof(MigV2.MigBaseClass), () => new MigBase());
                Register(typeof(MigV2.MigOpsV1Class), () => new MigOpsV1());
                Register(typeof(MigV2.MigOpsV2Class), () => new MigOpsV2());
                Register(typeof(MigV2.MigSchemaClass), () => new MigSchema());
                Register(typeof(MigV2.MigSchemaColClass), () => new MigSchemaCol());
                Register(typeof(MigV2.MigSchemaTblClass), () => new MigSchemaTbl());
                Register(typeof(VBA.CollectionClass), () => new Collection());
                registered = true;
            }
        }

        private static void Register(Type comClass, Func<object> create)
        {
            Guid clsid = comClass.GUID;
            int cookie;
            Marshal.ThrowExceptionForHR(CoRegisterClassObject(ref clsid, new ClassFactory(create), 1, 1, out cookie));
        }

        [DllImport("ole32")]
        private static extern int CoRegisterClassObject(ref Guid clsid, [MarshalAs(UnmanagedType.IUnknown)] object factory, int context, int flags, out int cookie);

        [ComImport, Guid("00000001-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
        internal interface IClassFactory
        {
            void CreateInstance([MarshalAs(UnmanagedType.IUnknown)] object outer, ref Guid iid, out IntPtr instance);

            void LockServer(bool lockIt);
        }

        /// <summary>Makes a new server object for each CreateInstance, handed out as the interface asked.</summary>
        private sealed class ClassFactory : IClassFactory
        {
            private readonly Func<object> create;

            internal ClassFactory(Func<object> create)
            {
                this.create = create;
            }

            public void CreateInstance(object outer, ref Guid iid, out IntPtr instance)
            {
                IntPtr unknown = Marshal.GetIUnknownForObject(this.create());
                try
                {
                    Marshal.ThrowExceptionForHR(Marshal.QueryInterface(unknown, ref iid, out instance));
                }
                finally
                {
                    Marshal.Release(unknown);
                }
            }

            public void LockServer(bool lockIt)
            {
            }
        }
    }
}
