/*
 * Bridges COM connection-point events from the migration objects to .NET delegates. Each sink
 * helper implements one source interface and passes every incoming call on to the delegate it
 * holds. Each event provider turns every added .NET handler into a new helper and advises it on
 * the COM object's connection point. The shared EventProvider base finds that connection point
 * once, keeps the advised helpers in a list under a lock, stores each advise cookie in its helper
 * and uses the cookie again to unadvise. The enums at the end carry fixed GUIDs and explicit
 * values for COM.
 */
#pragma warning disable CS1591

namespace MigV2
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using VBA;
    
    /// <summary>
    /// ClassInterfaceType.None stops a class interface from being generated, so COM reaches this
    /// object only through the __MigOpsV1 interface it implements. That is the interface the
    /// connection point calls.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigOpsV1_SinkHelper : __MigOpsV1
    {
        
        /// <summary>
        /// The provider sets just one of the two delegate fields on each helper it creates; the
        /// other stays null.
        /// </summary>
        public __MigOpsV1_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __MigOpsV1_evMigProgressEventHandler m_evMigProgressDelegate;
        
        /// <summary>
        /// Written by IConnectionPoint.Advise through the provider's Cookie accessor and passed
        /// back to Unadvise. The provider resets it to 0 once the helper is unadvised.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The connection point calls every method of the interface on every advised helper. A
        /// helper made for a progress handler therefore also receives error calls, and the null
        /// check drops them here.
        /// </summary>
        public void evMigError(int msgId)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(msgId);
                return;
            }
        }
        
        /// <summary>
        /// total and Part are passed to the delegate unchanged; nothing here checks their range or
        /// relation.
        /// </summary>
        public void evMigProgress(string msg, int total, int Part)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(msg, total, Part);
                return;
            }
        }
        
        /// <summary>
        /// A new helper holds no delegate and cookie 0 until a provider's add accessor fills one
        /// field and advises it.
        /// </summary>
        internal __MigOpsV1_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_evMigErrorDelegate = null;
            this.m_evMigProgressDelegate = null;
        }
    }
    
    /// <summary>
    /// Same shape as the V1 helper, but it must implement __MigOpsV2 so that the V2 connection
    /// point can call it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigOpsV2_SinkHelper : __MigOpsV2
    {
        
        public __MigOpsV2_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __MigOpsV2_evMigProgressEventHandler m_evMigProgressDelegate;
        
        public int m_dwCookie;
        
        public void evMigError(int msgId)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(msgId);
                return;
            }
        }
        
        public void evMigProgress(string msg, int total, int Part)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(msg, total, Part);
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
    /// Carries three delegate fields. As with the others, only the one belonging to the event that
    /// created it is ever set.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __Migrate_SinkHelper : __Migrate
    {
        
        public __Migrate_evMigErrorEventHandler m_evMigErrorDelegate;
        
        public __Migrate_evMigOverallProgressEventHandler m_evMigOverallProgressDelegate;
        
        public __Migrate_evMigProgressEventHandler m_evMigProgressDelegate;
        
        public int m_dwCookie;
        
        public void evMigError(int msgId)
        {
            if ((this.m_evMigErrorDelegate != null))
            {
                this.m_evMigErrorDelegate(msgId);
                return;
            }
        }
        
        /// <summary>
        /// Overall progress arrives as a single int, which is forwarded as is.
        /// </summary>
        public void evMigOverallProgress(int Id)
        {
            if ((this.m_evMigOverallProgressDelegate != null))
            {
                this.m_evMigOverallProgressDelegate(Id);
                return;
            }
        }
        
        public void evMigProgress(string msg, int total, int Part)
        {
            if ((this.m_evMigProgressDelegate != null))
            {
                this.m_evMigProgressDelegate(msg, total, Part);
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
    /// The method names carry a Base suffix because they must match the members of __MigBase that
    /// COM calls.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __MigBase_SinkHelper : __MigBase
    {
        
        public __MigBase_evMigErrorBaseEventHandler m_evMigErrorBaseDelegate;
        
        public __MigBase_evMigProgressBaseEventHandler m_evMigProgressBaseDelegate;
        
        public int m_dwCookie;
        
        public void evMigErrorBase(int msgId)
        {
            if ((this.m_evMigErrorBaseDelegate != null))
            {
                this.m_evMigErrorBaseDelegate(msgId);
                return;
            }
        }
        
        public void evMigProgressBase(string msg, int total, int Part)
        {
            if ((this.m_evMigProgressBaseDelegate != null))
            {
                this.m_evMigProgressBaseDelegate(msg, total, Part);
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
    /// What every event provider does with its sink helpers. The provider is made over the COM
    /// object and finds its connection point for one source interface; each handler added gets a
    /// sink helper of its own, advised there with its cookie kept in the helper; removing the
    /// handler unadvises that helper, and disposing the provider unadvises the rest.
    /// </summary>
    internal abstract class EventProvider<TSink> : IDisposable where TSink : class
    {
        
        /// <summary>
        /// Found once in the constructor and used by every Advise and Unadvise call for the
        /// provider's lifetime.
        /// </summary>
        private readonly IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Holds exactly the helpers that are currently advised. A helper is added only after
        /// Advise succeeds and removed before it is unadvised.
        /// </summary>
        private readonly List<TSink> m_aEventSinkHelpers = new List<TSink>();
        
        protected EventProvider(object pointContainer, Type sourceInterface)
        {
            // The source interface's GUID selects the connection point. The cast throws
            // InvalidCastException if the object is not an IConnectionPointContainer. A failing
            // FindConnectionPoint surfaces as an exception, so no provider is built without a
            // connection point.
            Guid iid = sourceInterface.GUID;
            ((IConnectionPointContainer)pointContainer).FindConnectionPoint(ref iid, out this.m_ConnectionPoint);
        }
        
        /// <summary>
        /// The helper's m_dwCookie field.
        /// </summary>
        protected abstract ref int Cookie(TSink sink);
        
        /// <summary>
        /// Adding the same handler twice creates two helpers and two cookies, so the handler then
        /// runs twice for each event.
        /// </summary>
        protected void Advise(TSink sink)
        {
            lock (this)
            {
                // The cookie is written straight into the helper's field through the ref return.
                // If Advise throws, the helper never reaches the list.
                this.m_ConnectionPoint.Advise(sink, out this.Cookie(sink));
                this.m_aEventSinkHelpers.Add(sink);
            }
        }
        
        /// <summary>
        /// Unadvises the first helper that carries the handler; a handler never added is ignored.
        /// </summary>
        protected void Unadvise(Predicate<TSink> carriesHandler)
        {
            lock (this)
            {
                // Find returns the first match in add order. If a handler was added twice, one
                // remove takes off only one of its two helpers.
                TSink sink = this.m_aEventSinkHelpers.Find(carriesHandler);
                if (sink != null)
                {
                    this.m_aEventSinkHelpers.Remove(sink);
                    this.m_ConnectionPoint.Unadvise(this.Cookie(sink));
                    // Zeroing the cookie leaves the helper in the same state as a newly built one.
                    this.Cookie(sink) = 0;
                }
            }
        }
        
        /// <summary>
        /// Unadvises every remaining helper and empties the list, so a second call finds nothing to
        /// do. The connection point is kept, so handlers added afterwards are still advised.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                foreach (TSink sink in this.m_aEventSinkHelpers)
                {
                    this.m_ConnectionPoint.Unadvise(this.Cookie(sink));
                    this.Cookie(sink) = 0;
                }
                this.m_aEventSinkHelpers.Clear();
            }
        }
    }
    
    /// <summary>
    /// Exposes __MigOpsV1_Event to .NET callers. Each event's add and remove pair maps to Advise
    /// and Unadvise on the base class.
    /// </summary>
    internal sealed class __MigOpsV1_EventProvider : EventProvider<__MigOpsV1_SinkHelper>, __MigOpsV1_Event
    {
        
        public __MigOpsV1_EventProvider(object pointContainer) : base(pointContainer, typeof(__MigOpsV1))
        {
        }
        
        /// <summary>
        /// Returns a reference rather than a value, so the base class can pass it as the out
        /// argument of Advise and reset it after Unadvise.
        /// </summary>
        protected override ref int Cookie(__MigOpsV1_SinkHelper sink)
        {
            return ref sink.m_dwCookie;
        }
        
        public event __MigOpsV1_evMigProgressEventHandler evMigProgress
        {
            add
            {
                // A fresh helper for each added handler keeps that handler's cookie separate, so
                // it can be removed alone.
                __MigOpsV1_SinkHelper sink = new __MigOpsV1_SinkHelper();
                sink.m_evMigProgressDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                // Delegate equality compares target and method, so a handler built again from the
                // same method and target still finds its helper. Helpers made for the error event
                // hold null here and do not match a non-null handler.
                this.Unadvise(sink => sink.m_evMigProgressDelegate == value);
            }
        }
        
        public event __MigOpsV1_evMigErrorEventHandler evMigError
        {
            add
            {
                __MigOpsV1_SinkHelper sink = new __MigOpsV1_SinkHelper();
                sink.m_evMigErrorDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigErrorDelegate == value);
            }
        }
    }
    
    /// <summary>
    /// Same pattern as the V1 provider, bound to the __MigOpsV2 connection point.
    /// </summary>
    internal sealed class __MigOpsV2_EventProvider : EventProvider<__MigOpsV2_SinkHelper>, __MigOpsV2_Event
    {
        
        public __MigOpsV2_EventProvider(object pointContainer) : base(pointContainer, typeof(__MigOpsV2))
        {
        }
        
        protected override ref int Cookie(__MigOpsV2_SinkHelper sink)
        {
            return ref sink.m_dwCookie;
        }
        
        public event __MigOpsV2_evMigProgressEventHandler evMigProgress
        {
            add
            {
                __MigOpsV2_SinkHelper sink = new __MigOpsV2_SinkHelper();
                sink.m_evMigProgressDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigProgressDelegate == value);
            }
        }
        
        public event __MigOpsV2_evMigErrorEventHandler evMigError
        {
            add
            {
                __MigOpsV2_SinkHelper sink = new __MigOpsV2_SinkHelper();
                sink.m_evMigErrorDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigErrorDelegate == value);
            }
        }
    }
    
    /// <summary>
    /// Adds the overall progress event to the same pattern. Each of the three events still gets its
    /// own helper per handler.
    /// </summary>
    internal sealed class __Migrate_EventProvider : EventProvider<__Migrate_SinkHelper>, __Migrate_Event
    {
        
        public __Migrate_EventProvider(object pointContainer) : base(pointContainer, typeof(__Migrate))
        {
        }
        
        protected override ref int Cookie(__Migrate_SinkHelper sink)
        {
            return ref sink.m_dwCookie;
        }
        
        public event __Migrate_evMigProgressEventHandler evMigProgress
        {
            add
            {
                __Migrate_SinkHelper sink = new __Migrate_SinkHelper();
                sink.m_evMigProgressDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigProgressDelegate == value);
            }
        }
        
        public event __Migrate_evMigOverallProgressEventHandler evMigOverallProgress
        {
            add
            {
                __Migrate_SinkHelper sink = new __Migrate_SinkHelper();
                sink.m_evMigOverallProgressDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigOverallProgressDelegate == value);
            }
        }
        
        public event __Migrate_evMigErrorEventHandler evMigError
        {
            add
            {
                __Migrate_SinkHelper sink = new __Migrate_SinkHelper();
                sink.m_evMigErrorDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigErrorDelegate == value);
            }
        }
    }
    
    /// <summary>
    /// Same pattern for __MigBase, whose events use the Base-suffixed names.
    /// </summary>
    internal sealed class __MigBase_EventProvider : EventProvider<__MigBase_SinkHelper>, __MigBase_Event
    {
        
        public __MigBase_EventProvider(object pointContainer) : base(pointContainer, typeof(__MigBase))
        {
        }
        
        protected override ref int Cookie(__MigBase_SinkHelper sink)
        {
            return ref sink.m_dwCookie;
        }
        
        public event __MigBase_evMigProgressBaseEventHandler evMigProgressBase
        {
            add
            {
                __MigBase_SinkHelper sink = new __MigBase_SinkHelper();
                sink.m_evMigProgressBaseDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigProgressBaseDelegate == value);
            }
        }
        
        public event __MigBase_evMigErrorBaseEventHandler evMigErrorBase
        {
            add
            {
                __MigBase_SinkHelper sink = new __MigBase_SinkHelper();
                sink.m_evMigErrorBaseDelegate = value;
                this.Advise(sink);
            }
            remove
            {
                this.Unadvise(sink => sink.m_evMigErrorBaseDelegate == value);
            }
        }
    }
    
    /// <summary>
    /// The GUID attribute fixes the identity COM sees for this enum. Values run from 0 to 8 without
    /// gaps.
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
        
        eChkProgIdle = 8,
    }

    [Guid("80A922DF-00B2-11D2-A813-00805F9FDEC9")]
    public enum EMigVersion
    {
        /// <summary>
        /// 0 is also the default value of the enum, so an unset EMigVersion reads as this member.
        /// </summary>
        eMigVersionNone = 0,
        
        EMigVersionV1 = 1,
        
        eMigVersionV2 = 2,
    }

    /// <summary>
    /// Two members, 0 and 1.
    /// </summary>
    [Guid("80A922E0-00B2-11D2-A813-00805F9FDEC9")]
    public enum EMigVersionCheck
    {
        eMigVersionCheckSource = 0,
        
        eMigVersionCheckTarget = 1,
    }

    [Guid("80A922D8-00B2-11D2-A813-00805F9FDEC9")]
    public enum ETokenType
    {
        /// <summary>
        /// Numbering starts at 1, so default(ETokenType), which is 0, matches no named member.
        /// </summary>
        EtokenSpace = 1,
        
        ETokenComma = 2,
        
        ETokenParenLeft = 3,
        
        ETokenParenRight = 4,
        
        ETokenSpaceAndParen = 5,
        
        ETokenAll = 6,
    }
}
