/*
 * Declares the managed view of a set of COM interfaces so .NET code can call a migration component
 * and a string parser, and receive their callbacks. _Migrate and _StrParse are dual interfaces:
 * managed calls reach the COM object through vtable slots in declaration order, and DispIds serve
 * late-bound callers. The Src and Trg values on _Migrate are paired set_ and get_ methods, and
 * each pair shares one DispId, so each pair forms a single COM property. The four
 * double-underscore interfaces are IDispatch-only and are matched purely by DispId. Each delegate
 * repeats one of their methods' parameter lists, so a managed handler can take that method's
 * place. No interface method has a managed body; the runtime forwards each call to the COM object,
 * and the marshaling attributes decide how strings, booleans, enums and collections cross the
 * boundary.
 */
#pragma warning disable 1591

namespace MigV2
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// This ComImport interface has no InterfaceType attribute, so the runtime treats it as dual.
    /// Managed calls go through vtable slots assigned in declaration order, so inserting, removing
    /// or reordering any member below shifts every later slot and sends calls to the wrong COM
    /// method. The DispIds matter to late-bound IDispatch callers and must match the numbers the
    /// COM server uses.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("80A922DD-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _Migrate
    {
        
        /// <summary>
        /// The collection is passed by reference as a COM interface pointer, so the callee can work
        /// on the caller's VBA.Collection or hand back a different one through the same argument.
        /// The Int32 is the retval; without PreserveSig, a failing HRESULT is raised as an
        /// exception instead of being returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809358)]
        System.Int32 Migrate([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ref VBA.Collection collTIMNames);
        
        /// <summary>
        /// The bool is marshaled as VARIANT_BOOL, the default for COM interface methods. Nothing is
        /// passed in, so the answer can depend only on state the COM object already holds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809359)]
        bool CheckSameDatabaseType();
        
        /// <summary>
        /// Same calling shape as Migrate: the collection travels by reference as an interface
        /// pointer and the Int32 comes back as the retval, so the callee can fill the caller's
        /// collection or swap in another.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809360)]
        System.Int32 GetSourceTIMNames([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ref VBA.Collection theColl);
        
        /// <summary>
        /// Unlike the two methods above, the collection is the return value rather than a ref
        /// argument. The return MarshalAs makes the runtime wrap the returned interface pointer in
        /// a callable wrapper typed as VBA.Collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809361)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VBA.Collection ExtraSchemaInfo();
        
        /// <summary>
        /// The setters are plain SpecialName methods rather than a C# property. Each set_ shares
        /// its DispId with the matching get_ further down, and that shared DispId is how COM pairs
        /// them into one property. Changing either DispId alone splits the property for late-bound
        /// callers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
        void set_SrcOwner([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The setter DispIds count downward while the vtable order runs top to bottom. Keep the
        /// declaration order as written, even where it looks unsorted against the DispIds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027082)]
        void set_SrcDsn([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Because the parameter is ref, BSTR marshaling converts the managed string on the way in
        /// and copies any string the callee writes back into the caller's variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        void set_SrcUser([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Shares DispId 1745027080 with get_SrcPassword, so both belong to the same COM property.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        void set_SrcPassword([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The Src and Trg groups each hold five string setters followed by one bool setter, and
        /// the two groups line up member for member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        void set_SrcDBName([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// This is the only Src setter that takes a bool. It is marked In and Out instead of BStr,
        /// so the flag is marshaled as VARIANT_BOOL in both directions, and the caller's variable
        /// can change after the call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        void set_SrcIsJet([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool p0);
        
        /// <summary>
        /// Starts the Trg setters, which mirror the Src ones in names and parameter shapes. Their
        /// DispIds continue the same descending run, from 1745027077 to 1745027072.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        void set_TrgOwner([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// A null managed string is marshaled as a null BSTR; how that is handled depends on the
        /// COM implementation.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        void set_TrgDsn([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Its getter, get_TrgUser, shares DispId 1745027075.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        void set_TrgUser([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The runtime allocates a temporary BSTR for the call, copies the result back into the
        /// managed string, and frees the BSTR after the call returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        void set_TrgPassword([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Same ref BSTR marshaling as set_SrcDBName, paired with get_TrgDBName through DispId
        /// 1745027073.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        void set_TrgDBName([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Takes the Trg flag by In/Out reference as VARIANT_BOOL, matching set_SrcIsJet; its
        /// getter is get_TrgIsJet at DispId 1745027072.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        void set_TrgIsJet([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool p0);
        
        /// <summary>
        /// The getters come after all the setters in vtable order. Each returns its value as a BSTR
        /// retval, which the runtime converts to a managed string and frees; a null BSTR comes back
        /// as a null string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_SrcOwner();
        
        /// <summary>
        /// Reads the property whose setter is set_SrcDsn; both use DispId 1745027082.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027082)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_SrcDsn();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_SrcUser();
        
        /// <summary>
        /// Same BSTR retval marshaling as get_SrcOwner.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_SrcPassword();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_SrcDBName();
        
        /// <summary>
        /// Returns the flag as a VARIANT_BOOL, which the runtime maps to a managed bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        bool get_SrcIsJet();
        
        /// <summary>
        /// This getter sits between the Src and Trg getters rather than after get_TrgDBName, which
        /// breaks the setters' pattern. Managed calls use vtable slots, so moving it to look tidier
        /// would misroute this call and every getter after it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        bool get_TrgIsJet();
        
        /// <summary>
        /// With get_TrgIsJet placed above, the Trg string getters run Owner, Dsn, User, Password,
        /// DBName.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_TrgOwner();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_TrgDsn();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_TrgUser();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_TrgPassword();
        
        /// <summary>
        /// This is the last property accessor. The methods after it use DispIds in the same range
        /// as Migrate and the other plain methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_TrgDBName();
        
        /// <summary>
        /// Takes a collection and a default database name, both by reference, so the callee can
        /// fill or replace the collection and rewrite DefaultDB. The Int32 is the retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        System.Int32 DatabasesTrg([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ref VBA.Collection theColl, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DefaultDB);
        
        /// <summary>
        /// Same shape as DatabasesTrg and declared right after it with the next DispId. The
        /// Trg-then-Src order fixes their vtable slots, so it must stay.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        System.Int32 DatabasesSrc([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ref VBA.Collection theColl, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DefaultDB);
        
        /// <summary>
        /// Parameterless bool query marshaled as VARIANT_BOOL. Like CheckSameDatabaseType, it can
        /// only draw on state already held by the COM object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        bool CheckIdenticalDBs();
        
        /// <summary>
        /// Passes theStr by reference as a BSTR and returns an Int32 retval. A failing HRESULT
        /// surfaces as an exception, not through that integer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        System.Int32 ReposCreate([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string theStr);
        
        /// <summary>
        /// Returns an EMigVersion and takes an EMigVersionCheck by In/Out reference. The enum's
        /// integer value is marshaled both ways, so the caller sees any value the callee writes
        /// back into ToCheck.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        EMigVersion RepositoryDatabaseVersion([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref EMigVersionCheck ToCheck);
        
        /// <summary>
        /// Takes a new name for each side by reference as BSTRs and returns an Int32 retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        System.Int32 Rename([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string SrcNewName, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string TrgNewName);
        
        /// <summary>
        /// Returns nothing, but both arguments are ref BSTRs, so any value the COM object writes
        /// into NewSrc or NewTrg is copied back into the caller's variables.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        void CreateNewDatabaseNames([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NewSrc, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NewTrg);
    }
    
    /// <summary>
    /// _StrParse is also dual with a fixed vtable order. Its methods pass strings and positions by
    /// reference, so callers read results both from return values and from the updated ref
    /// arguments.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("80A922D7-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _StrParse
    {
        
        /// <summary>
        /// Both arguments are In/Out references, so the call can change bMore and EToken. EToken is
        /// optional, and its ETokenSpaceAndParen default is recorded in the signature, so callers
        /// may leave it out.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809344)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetToken([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool bMore, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(ETokenType.ETokenSpaceAndParen)] ref ETokenType EToken);
        
        /// <summary>
        /// Trash is optional and defaults to a three-character string: a space and two parentheses.
        /// GetToken's default token type, ETokenSpaceAndParen, is named for the same characters.
        /// Both arguments are ref BSTRs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809345)]
        void GetTokenReset([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string theLine, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(" ()")] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Trash);
        
        /// <summary>
        /// StartPos is an In/Out Int32, so the call may move it. SourceStr and These are ref BSTRs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809347)]
        bool IsAnyOfThese([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 StartPos, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string SourceStr, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string These);
        
        /// <summary>
        /// Shares its parameter list with IsAnyOfThese but returns an Int32 instead of a bool.
        /// StartPos can be updated by this call as well.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809348)]
        System.Int32 FindNotAnyOfThese([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 StartPos, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string SourceStr, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string These);
        
        /// <summary>
        /// Same signature as FindNotAnyOfThese, in the adjacent vtable slot. Swapping the two
        /// declarations would still build and marshal, but each call would then reach the other
        /// method.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809349)]
        System.Int32 FindAnyOfThese([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 StartPos, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string SourceStr, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string These);
        
        /// <summary>
        /// Position, PosNextToken, lReadLen and EToken are all In/Out references, so one call can
        /// return several positions and a token type alongside the BSTR text. None is optional, so
        /// every argument must be supplied.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetTokenText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Line, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 Position, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 PosNextToken, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 lReadLen, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref ETokenType EToken);
        
        /// <summary>
        /// Same parameters as GetTokenText, but the last three are optional. EToken defaults to
        /// ETokenComma rather than GetToken's ETokenSpaceAndParen. Line and Position must still be
        /// passed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809351)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Line, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref System.Int32 Position, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.Optional()] ref System.Int32 PosNextToken, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.Optional()] ref System.Int32 lReadLen, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(ETokenType.ETokenComma)] ref ETokenType EToken);
        
        /// <summary>
        /// Parameterless bool query returned as VARIANT_BOOL. It takes nothing, so it can only draw
        /// on state held by the COM object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809353)]
        bool AnyMore();
    }

    /// <summary>
    /// Same parameters and marshaling as __MigBase.evMigProgressBase. ComVisible false keeps the
    /// delegate out of any type library exported from this assembly.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigBase_evMigProgressBaseEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);

    /// <summary>
    /// Matches __MigBase.evMigErrorBase: a single Int32 message id passed In.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigBase_evMigErrorBaseEventHandler([System.Runtime.InteropServices.InAttribute()] int msgId);

    /// <summary>
    /// Unlike _Migrate and _StrParse, this interface is InterfaceIsIDispatch. Calls go through
    /// IDispatch::Invoke by DispId, so member order does not matter here, but DispIds 1 and 2 must
    /// match the COM side.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("80A922D6-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface __MigBase
    {
        
        /// <summary>
        /// Marked PreserveSig, unlike the dual-interface methods. msg is an In BSTR, while total
        /// and Part are plain In Int32 values.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void evMigProgressBase([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);
        
        /// <summary>
        /// DispId 2, the same number the error method has in __MigOpsV1 and __MigOpsV2 but not in
        /// __Migrate.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void evMigErrorBase([System.Runtime.InteropServices.InAttribute()] int msgId);
    }

    /// <summary>
    /// Same parameters as the __MigBase progress delegate; only the interface its name ties it to
    /// differs.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigOpsV1_evMigProgressEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);

    /// <summary>
    /// A single Int32 message id, matching __MigOpsV1.evMigError.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigOpsV1_evMigErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int msgId);

    /// <summary>
    /// Same two-member layout and DispIds as __MigBase, with the Base suffix dropped from the
    /// method names, so anything dispatching by DispId treats the two alike.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("80A922DC-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface __MigOpsV1
    {
        
        /// <summary>
        /// DispId 1 with a BSTR and two Int32 values, all passed In.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void evMigProgress([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);
        
        /// <summary>
        /// DispId 2 with one In Int32.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void evMigError([System.Runtime.InteropServices.InAttribute()] int msgId);
    }

    /// <summary>
    /// Same progress parameters as the __MigOpsV1 delegate.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigOpsV2_evMigProgressEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);

    /// <summary>
    /// Same error shape as the __MigOpsV1 delegate.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __MigOpsV2_evMigErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int msgId);

    /// <summary>
    /// Identical to __MigOpsV1 in members, DispIds and marshaling; only the interface name and GUID
    /// set the two apart.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("80A922DA-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface __MigOpsV2
    {
        
        /// <summary>
        /// DispId 1, matching evMigProgress on __MigOpsV1.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void evMigProgress([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);
        
        /// <summary>
        /// DispId 2, matching evMigError on __MigOpsV1.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void evMigError([System.Runtime.InteropServices.InAttribute()] int msgId);
    }

    /// <summary>
    /// Same progress parameters as the other progress delegates.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __Migrate_evMigProgressEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);

    /// <summary>
    /// The only delegate here whose sole argument is an Int32 named Id; it matches
    /// __Migrate.evMigOverallProgress.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __Migrate_evMigOverallProgressEventHandler([System.Runtime.InteropServices.InAttribute()] int Id);

    /// <summary>
    /// Same single-Int32 shape as the other error delegates.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void __Migrate_evMigErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int msgId);

    /// <summary>
    /// Adds evMigOverallProgress at DispId 2 and moves evMigError to DispId 3. A handler built
    /// around DispId 2 on __MigBase or the __MigOps interfaces would receive the overall-progress
    /// call here, not the error call.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("80A922E1-00B2-11D2-A813-00805F9FDEC9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface __Migrate
    {
        
        /// <summary>
        /// Keeps DispId 1 and the same BSTR plus two Int32 parameters as the progress methods on
        /// the other three interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void evMigProgress([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string msg, [System.Runtime.InteropServices.InAttribute()] int total, [System.Runtime.InteropServices.InAttribute()] int Part);
        
        /// <summary>
        /// Sits between progress and error. Because dispatch is by DispId, renumbering it or
        /// evMigError breaks the match with the COM side even if the names stay the same.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void evMigOverallProgress([System.Runtime.InteropServices.InAttribute()] int Id);
        
        /// <summary>
        /// DispId 3 here, not 2 as in the other three interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void evMigError([System.Runtime.InteropServices.InAttribute()] int msgId);
    }
}
