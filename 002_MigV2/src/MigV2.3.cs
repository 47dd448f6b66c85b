namespace MigV2
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interfaces: each is its class's default interface under the same GUID, and
    /// CoClass lets a caller write <c>new Migrate()</c> to create the class through COM.
    /// </summary>
    [ComImport, Guid("80A922DD-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigrateClass))]
    public interface Migrate : _Migrate, __Migrate_Event
    {
    }

    [ComImport, Guid("80A922D7-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(StrParseClass))]
    public interface StrParse : _StrParse
    {
    }

    [ComImport, Guid("80A922D5-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigBaseClass))]
    public interface MigBase : _MigBase, __MigBase_Event
    {
    }

    [ComImport, Guid("80A922DB-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigOpsV1Class))]
    public interface MigOpsV1 : _MigOpsV1, __MigOpsV1_Event
    {
    }

    [ComImport, Guid("80A922D9-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigOpsV2Class))]
    public interface MigOpsV2 : _MigOpsV2, __MigOpsV2_Event
    {
    }

    [ComImport, Guid("80A922CE-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigSchemaClass))]
    public interface MigSchema : _MigSchema
    {
    }

    [ComImport, Guid("80A922CF-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigSchemaColClass))]
    public interface MigSchemaCol : _MigSchemaCol
    {
    }

    [ComImport, Guid("80A922D1-00B2-11D2-A813-00805F9FDEC9"), CoClass(typeof(MigSchemaTblClass))]
    public interface MigSchemaTbl : _MigSchemaTbl
    {
    }

    /// <summary>
    /// The events of each source interface, one per method, in its order. A handler added to a
    /// class's event goes to the provider that ComEventInterface names, which connects a sink
    /// helper to the object's connection point for that source interface.
    /// </summary>
    [ComEventInterface(typeof(__Migrate), typeof(__Migrate_EventProvider)), ComVisible(false)]
    public interface __Migrate_Event
    {
        event __Migrate_evMigProgressEventHandler evMigProgress;

        event __Migrate_evMigOverallProgressEventHandler evMigOverallProgress;

        event __Migrate_evMigErrorEventHandler evMigError;
    }

    [ComEventInterface(typeof(__MigBase), typeof(__MigBase_EventProvider)), ComVisible(false)]
    public interface __MigBase_Event
    {
        event __MigBase_evMigProgressBaseEventHandler evMigProgressBase;

        event __MigBase_evMigErrorBaseEventHandler evMigErrorBase;
    }

    [ComEventInterface(typeof(__MigOpsV1), typeof(__MigOpsV1_EventProvider)), ComVisible(false)]
    public interface __MigOpsV1_Event
    {
        event __MigOpsV1_evMigProgressEventHandler evMigProgress;

        event __MigOpsV1_evMigErrorEventHandler evMigError;
    }

    [ComEventInterface(typeof(__MigOpsV2), typeof(__MigOpsV2_EventProvider)), ComVisible(false)]
    public interface __MigOpsV2_Event
    {
        event __MigOpsV2_evMigProgressEventHandler evMigProgress;

        event __MigOpsV2_evMigErrorEventHandler evMigError;
    }

    /// <summary>
    /// Types that the interfaces pass (a TIM's schema, a table's key) and whose members nothing
    /// here calls.
    /// </summary>
    [ComImport, Guid("E9A804B0-99A8-45AA-9244-0EB810CD8DEB")]
    public interface MigSchemaTim
    {
    }

    [ComImport, Guid("12935795-D834-478E-994F-16BF4856C370")]
    public interface MigSchemaKey
    {
    }
}
