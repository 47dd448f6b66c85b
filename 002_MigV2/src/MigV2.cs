/*
 * Declares two COM-imported classes, MigrateClass and StrParseClass, that .NET code uses to call a
 * registered COM component. Every member is extern, so no method bodies live here; the runtime
 * forwards each call to the COM object created from the class Guid. MigrateClass holds paired Src
 * and Trg settings as get_/set_ method pairs, plus operations that fill VBA Collection objects,
 * report versions and raise three events. StrParseClass exposes text-scanning calls whose position
 * and token-type arguments are passed by reference, so a call can change the caller's variables.
 * Strings cross the boundary as BSTRs and collections as COM interface pointers.
 */
namespace MigV2
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VBA;

    /// <summary>
    /// Creating this class with new makes the runtime instantiate the COM coclass for the Guid.
    /// ClassInterfaceType.None means no extra class interface is generated, so callers go through
    /// _Migrate, Migrate or the event interface. The ComSourceInterfaces string is a null-separated
    /// list that ends in a double null, and it names __Migrate as the interface whose events the
    /// object raises.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("MigV2.__Migrate\0\0"), Guid("CD3386BF-DBB9-11D1-B58F-00C04FB68DF3"), ComImport]
    public class MigrateClass : _Migrate, Migrate, __Migrate_Event
    {
        /// <summary>
        /// collTIMNames is passed by ref as a COM interface pointer, so the COM side receives the
        /// caller's Collection object and could also replace the reference the caller holds. The
        /// int result is handed back unchanged, with no check made here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6007000e)]
        public virtual extern int Migrate([MarshalAs(UnmanagedType.Interface)] ref Collection collTIMNames);
        [DispId(0x6007000f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool CheckSameDatabaseType();
        /// <summary>
        /// As with Migrate, the collection goes by ref as an interface pointer and an int comes
        /// back.
        /// </summary>
        [DispId(0x60070010), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetSourceTIMNames([MarshalAs(UnmanagedType.Interface)] ref Collection theColl);
        /// <summary>
        /// Returns a new interface reference from the COM side instead of filling an argument, and
        /// a null COM pointer arrives as null.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070011)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection ExtraSchemaInfo();
        /// <summary>
        /// The getter and setter share DispId 0x6803000b, which is how COM dispatch binds both to
        /// one property. Each Src and Trg pair below follows the same pattern with its own id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SrcOwner();
        /// <summary>
        /// The new value is marshaled as a BSTR by ref, so it is copied in and may be copied back
        /// into the caller's variable after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000b)]
        public virtual extern void set_SrcOwner([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x6803000a), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SrcDsn();
        [DispId(0x6803000a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SrcDsn([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030009), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SrcUser();
        [DispId(0x68030009), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SrcUser([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SrcPassword();
        [DispId(0x68030008), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SrcPassword([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SrcDBName();
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SrcDBName([MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// SrcIsJet and TrgIsJet are boolean properties. Their setters take the value by ref with
        /// In and Out, so the value is sent to the COM call and copied back into the caller's
        /// variable afterwards.
        /// </summary>
        [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_SrcIsJet();
        [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SrcIsJet([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)]
        public virtual extern bool get_TrgIsJet();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)]
        public virtual extern void set_TrgIsJet([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TrgOwner();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)]
        public virtual extern void set_TrgOwner([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TrgDsn();
        [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_TrgDsn([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030003), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TrgUser();
        [DispId(0x68030003), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_TrgUser([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030002), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TrgPassword();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)]
        public virtual extern void set_TrgPassword([MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030001), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_TrgDBName();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)]
        public virtual extern void set_TrgDBName([MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// DatabasesTrg and DatabasesSrc share one signature: a Collection and a DefaultDB string,
        /// both by ref. Either argument may come back changed by the COM side, along with the int
        /// result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6007002c)]
        public virtual extern int DatabasesTrg([MarshalAs(UnmanagedType.Interface)] ref Collection theColl, [MarshalAs(UnmanagedType.BStr)] ref string DefaultDB);
        [DispId(0x6007002d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int DatabasesSrc([MarshalAs(UnmanagedType.Interface)] ref Collection theColl, [MarshalAs(UnmanagedType.BStr)] ref string DefaultDB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6007002e)]
        public virtual extern bool CheckIdenticalDBs();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070030)]
        public virtual extern int ReposCreate([MarshalAs(UnmanagedType.BStr)] ref string theStr);
        /// <summary>
        /// ToCheck is an enum passed In and Out, so once the call returns, the caller's variable
        /// holds whatever value the COM method left in it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070032)]
        public virtual extern EMigVersion RepositoryDatabaseVersion([In, Out] ref EMigVersionCheck ToCheck);
        /// <summary>
        /// Both new names go in by ref as BSTRs. This method returns an int, while
        /// CreateNewDatabaseNames takes the same pair of strings and returns nothing.
        /// </summary>
        [DispId(0x60070033), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Rename([MarshalAs(UnmanagedType.BStr)] ref string SrcNewName, [MarshalAs(UnmanagedType.BStr)] ref string TrgNewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070034)]
        public virtual extern void CreateNewDatabaseNames([MarshalAs(UnmanagedType.BStr)] ref string NewSrc, [MarshalAs(UnmanagedType.BStr)] ref string NewTrg);
        /// <summary>
        /// These are extern events: adding or removing a handler makes the runtime connect to or
        /// disconnect from the COM object's __Migrate connection point.
        /// </summary>
        public virtual extern event __Migrate_evMigProgressEventHandler evMigProgress;
        public virtual extern event __Migrate_evMigOverallProgressEventHandler evMigOverallProgress;
        public virtual extern event __Migrate_evMigErrorEventHandler evMigError;
    }

    /// <summary>
    /// Follows the same COM import pattern as MigrateClass, but it lists no source interface, so it
    /// raises no events.
    /// </summary>
    [Guid("CD3386B6-DBB9-11D1-B58F-00C04FB68DF3"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class StrParseClass : _StrParse, StrParse
    {
        /// <summary>
        /// Unlike GetTokenText and GetText, GetToken is given no text, so what it reads comes from
        /// state inside the COM object. bMore and EToken are both copied back after the call. C#
        /// lets a caller leave out the optional EToken, in which case ETokenSpaceAndParen is
        /// passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070000)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetToken([In, Out] ref bool bMore, [DefaultParameterValue(ETokenType.ETokenSpaceAndParen), Optional, In, Out] ref ETokenType EToken);
        /// <summary>
        /// Takes the line to scan and an optional Trash string that defaults to a space and both
        /// parentheses. It returns nothing, so its only effect is on the COM object's state.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070001)]
        public virtual extern void GetTokenReset([MarshalAs(UnmanagedType.BStr)] ref string theLine, [DefaultParameterValue(" ()"), Optional, MarshalAs(UnmanagedType.BStr)] ref string Trash);
        /// <summary>
        /// IsAnyOfThese, FindNotAnyOfThese and FindAnyOfThese share one signature: StartPos passed
        /// In and Out, the SourceStr to search and a These string. The call may update StartPos, so
        /// read it afterwards instead of reusing the value passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070003)]
        public virtual extern bool IsAnyOfThese([In, Out] ref int StartPos, [MarshalAs(UnmanagedType.BStr)] ref string SourceStr, [MarshalAs(UnmanagedType.BStr)] ref string These);
        [DispId(0x60070004), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int FindNotAnyOfThese([In, Out] ref int StartPos, [MarshalAs(UnmanagedType.BStr)] ref string SourceStr, [MarshalAs(UnmanagedType.BStr)] ref string These);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60070005)]
        public virtual extern int FindAnyOfThese([In, Out] ref int StartPos, [MarshalAs(UnmanagedType.BStr)] ref string SourceStr, [MarshalAs(UnmanagedType.BStr)] ref string These);
        /// <summary>
        /// All three positions and the token type are In and Out references, so one call can hand
        /// back several values besides the returned string. None of them is optional here.
        /// </summary>
        [DispId(0x60070006), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetTokenText([MarshalAs(UnmanagedType.BStr)] ref string Line, [In, Out] ref int Position, [In, Out] ref int PosNextToken, [In, Out] ref int lReadLen, [In, Out] ref ETokenType EToken);
        /// <summary>
        /// Same shape as GetTokenText, but PosNextToken, lReadLen and EToken are optional. When
        /// EToken is left out, ETokenComma is passed, not the ETokenSpaceAndParen default that
        /// GetToken uses.
        /// </summary>
        [DispId(0x60070007), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetText([MarshalAs(UnmanagedType.BStr)] ref string Line, [In, Out] ref int Position, [Optional, In, Out] ref int PosNextToken, [Optional, In, Out] ref int lReadLen, [DefaultParameterValue(ETokenType.ETokenComma), Optional, In, Out] ref ETokenType EToken);
        /// <summary>
        /// Takes no arguments, so its answer can only come from the COM object's own state.
        /// </summary>
        [DispId(0x60070009), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AnyMore();
    }
}
