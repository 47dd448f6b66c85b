/*
 * Declares managed views of several COM dual interfaces. An external component implements them,
 * and .NET code calls that component through them. Every interface is marked ComImport with a
 * fixed Guid, so no managed code implements these members. The runtime forwards each early-bound
 * call through the COM object's vtable in declaration order. Late-bound calls go through IDispatch
 * using each member's DispId. Values cross the boundary as BSTR strings, VARIANTs, VARIANT_BOOLs,
 * ints and interface pointers such as VBA.Collection, RDO.rdoTables and the MigSchema types.
 */
namespace MigV2
{
	using System;
	using System.Reflection;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	
	
	/// <IID>{80A922D5-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[ComConversionLoss()]
	[Guid("80A922D5-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigBase
	{
		/// <summary>
		/// The runtime recognises this method by its _VtblGap name and treats it as a placeholder.
		/// It reserves vtable slots that have no callable managed member, so that every later
		/// method keeps its slot position. Removing it or reordering the members below would send
		/// every early-bound call to the wrong COM method.
		/// </summary>
		void _VtblGap8_10();
		
		/// <summary>
		/// This is a second reserved slot range, and it must stay before ResetData for the same
		/// reason as the first.
		/// </summary>
		void _VtblGap21_1();
		
		/// <summary>
		/// With InternalCall and the Runtime code type, no managed body exists, and the CLR routes
		/// the call to the COM object. The DispId is used only for late-bound calls and must match
		/// the component's own ids. The ids in this interface are not contiguous, so they cannot be
		/// renumbered.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809348)]
		void ResetData();
		
		/// <summary>
		/// The return is marshaled as an interface pointer, so the caller gets a wrapper around the
		/// component's own collection object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809349)]
		[return: MarshalAs(UnmanagedType.Interface)]
		VBA.Collection TimsNameAndId();
		
		/// <summary>
		/// theTim is passed by reference, so the callee gets a pointer to the caller's variable and
		/// may replace the object it holds. Read the variable again after the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809351)]
		void TimSchemaRead([MarshalAs(UnmanagedType.Interface)] ref MigSchemaTim theTim);
		
		/// <summary>
		/// An object marked MarshalAs Struct is a VARIANT, so the caller must check the boxed type
		/// before casting the result.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809352)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object CountSchemaTables();
		
		/// <summary>
		/// The table is passed by reference as an interface pointer. The returned BSTR becomes a
		/// managed string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809353)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string CreateDDL([MarshalAs(UnmanagedType.Interface)] ref MigSchemaTbl migTable);
		
		/// <summary>
		/// With In and Out on a ref int, the marshaler copies the value both ways, so the component
		/// can change SqlDataType as well as return text.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809354)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string DataTypeRdoToSql([In] [Out] ref int SqlDataType);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809355)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object SetOwner([MarshalAs(UnmanagedType.BStr)] ref string Name);
		
		/// <summary>
		/// Only Sql is required. Callers may omit the other three by-reference arguments, and the
		/// compiler fills in the declared defaults for ErrCode and ErrMsg. A caller that passes its
		/// own variables can read back whatever the component wrote into them.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809356)]
		void RunSQL([MarshalAs(UnmanagedType.BStr)] ref string Sql, [In] [Out, Optional] ref bool bUseErrorMask, [In] [Out, Optional, DefaultParameterValue(0)] ref int ErrCode, [Optional, DefaultParameterValue("")] [MarshalAs(UnmanagedType.BStr)] ref string ErrMsg);
		
		/// <summary>
		/// Like every bool in these interfaces, the default COM marshaling converts a VARIANT_BOOL
		/// into a managed bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809357)]
		bool DSN_Compact();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809358)]
		void DSN_Register();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809359)]
		int DSN_Unregister();
		
		/// <summary>
		/// newName is a by-ref BSTR, so the callee may also rewrite the caller's string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809360)]
		int DSN_DataBaseRename([MarshalAs(UnmanagedType.BStr)] ref string newName);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809363)]
		int MigOpen();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809364)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object MigSetDatabase();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809365)]
		void MigClose();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809366)]
		bool IsReallyJet();
		
		/// <summary>
		/// theColl is passed by reference, so the component can fill the caller's collection or
		/// replace it. DefaultDB is an optional by-ref BSTR that callers may omit.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809367)]
		int Databases([MarshalAs(UnmanagedType.Interface)] ref VBA.Collection theColl, [Optional] [MarshalAs(UnmanagedType.BStr)] ref string DefaultDB);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809368)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetODBCString();
		
		/// <summary>
		/// BinaryIn is an in/out VARIANT, so the caller's object may change. The converted result
		/// comes back in a separate VARIANT.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809370)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object ReposObjIdAsHexString([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object BinaryIn);
		
		/// <summary>
		/// This uses the same VARIANT in/out pattern. size is also copied both ways, so check the
		/// caller's int after the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809371)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object ReposObjIdAsPureHexString([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object BinaryIn, [In] [Out] ref int size);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809372)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object ReposObjIdAsString([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object BinaryIn);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809373)]
		int RowCount([MarshalAs(UnmanagedType.BStr)] ref string TableName);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809374)]
		bool IsReposTable([MarshalAs(UnmanagedType.BStr)] ref string Name);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809375)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SterilizeSql([MarshalAs(UnmanagedType.BStr)] ref string theStr);
		
		/// <summary>
		/// Unlike Src and Trg, theStr is In-only and passed by value, so the caller's string is
		/// never replaced.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809376)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ReplaceAll([In] [MarshalAs(UnmanagedType.BStr)] string theStr, [MarshalAs(UnmanagedType.BStr)] ref string Src, [MarshalAs(UnmanagedType.BStr)] ref string Trg);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809377)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string RTIM();
		
		/// <summary>
		/// theKey is a VARIANT, so keys of any type the COM side accepts can be passed, and the
		/// component may write back into it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809378)]
		bool CollExists([MarshalAs(UnmanagedType.Interface)] ref VBA.Collection theColl, [In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object theKey);
		
		/// <summary>
		/// theTables is an RDO rdoTables interface passed by reference.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809379)]
		bool ItemExistsInTables([MarshalAs(UnmanagedType.Interface)] ref RDO.rdoTables theTables, [MarshalAs(UnmanagedType.BStr)] ref string theKey);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809380)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetTimsTableCount([In] [Out] ref bool bIncludeRTIM);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809381)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetSqlDelimiter();
	}
	
	/// <IID>{80A922DB-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("80A922DB-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigOpsV1
	{
		/// <summary>
		/// This reserves one vtable slot at the start of this interface so that IsJet lands in the
		/// right position.
		/// </summary>
		void _VtblGap8_1();
		
		/// <summary>
		/// IsJet and ResetData here carry different DispIds from the same-named members of
		/// _MigOpsV2. Dispatch ids are scoped per interface, so these methods are not
		/// interchangeable across the two.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809345)]
		bool IsJet();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809347)]
		void ResetData();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809351)]
		void TimsSchemaRead([MarshalAs(UnmanagedType.Interface)] ref VBA.Collection collTIMNames);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809352)]
		int GetSourceTIMNames([MarshalAs(UnmanagedType.Interface)] ref VBA.Collection theColl);
	}
	
	/// <IID>{80A922D9-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("80A922D9-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigOpsV2
	{
		/// <summary>
		/// This is a gap in the same form, placing ResetData after the reserved slots of this
		/// interface.
		/// </summary>
		void _VtblGap18_1();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809347)]
		void ResetData();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809348)]
		bool IsJet();
		
		/// <summary>
		/// Both arguments are optional and by reference, and bRelease is copied in and out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809349)]
		int ReposCreate([Optional] [MarshalAs(UnmanagedType.BStr)] ref string HardString, [In] [Out, Optional] ref bool bRelease);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809350)]
		void UTimsSchemaRead();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809351)]
		void RTimSchemaRead();
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610809352)]
		void RTimTablesDelete();

        /// <summary>
        /// DispIds skip several values before this member, so keep each id exactly as declared.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809356)]
        void UTimsSchemaColumnsFixup();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809357)]
        [return: MarshalAs(UnmanagedType.Interface)]
        MigSchemaTim RTimSchemaGenerate();

        /// <summary>
        /// bUseHand is optional with a declared default of false and is copied in and out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809361)]
        int Recompute([In] [Out, Optional, DefaultParameterValue(false)] ref bool bUseHand);
	}
	
	/// <IID>{80A922CE-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[DefaultMember("Name")]
	[Guid("80A922CE-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigSchema
	{
		/// <summary>
		/// set_TIMs and get_TIMs share one DispId because they form a single property. IDispatch
		/// tells them apart by invoke kind, put-by-reference versus get, so both must keep the same
		/// id.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027072)]
		void set_TIMs([MarshalAs(UnmanagedType.Interface)] ref VBA.Collection p0);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027072)]
		[return: MarshalAs(UnmanagedType.Interface)]
		VBA.Collection get_TIMs();
	}
	
	/// <IID>{80A922CF-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("80A922CF-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigSchemaCol
	{
		/// <summary>
		/// let_ members map to by-value property puts that take a VARIANT. Only setters are
		/// declared, so these values cannot be read back through this interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027075)]
		void let_Name([In] [MarshalAs(UnmanagedType.Struct)] object p0);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027074)]
		void let_Nullable([In] [MarshalAs(UnmanagedType.Struct)] object p0);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027073)]
		void let_Length([In] [MarshalAs(UnmanagedType.Struct)] object p0);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1745027072)]
		void let_DataType([In] [MarshalAs(UnmanagedType.Struct)] object p0);
	}
	
	/// <IID>{80A922D1-00B2-11D2-A813-00805F9FDEC9}</IID>
	[ComImport()]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("80A922D1-00B2-11D2-A813-00805F9FDEC9")]
	public interface _MigSchemaTbl
	{
		/// <summary>
		/// Name is assigned by value from a VARIANT, whereas Key below is assigned as an object
		/// reference.
		/// </summary>
		[DispId(1745027074)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void let_Name([In] [MarshalAs(UnmanagedType.Struct)] object p0);
        
        /// <summary>
        /// set_Key and get_Key share one DispId as a single property, and the setter passes the key
        /// by reference as an interface pointer.
        /// </summary>
        [DispId(1745027072)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_Key([MarshalAs(UnmanagedType.Interface)] ref MigSchemaKey p0);
		
		[DispId(1745027072)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MigSchemaKey get_Key();
	}
}
