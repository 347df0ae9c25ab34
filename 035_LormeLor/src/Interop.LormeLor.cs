/*
 * Connects .NET delegates to the outgoing events of a COM object through the connection-point
 * protocol. Each add_ method finds the connection point on first use, creates a fresh sink helper,
 * advises it to get a cookie, stores the handler in that helper's field for one event, and appends
 * the helper to a shared list. Each remove_ method finds the first helper whose field for that
 * event equals the handler, unadvises its cookie and drops it. Removing the last helper releases
 * the connection point and clears the list, so a later add starts over through Init. Every add and
 * remove method takes the same lock on the instance around this shared state.
 */
namespace LormeLor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Reflection;
    using System.Threading;

    internal sealed partial class __ElneNor_EventProvider : __ElneNor_Event, IDisposable
    {
        
        // Methods
        public __ElneNor_EventProvider(object container)
        {
            // The cast asks the COM object for IConnectionPointContainer, and it throws
            // InvalidCastException if the object does not expose it. Only the container is kept
            // here; no connection point is looked up until the first handler is added.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
            
        }

        /// <summary>
        /// Each call advises a separate sink, even for a handler that is already registered. Adding
        /// the same delegate twice gives two helpers with two cookies, and it then takes two
        /// remove_BarCodeRead calls to detach both.
        /// </summary>
        public void add_BarCodeRead(__ElneNor_BarCodeReadEventHandler handler)
        {
            // Locking on this serializes every add and remove method of the instance. The list and
            // the connection point are replaced and nulled inside these blocks, so no other thread
            // can see them half-updated.
            Monitor.Enter(this);
            try
            {
                // A null connection point means no helper is registered yet: either nothing was
                // ever added, or the last remove released it. Init then finds the connection point
                // again and starts an empty list.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // One helper serves one subscription, and only the delegate field named by this
                // method is set. A helper created here has null in every other event field, which
                // is why each remove method skips null fields.
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                // Advise hands the helper to the COM object as an event sink and returns a cookie
                // that identifies this subscription. If Advise throws, the helper is never added
                // to the list, and the finally block still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is stored on the helper because Unadvise in the matching remove
                // method needs exactly this value to end the subscription.
                helper.m_dwCookie = pdwCookie;
                helper.m_BarCodeReadDelegate = handler;
                // The list order is the order of registration, and the remove loops scan it from
                // the front. When duplicates exist, the oldest matching registration is the one
                // removed first.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                // The lock is released on both the normal path and the exception path, so a
                // failure in Init or Advise does not leave later callers blocked.
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This follows the same steps as add_BarCodeRead, but the handler goes into the
        /// BarCodeStored field. Helpers for different events share one list and one connection
        /// point.
        /// </summary>
        public void add_BarCodeStored(__ElneNor_BarCodeStoredEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                // Each subscription costs one Advise call and one cookie, so five handlers across
                // any events mean five cookies on the same connection point.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_BarCodeStoredDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This has the same lazy-init, advise and append sequence as the other add methods, and it
        /// stores the handler only in the Disabled field.
        /// </summary>
        public void add_Disabled(__ElneNor_DisabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    // Init runs inside the lock, so two threads adding their first handlers at the
                    // same moment cannot both look up and assign a connection point.
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_DisabledDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a LowLevel handler as its own advised sink and list entry. It follows the
        /// same pattern, locking and failure behaviour as add_BarCodeRead.
        /// </summary>
        public void add_LowLevel(__ElneNor_LowLevelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The helper gets its delegate only after Advise has returned. The helper object
                // is the sink the COM side holds, and this field is what the matching remove
                // method compares against later.
                helper.m_LowLevelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a MaxCoinsWarning handler. Each call adds exactly one helper, so the list
        /// count equals the number of successful add calls since the list was last created.
        /// </summary>
        public void add_MaxCoinsWarning(__ElneNor_MaxCoinsWarningEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_MaxCoinsWarningDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a NoteHeldInBezel handler as a new sink with its own cookie, under the
        /// shared instance lock.
        /// </summary>
        public void add_NoteHeldInBezel(__ElneNor_NoteHeldInBezelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_NoteHeldInBezelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a ProcessInterrupted handler. If the connection point was released by an
        /// earlier remove, the null check below calls Init again before advising.
        /// </summary>
        public void add_ProcessInterrupted(__ElneNor_ProcessInterruptedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ProcessInterruptedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a ProtectedValueNote handler. It uses the same sequence as the other add
        /// methods, and only the ProtectedValueNote field of the new helper is set.
        /// </summary>
        public void add_ProtectedValueNote(__ElneNor_ProtectedValueNoteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ProtectedValueNoteDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a PropertiesChangedRemotely handler as a new sink with its own cookie.
        /// </summary>
        public void add_PropertiesChangedRemotely(__ElneNor_PropertiesChangedRemotelyEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_PropertiesChangedRemotelyDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a StateChange handler. A null handler is not rejected: it is advised and
        /// stored like any other, and a later remove for that event never matches it because the
        /// remove loop skips null fields.
        /// </summary>
        public void add_StateChange(__ElneNor_StateChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_StateChangeDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a ValueIN handler as its own advised helper in the shared list.
        /// </summary>
        public void add_ValueIN(__ElneNor_ValueINEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ValueINDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a ValueOUT handler. It has the same ordering: Init when needed, Advise,
        /// record the cookie, then append.
        /// </summary>
        public void add_ValueOUT(__ElneNor_ValueOUTEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ValueOUTDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a ValueToCashBox handler as its own advised helper.
        /// </summary>
        public void add_ValueToCashBox(__ElneNor_ValueToCashBoxEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ValueToCashBoxDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This registers a Warning handler, the last of the add methods. All of them share this
        /// one structure and differ only in the helper field they set.
        /// </summary>
        public void add_Warning(__ElneNor_WarningEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __ElneNor_SinkHelper helper = new __ElneNor_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_WarningDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This runs finalization immediately instead of waiting for the garbage collector. It does
        /// not itself unadvise the helpers in the list.
        /// </summary>
        public void Dispose()
        {
           // This looks up Object.Finalize, which is non-public, through reflection and invokes it
           // on this instance. Reflection invocation of a virtual method dispatches to the most
           // derived override.
           typeof(object).GetMethod("Finalize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(this, null);
           // Finalization has already been run explicitly above, so this call stops the collector
           // from queueing it a second time for the same instance.
           GC.SuppressFinalize(this);
            
        }

        /// <summary>
        /// This is called only from the add methods, while they hold the lock and when
        /// m_ConnectionPoint is null. It replaces both the connection point and the helper list, so
        /// any list it finds is discarded.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // This is the interface identifier of the event source interface that the COM object
            // is asked for. Every handler in this class is advised on that one interface.
            Guid riid = new Guid("48269253-b340-4a35-8a0f-6f6e8695ba5a");
           // The ComTypes method is not marked PreserveSig, so a failing HRESULT, such as an
           // unsupported interface, surfaces as an exception. In that case m_ConnectionPoint stays
           // null and the next add tries again.
           this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
           this.m_ConnectionPoint = ppCP;
           // A new, empty list is created every time a connection point is obtained. Helper count
           // and connection point lifetime therefore begin together and end together in the remove
           // methods.
           this.m_aEventSinkHelpers = new ArrayList();
            

        }

        /// <summary>
        /// This removes at most one registration: the first helper whose BarCodeRead delegate
        /// equals the handler. A handler that is not found, or a call made before any add, changes
        /// nothing.
        /// </summary>
        public void remove_BarCodeRead(__ElneNor_BarCodeReadEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A null list means no connection point is held, either because nothing was added
                // yet or because the last helper was removed. That case falls straight through to
                // the unlock.
                if (this.m_aEventSinkHelpers != null)
                {
                    // num is the count before removal, and it is used both as the loop bound and
                    // as the "was this the last helper" test. For example, with a list [A, B]
                    // where B matches, num is 2, index 1 matches, B is removed, and the connection
                    // point stays for A.
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    // The count is checked before the do-while loop because the loop body runs
                    // once before testing its condition. An empty list would otherwise index
                    // position 0.
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Delegate.Equals compares both target and method, so a handler built
                            // again from the same instance method still matches. The null check
                            // skips helpers that were created for other events.
                            if (((helper.m_BarCodeReadDelegate != null) && helper.m_BarCodeReadDelegate.Equals(handler)) == true)
                            {
                               // The helper is taken out of the list before Unadvise is called. If
                               // Unadvise throws, the helper is already gone from the list, and
                               // the exception passes through the finally block.
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // If num is 1, this helper was the only registration. For example,
                                // after remove_BarCodeRead(A) leaves [B], a later
                                // remove_Warning(B) sees num as 1, and the connection point is
                                // released and both fields are nulled.
                                if (num <= 1)
                                {
                                    // ReleaseComObject drops the runtime-callable wrapper's
                                    // reference to the connection point. Setting the fields to
                                    // null afterwards is what makes the next add call Init again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                // The loop stops after the first match, because RemoveAt shifted
                                // the later entries down and num is no longer the current count.
                                break;
                            }
                            // When no entry matches, index grows to num and the loop exits. For
                            // example, with three helpers and no match, index goes 0, 1, 2 and
                            // stops at 3, leaving the list untouched.
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes the first helper whose BarCodeStored delegate equals the handler, with the
        /// same scan, unadvise and last-helper release as remove_BarCodeRead.
        /// </summary>
        public void remove_BarCodeStored(__ElneNor_BarCodeStoredEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_BarCodeStoredDelegate != null) && helper.m_BarCodeStoredDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The list can still hold helpers for other events, and the
                                // connection point is released only when this removal empties the
                                // whole list.
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one Disabled registration, using the same front-to-back scan and single
        /// removal.
        /// </summary>
        public void remove_Disabled(__ElneNor_DisabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Helpers whose Disabled field is null belong to other events and are
                            // passed over, even if their own delegate is the same object as the
                            // handler.
                            if (((helper.m_DisabledDelegate != null) && helper.m_DisabledDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one LowLevel registration. It does nothing if the list is null or holds no
        /// helper with this delegate.
        /// </summary>
        public void remove_LowLevel(__ElneNor_LowLevelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_LowLevelDelegate != null) && helper.m_LowLevelDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // num was read before RemoveAt, so a value of 1 here means the
                                // list is now empty.
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes the first MaxCoinsWarning registration that equals the handler. It uses the
        /// same loop and release rule.
        /// </summary>
        public void remove_MaxCoinsWarning(__ElneNor_MaxCoinsWarningEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_MaxCoinsWarningDelegate != null) && helper.m_MaxCoinsWarningDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one NoteHeldInBezel registration. If the same handler was added twice, one
        /// call leaves the second helper advised.
        /// </summary>
        public void remove_NoteHeldInBezel(__ElneNor_NoteHeldInBezelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_NoteHeldInBezelDelegate != null) && helper.m_NoteHeldInBezelDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               // The cookie stored by add_NoteHeldInBezel identifies this exact
                               // subscription to the connection point, so only this sink is
                               // detached.
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one ProcessInterrupted registration, scanning from the oldest helper.
        /// </summary>
        public void remove_ProcessInterrupted(__ElneNor_ProcessInterruptedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_ProcessInterruptedDelegate != null) && helper.m_ProcessInterruptedDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one ProtectedValueNote registration under the shared instance lock.
        /// </summary>
        public void remove_ProtectedValueNote(__ElneNor_ProtectedValueNoteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_ProtectedValueNoteDelegate != null) && helper.m_ProtectedValueNoteDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    // After this release, m_ConnectionPoint is null until the next
                                    // add, so any remove made in between finds a null list and
                                    // returns at once.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one PropertiesChangedRemotely registration, with the same single-match
        /// removal and last-helper release.
        /// </summary>
        public void remove_PropertiesChangedRemotely(__ElneNor_PropertiesChangedRemotelyEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_PropertiesChangedRemotelyDelegate != null) && helper.m_PropertiesChangedRemotelyDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one StateChange registration. Its steps are identical to the other remove
        /// methods apart from the field compared.
        /// </summary>
        public void remove_StateChange(__ElneNor_StateChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_StateChangeDelegate != null) && helper.m_StateChangeDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one ValueIN registration. It matches by delegate equality in list order.
        /// </summary>
        public void remove_ValueIN(__ElneNor_ValueINEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueINDelegate != null) && helper.m_ValueINDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one ValueOUT registration, using the same scan and release logic.
        /// </summary>
        public void remove_ValueOUT(__ElneNor_ValueOUTEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueOUTDelegate != null) && helper.m_ValueOUTDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one ValueToCashBox registration. It releases the connection point when it
        /// removes the last helper of any event.
        /// </summary>
        public void remove_ValueToCashBox(__ElneNor_ValueToCashBoxEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueToCashBoxDelegate != null) && helper.m_ValueToCashBoxDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// This removes one Warning registration, the last of the remove methods. Like the others,
        /// it breaks after the first match and uses the count taken before removal to decide on
        /// release.
        /// </summary>
        public void remove_Warning(__ElneNor_WarningEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int num = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < num)
                    {
                        do
                        {
                            __ElneNor_SinkHelper helper = (__ElneNor_SinkHelper) this.m_aEventSinkHelpers[index];
                            if (((helper.m_WarningDelegate != null) && helper.m_WarningDelegate.Equals(handler)) == true)
                            {
                               this.m_aEventSinkHelpers.RemoveAt(index);
                               this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Releasing here depends only on the total helper count, not on
                                // which event the removed helper served.
                                if (num <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                   this.m_ConnectionPoint = null;
                                   this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while(index < num);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// This is null before the first add and again after the last remove. The add methods test
        /// it to decide whether Init must run, and the remove methods null it together with the
        /// helper list.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// This is set once by the constructor and never cleared. Init uses it each time it needs
        /// to find the connection point again.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
    }
}
