/*
 * Declares managed wrappers for COM classes so .NET code can create the MigV2 objects and call
 * them directly. Every method and event is extern with InternalCall, so the runtime forwards each
 * call through the COM interface the class implements instead of running a C# body. Three classes
 * expose operations and raise progress and error events through a source interface. The other
 * three expose only property accessors, and their interfaces are the parameter types of those
 * operations, such as MigSchemaTbl in CreateDDL and MigSchemaTim in TimSchemaRead. A parameter
 * marked ref is passed by reference, so the COM side can overwrite the caller's variable.
 */
namespace MigV2
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VBA;
    
    
    /// <summary>
    /// ComImport with FCanCreate lets `new MigBaseClass()` create the COM object identified by this
    /// GUID, and its members are reached through the interfaces listed after the colon. The
    /// ComSourceInterfaces string lists event source interfaces separated by null characters, with
    /// a doubled null ending the list; that entry is what lets the two events at the end of the
    /// class be subscribed.
    /// </summary>
    [ComImport()]
    [Guid("CD3386B3-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MigV2.__MigBase\0\0")]
    public class MigBaseClass : _MigBase, MigBase, __MigBase_Event
    {
        
        /// <summary>
        /// Placeholder that fills vtable slots this class never calls, so each method after it
        /// binds to the matching slot of the COM interface; removing it or reordering the members
        /// below would send every later call to a different native method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap8_10();
        
        /// <summary>
        /// A second gap placed directly after the first; ResetData and all following methods rely
        /// on both gaps staying in this order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap21_1();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809348)]
        public virtual extern void ResetData();
        
        /// <summary>
        /// The VBA Collection comes back as a COM interface pointer, so its items are read through
        /// the Collection interface and not as a .NET collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809349)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection TimsNameAndId();
        
        /// <summary>
        /// theTim is an interface pointer passed by reference, so after the call the caller's
        /// variable may refer to a different object from the one it passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809351)]
        public virtual extern void TimSchemaRead([MarshalAs(UnmanagedType.Interface)] ref MigSchemaTim theTim);
        
        /// <summary>
        /// The result is a VARIANT unmarshaled to object, so the caller has to check or convert its
        /// runtime type before using it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809352)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object CountSchemaTables();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809353)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string CreateDDL([MarshalAs(UnmanagedType.Interface)] ref MigSchemaTbl migTable);
        
        /// <summary>
        /// SqlDataType is in/out by reference: the COM side reads the caller's value and may write
        /// a new one back, while the text result arrives as a BSTR converted to a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809354)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DataTypeRdoToSql([In, Out] ref int SqlDataType);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809355)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object SetOwner([MarshalAs(UnmanagedType.BStr)] ref string Name);
        
        /// <summary>
        /// Only Sql is required. C# callers of a COM method may leave out the optional ref
        /// arguments, and ErrCode and ErrMsg then start from 0 and an empty string. Because all
        /// four parameters are by reference, codes and messages can come back through the caller's
        /// variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809356)]
        public virtual extern void RunSQL([MarshalAs(UnmanagedType.BStr)] ref string Sql, [Optional, In, Out] ref bool bUseErrorMask, [Optional, DefaultParameterValue(0), In, Out] ref int ErrCode, [Optional, DefaultParameterValue(""), MarshalAs(UnmanagedType.BStr)] ref string ErrMsg);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809357)]
        public virtual extern bool DSN_Compact();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809358)]
        public virtual extern void DSN_Register();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809359)]
        public virtual extern int DSN_Unregister();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809360)]
        public virtual extern int DSN_DataBaseRename([MarshalAs(UnmanagedType.BStr)] ref string newName);
        
        /// <summary>
        /// Returns an int status from the COM side, and MigClose is the matching call further down.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        public virtual extern int MigOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MigSetDatabase();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void MigClose();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool IsReallyJet();
        
        /// <summary>
        /// theColl is passed by reference so the callee can fill it or replace it, and DefaultDB is
        /// an optional BSTR that may be left out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern int Databases([MarshalAs(UnmanagedType.Interface)] ref Collection theColl, [Optional, MarshalAs(UnmanagedType.BStr)] ref string DefaultDB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetODBCString();
        
        /// <summary>
        /// BinaryIn is an in/out VARIANT, so the value passed in may be rewritten, and the result
        /// is returned as a VARIANT too.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ReposObjIdAsHexString([In, Out, MarshalAs(UnmanagedType.Struct)] ref object BinaryIn);
        
        /// <summary>
        /// Adds size as an in/out int beside BinaryIn, so both the input value and the size can be
        /// changed by the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ReposObjIdAsPureHexString([In, Out, MarshalAs(UnmanagedType.Struct)] ref object BinaryIn, [In, Out] ref int size);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ReposObjIdAsString([In, Out, MarshalAs(UnmanagedType.Struct)] ref object BinaryIn);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern int RowCount([MarshalAs(UnmanagedType.BStr)] ref string TableName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool IsReposTable([MarshalAs(UnmanagedType.BStr)] ref string Name);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string SterilizeSql([MarshalAs(UnmanagedType.BStr)] ref string theStr);
        
        /// <summary>
        /// theStr is passed by value with In only, so the caller's string is never replaced, while
        /// Src and Trg go by reference and can be changed by the callee.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReplaceAll([In, MarshalAs(UnmanagedType.BStr)] string theStr, [MarshalAs(UnmanagedType.BStr)] ref string Src, [MarshalAs(UnmanagedType.BStr)] ref string Trg);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string RTIM();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool CollExists([MarshalAs(UnmanagedType.Interface)] ref Collection theColl, [In, Out, MarshalAs(UnmanagedType.Struct)] ref object theKey);
        
        /// <summary>
        /// Takes an RDO rdoTables collection by reference together with a BSTR key, and the result
        /// is a plain bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool ItemExistsInTables([MarshalAs(UnmanagedType.Interface)] ref RDO.rdoTables theTables, [MarshalAs(UnmanagedType.BStr)] ref string theKey);
        
        /// <summary>
        /// bIncludeRTIM is in/out, so the flag the caller passes may come back changed, and the
        /// count is returned as a VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetTimsTableCount([In, Out] ref bool bIncludeRTIM);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSqlDelimiter();
        
        /// <summary>
        /// The runtime connects these extern events to the __MigBase source interface named on the
        /// class, so a handler added here is called whenever the COM object raises that event.
        /// </summary>
        public virtual extern event __MigBase_evMigProgressBaseEventHandler evMigProgressBase;
        public virtual extern event __MigBase_evMigErrorBaseEventHandler evMigErrorBase;
    }
    
    /// <summary>
    /// Follows the same pattern as MigBaseClass with its own GUID and its own __MigOpsV1 event
    /// source.
    /// </summary>
    [ComImport()]
    [Guid("CD3386BC-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MigV2.__MigOpsV1\0\0")]
    public class MigOpsV1Class : _MigOpsV1, MigOpsV1, __MigOpsV1_Event
    {
        
        /// <summary>
        /// A one-slot gap that puts IsJet at its correct vtable position; it must stay ahead of the
        /// methods below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap8_1();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809345)]
        public virtual extern bool IsJet();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809347)]
        public virtual extern void ResetData();
        
        /// <summary>
        /// collTIMNames is a VBA Collection passed by reference, so the callee may fill it or hand
        /// back another collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809351)]
        public virtual extern void TimsSchemaRead([MarshalAs(UnmanagedType.Interface)] ref Collection collTIMNames);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809352)]
        public virtual extern int GetSourceTIMNames([MarshalAs(UnmanagedType.Interface)] ref Collection theColl);
        
        public virtual extern event __MigOpsV1_evMigProgressEventHandler evMigProgress;
        public virtual extern event __MigOpsV1_evMigErrorEventHandler evMigError;
    }
    
    /// <summary>
    /// Follows the same creatable pattern with the __MigOpsV2 event source, and its events share
    /// names with MigOpsV1Class but use different handler types.
    /// </summary>
    [ComImport()]
    [Guid("CD3386B9-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MigV2.__MigOpsV2\0\0")]
    public class MigOpsV2Class : _MigOpsV2, MigOpsV2, __MigOpsV2_Event
    {
        
        /// <summary>
        /// A gap that keeps ResetData and every later method aligned with their vtable slots.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap18_1();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809347)]
        public virtual extern void ResetData();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809348)]
        public virtual extern bool IsJet();
        
        /// <summary>
        /// Both parameters are optional and by reference, so either may be left out or changed by
        /// the callee, and an int status is returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809349)]
        public virtual extern int ReposCreate([Optional, MarshalAs(UnmanagedType.BStr)] ref string HardString, [Optional, In, Out] ref bool bRelease);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809350)]
        public virtual extern void UTimsSchemaRead();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809351)]
        public virtual extern void RTimSchemaRead();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809352)]
        public virtual extern void RTimTablesDelete();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809356)]
        public virtual extern void UTimsSchemaColumnsFixup();
        
        /// <summary>
        /// Returns a MigSchemaTim interface pointer, the same type TimSchemaRead on MigBaseClass
        /// takes by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809357)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern MigSchemaTim RTimSchemaGenerate();
        
        /// <summary>
        /// bUseHand is optional with a default of false and is passed in/out, so the callee can
        /// update the caller's flag.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809361)]
        public virtual extern int Recompute([Optional, DefaultParameterValue(false), In, Out] ref bool bUseHand);
        
        public virtual extern event __MigOpsV2_evMigProgressEventHandler evMigProgress;
        public virtual extern event __MigOpsV2_evMigErrorEventHandler evMigError;
    }

    /// <summary>
    /// DefaultMember marks Name as the member reached when the object is invoked late-bound without
    /// a member name; Name itself comes from the implemented interfaces and is not declared here.
    /// </summary>
    [ComImport()]
    [Guid("CD3386A7-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [DefaultMember("Name")]
    public class MigSchemaClass : _MigSchema, MigSchema
    {       

        /// <summary>
        /// get_TIMs and set_TIMs share one DispId because they are the get and set accessors of a
        /// single COM property, and SpecialName marks them as accessors instead of ordinary
        /// methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027072)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection get_TIMs();

        /// <summary>
        /// The value goes by reference as an interface pointer, as for a COM object property
        /// assigned with Set, unlike the let_ accessors elsewhere, which take a VARIANT by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027072)]
        public virtual extern void set_TIMs([MarshalAs(UnmanagedType.Interface)] ref Collection p0);
    }
    
    /// <summary>
    /// This class declares only property-put accessors, each with its own DispId.
    /// </summary>
    [ComImport()]
    [Guid("CD3386A9-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class MigSchemaColClass : _MigSchemaCol, MigSchemaCol
    {
        
        /// <summary>
        /// Each let_ accessor takes a VARIANT by value, so any boxed value can be passed and the
        /// COM side decides how to convert it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027075)]
        public virtual extern void let_Name([In, MarshalAs(UnmanagedType.Struct)] object p0);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        public virtual extern void let_Nullable([In, MarshalAs(UnmanagedType.Struct)] object p0);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027073)]
        public virtual extern void let_Length([In, MarshalAs(UnmanagedType.Struct)] object p0);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027072)]
        public virtual extern void let_DataType([In, MarshalAs(UnmanagedType.Struct)] object p0);
    }

    [ComImport()]
    [Guid("CD3386AD-DBB9-11D1-B58F-00C04FB68DF3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class MigSchemaTblClass : _MigSchemaTbl, MigSchemaTbl
    {
        
        /// <summary>
        /// Name is set through a VARIANT here, the same way as on the column class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        public virtual extern void let_Name([In, MarshalAs(UnmanagedType.Struct)] object p0);
        
        /// <summary>
        /// get_Key and set_Key share a DispId as the two accessors of one Key property that holds a
        /// MigSchemaKey interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027072)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern MigSchemaKey get_Key();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027072)]
        public virtual extern void set_Key([MarshalAs(UnmanagedType.Interface)] ref MigSchemaKey p0);
    }
}
