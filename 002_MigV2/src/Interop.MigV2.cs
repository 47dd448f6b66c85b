#pragma warning disable CS1591

namespace MigV2
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VBA;
    
    /// <summary>
    /// Receives events from the COM component and forwards each to the matching delegate; a notice
    /// with no delegate set is dropped, never an error back to the component.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigOpsV1_SinkHelper : __MigOpsV1
    {
        
        public __MigOpsV1_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __MigOpsV1_evMigProgressEventHandler m_evMigProgressDelegate;
        
        /// <summary>
        /// Cookie from the connection point's Advise call; zero means not connected, and the same
        /// value must be passed to Unadvise to disconnect.
        /// </summary>
        public int m_dwCookie;
        
        public void evMigError(int a)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the three arguments to the delegate unchanged and in the same order.
        /// </summary>
        public void evMigProgress(string a, int b, int c)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(a, b, c);
                return;
            }
        }
        
        /// <summary>
        /// A new helper starts unconnected with no handlers, so events arriving before a delegate
        /// is assigned are ignored.
        /// </summary>
        internal __MigOpsV1_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_evMigErrorDelegate = null;
            this.m_evMigProgressDelegate = null;
        }
    }
    
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigOpsV2_SinkHelper : __MigOpsV2
    {
        
        public __MigOpsV2_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __MigOpsV2_evMigProgressEventHandler m_evMigProgressDelegate;
        
        public int m_dwCookie;
        
        public void evMigError(int a)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(a);
                return;
            }
        }
        
        public void evMigProgress(string a, int b, int c)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(a, b, c);
                return;
            }
        }
        
        internal __MigOpsV2_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_evMigErrorDelegate = null;
            this.m_evMigProgressDelegate = null;
        }
    }
    
    /// <summary>
    /// Unlike the V1 and V2 sinks, this one also forwards an overall progress value alongside the
    /// per-step progress.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __Migrate_SinkHelper : __Migrate
    {
        
        public __Migrate_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __Migrate_evMigOverallProgressEventHandler m_evMigOverallProgressDelegate;
        
        public __Migrate_evMigProgressEventHandler m_evMigProgressDelegate;
        
        public int m_dwCookie;
        
        public void evMigError(int a)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(a);
                return;
            }
        }
        
        public void evMigOverallProgress(int a)
        {
            if ((this.m_evMigOverallProgressDelegate != null))
            {
                this.m_evMigOverallProgressDelegate(a);
                return;
            }
        }
        
        public void evMigProgress(string a, int b, int c)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(a, b, c);
                return;
            }
        }
        
        internal __Migrate_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_evMigErrorDelegate = null;
            this.m_evMigOverallProgressDelegate = null;
            this.m_evMigProgressDelegate = null;
        }
    }
    
    /// <summary>
    /// Event names carry a Base suffix, so handlers written for the other sinks do not fit these
    /// fields.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigBase_SinkHelper : __MigBase
    {
        
        public __MigBase_evMigErrorBaseEventHandler m_evMigErrorBaseDelegate;
        
        public __MigBase_evMigProgressBaseEventHandler m_evMigProgressBaseDelegate;
        
        public int m_dwCookie;
        
        public void evMigErrorBase(int a)
        {
            if ((this.m_evMigErrorBaseDelegate != null))
            {
                this.m_evMigErrorBaseDelegate(a);
                return;
            }
        }
        
        public void evMigProgressBase(string a, int b, int c)
        {
            if ((this.m_evMigProgressBaseDelegate != null))
            {
                this.m_evMigProgressBaseDelegate(a, b, c);
                return;
            }
        }
        
        internal __MigBase_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_evMigErrorBaseDelegate = null;
            this.m_evMigProgressBaseDelegate = null;
        }
    }
    
    /// <summary>
    /// Values are fixed by the component's type library; renumbering them would mismatch the
    /// integers the component sends.
    /// </summary>
    [Guid("80A922DE-00B2-11D2-A813-00805F9FDEC9")]
    public enum EChkProgress
    {
        eChkProgV1TimRead = 0,
        
        eChkProgV2TimDel = 1,
        
        eChkProgV2RepCreate = 2,
        
        eChkProgV2TimCreate = 3,
        
        eChkProgRelSync = 4,
        
        eChkProgRecompute = 5,
        
        eChkProgTimCopy = 6,
        
        eChkProgRepCompact = 7,
        
        /// <summary>
        /// Idle is the highest value, so a range check on step values must include 8.
        /// </summary>
        eChkProgIdle = 8,
    }

    [Guid("80A922DF-00B2-11D2-A813-00805F9FDEC9")]
    public enum EMigVersion
    {
        /// <summary>
        /// None is zero, so an unset or default-initialised field reads as no version.
        /// </summary>
        eMigVersionNone = 0,
        
        /// <summary>
        /// Spelled with a capital E unlike its neighbours; code referring to it must use this exact
        /// name.
        /// </summary>
        EMigVersionV1 = 1,
        
        eMigVersionV2 = 2,
    }

    [Guid("80A922E0-00B2-11D2-A813-00805F9FDEC9")]
    public enum EMigVersionCheck
    {
        eMigVersionCheckSource = 0,
        
        eMigVersionCheckTarget = 1,
    }

    /// <summary>
    /// Numbering starts at 1, so a default zero value matches no member.
    /// </summary>
    [Guid("80A922D8-00B2-11D2-A813-00805F9FDEC9")]
    public enum ETokenType
    {
        EtokenSpace = 1,
        
        ETokenComma = 2,
        
        ETokenParenLeft = 3,
        
        ETokenParenRight = 4,
        
        ETokenSpaceAndParen = 5,
        
        /// <summary>
        /// Covers every separator type rather than a single token.
        /// </summary>
        ETokenAll = 6,
    }
}
