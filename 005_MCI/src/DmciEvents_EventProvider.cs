/*
 * Connects .NET handlers to a COM object's event connection point. Each add_ method looks up the
 * one shared connection point if it is missing, registers a new DmciEvents_SinkHelper on it with
 * Advise, and stores the returned cookie and the handler on that helper, which it appends to a
 * list. Each remove_ method scans that list for the first helper whose field for that event equals
 * the handler, removes it and calls Unadvise with its cookie. The connection point and the list
 * are created together in Init and, when the removed helper was the only entry for any event, are
 * released and set to null together. Every add and remove runs under a Monitor lock on this
 * instance, and the constructor must be given the COM object before any add.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Threading;

namespace MCI
{
    internal sealed partial class DmciEvents_EventProvider : DmciEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor from the wrapped COM object. Only Init uses it, and it is
        /// kept after a teardown so a later Init can query it again.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one DmciEvents_SinkHelper per successful add, for all events, in the order they
        /// were added. It is null before the first add and again after the removal that releases
        /// the connection point. Init assigns it right after m_ConnectionPoint, so whenever the
        /// connection point is null this list is null too.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means the connection point has not been looked up yet or has been released. Every
        /// add method tests it to decide whether Init must run, and the removal of the last helper
        /// releases the COM reference and resets it.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for a fixed interface ID on the container and starts an
        /// empty helper list. Only add methods call it, while holding the lock and only when
        /// m_ConnectionPoint is null. If FindConnectionPoint throws, neither field is assigned, the
        /// exception leaves through the caller's finally block, and the next add tries again.
        /// </summary>
        private void Init()
        {
            // The 16 bytes are turned into the interface ID by the Guid(byte[]) constructor, which
            // takes exactly 16 bytes in its own field order. The ID is a local variable because
            // FindConnectionPoint takes it by ref.
            var guid = new Guid(new byte[]
            {
                39,
                175,
                168,
                193,
                87,
                18,
                27,
                16,
                143,
                176,
                0,
                32,
                175,
                3,
                156,
                163
            });
            // Asks the COM container for the connection point that matches the ID. The result
            // comes back through an out variable and is stored in the field only after the call
            // returns.
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out var source);
            m_ConnectionPoint = source;
            // Every Init makes a fresh list. The fields become null again only when the last
            // helper has been removed, so no advised helper is lost when this list replaces the
            // old one.
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a drag-drop handler. It makes sure the connection point exists, registers a
        /// new sink helper on it and keeps that helper so remove_OLEDragDrop can find it later.
        /// Each call makes its own COM connection, so adding two handlers gives two helpers and two
        /// cookies instead of one shared sink.
        /// </summary>
        public void add_OLEDragDrop(DmciEvents_OLEDragDropEventHandler handler)
        {
            // Every add and remove method locks this same instance, so Init, Advise and list
            // changes from different threads never interleave. The finally block releases the lock
            // even when Init or Advise throws.
            Monitor.Enter(this);
            try
            {
                // The connection point is set up on first use. The first add after construction,
                // or after the last helper was removed and the connection point released, runs
                // Init. Later adds reuse the existing connection point and list.
                if (m_ConnectionPoint == null) Init();
                // Each helper carries a single handler. Only this method sets the drag-drop
                // delegate field, and this is what lets the remove scans tell helpers for
                // different events apart.
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                // Advise registers the helper as a sink and returns a cookie that identifies this
                // one connection. If Advise throws, the following steps do not run, so the helper
                // never enters the list and no Unadvise is ever tried for it.
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                // The cookie is kept on the helper because Unadvise in the remove method takes
                // only the cookie, not the sink object.
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLEDragDropDelegate = handler;
                // The list keeps insertion order and the remove scan starts at index 0, so when
                // several helpers hold equal handlers, the oldest one is removed first.
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one drag-drop handler. It finds the first helper whose drag-drop delegate
        /// equals the argument, removes it from the list and ends its COM connection with its
        /// cookie. If that helper was the only entry in the whole list, the connection point is
        /// released as well and both shared fields go back to null, so the next add starts over
        /// with Init.
        /// </summary>
        public void remove_OLEDragDrop(DmciEvents_OLEDragDropEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // count is the number of helpers for all events, read once before the scan. It is
                // never changed inside the loop, because every path that removes an entry breaks
                // right after.
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                // With no list or an empty list count is 0 and the body never runs. Otherwise this is
                // a scan from index 0 that ends at the break below once num reaches count.
                while (0 < count)
                {
                    // The ArrayList stores objects, so each entry is cast back. Every insertion in
                    // this class adds a DmciEvents_SinkHelper.
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    // Only add_OLEDragDrop sets this field, so the null check skips helpers made
                    // for other events. Delegate.Equals treats two delegates of the same type that
                    // point to the same method and target as equal, so a newly built but
                    // equivalent handler still matches.
                    if (dmciEvents_SinkHelper.m_OLEDragDropDelegate != null &&
                        dmciEvents_SinkHelper.m_OLEDragDropDelegate.Equals(handler))
                    {
                        // The helper is removed before Unadvise runs. If Unadvise throws, the
                        // helper is already out of the list, the connection point stays open and
                        // the finally block still releases the lock.
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        // The test uses the count taken before the removal. With three helpers
                        // (count 3), removing one leaves two and the loop stops here with the
                        // connection point kept. With one helper (count 1), the list is now empty
                        // and the teardown below runs.
                        if (count > 1)
                            break;
                        // Releases the runtime wrapper's reference to the connection point. The
                        // field must not be used after this, so it is set to null right away.
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        // Setting the list to null together with the connection point keeps the
                        // two in step. The next add sees a null connection point, runs Init and
                        // gets a new list, and a remove before then sees count 0.
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    // No match at this index, so the scan moves on. With count 2 and no match,
                    // indexes 0 and 1 are checked, num then reaches 2, and the loop ends with
                    // nothing changed.
                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same path as the drag-drop add but stores the handler in the drag-over
        /// field. Because the connection point and list are shared, a drag-over subscription made
        /// after a drag-drop one reuses the connection point without calling Init.
        /// </summary>
        public void add_OLEDragOver(DmciEvents_OLEDragOverEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLEDragOverDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches only on the drag-over field. With the list [drag-drop helper, drag-over helper]
        /// and count 2, index 0 is skipped by the null check and index 1 matches and is removed and
        /// unadvised. Since count was 2, the connection point stays open for the drag-drop helper.
        /// </summary>
        public void remove_OLEDragOver(DmciEvents_OLEDragOverEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_OLEDragOverDelegate != null &&
                        dmciEvents_SinkHelper.m_OLEDragOverDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adding the same complete-drag handler twice creates two helpers with two separate
        /// cookies. The list holds both, so two remove calls are needed to drop them.
        /// </summary>
        public void add_OLECompleteDrag(DmciEvents_OLECompleteDragEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLECompleteDragDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When duplicates exist, each call removes only the first equal helper by index. If
        /// indexes 0 and 1 both hold handler H (count 2), the call removes index 0, unadvises its
        /// cookie and breaks, leaving index 1 still advised.
        /// </summary>
        public void remove_OLECompleteDrag(DmciEvents_OLECompleteDragEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_OLECompleteDragDelegate != null &&
                        dmciEvents_SinkHelper.m_OLECompleteDragDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If Init runs here and FindConnectionPoint throws, m_ConnectionPoint stays null and the
        /// exception passes through the finally block, so a later add for any event retries the
        /// lookup.
        /// </summary>
        public void add_OLESetData(DmciEvents_OLESetDataEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLESetDataDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A remove called before any add finds m_aEventSinkHelpers null, so count is 0 and the
        /// loop body never runs. m_ConnectionPoint, which is also null at that point, is never
        /// touched.
        /// </summary>
        public void remove_OLESetData(DmciEvents_OLESetDataEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_OLESetDataDelegate != null &&
                        dmciEvents_SinkHelper.m_OLESetDataDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The helper is registered before its cookie and handler are stored. All three steps and
        /// the list insertion happen under the same lock, and the helper enters the list only at
        /// the end, so no remove call can see it half set up.
        /// </summary>
        public void add_OLEGiveFeedback(DmciEvents_OLEGiveFeedbackEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLEGiveFeedbackDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A handler that was never added, or was already removed, leaves the list and the
        /// connection unchanged. The scan visits indexes 0 to count-1, and the num &gt;= count
        /// check ends the loop.
        /// </summary>
        public void remove_OLEGiveFeedback(DmciEvents_OLEGiveFeedbackEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_OLEGiveFeedbackDelegate != null &&
                        dmciEvents_SinkHelper.m_OLEGiveFeedbackDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// After a teardown, where the last helper of any event was removed, calling this runs Init
        /// again. The container is then asked for the connection point anew instead of reusing the
        /// released one.
        /// </summary>
        public void add_OLEStartDrag(DmciEvents_OLEStartDragEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_OLEStartDragDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// count covers helpers for every event, not just start-drag ones. With one start-drag
        /// helper and one click helper (count 2), removing the start-drag handler keeps the
        /// connection point. The release happens only when the click helper is removed later with
        /// count 1.
        /// </summary>
        public void remove_OLEStartDrag(DmciEvents_OLEStartDragEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_OLEStartDragDelegate != null &&
                        dmciEvents_SinkHelper.m_OLEStartDragDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes through the shared connection point. The helper's m_dwCookie is the only link
        /// to its connection, so the helper has to stay in the list until it is unadvised.
        /// </summary>
        public void add_PrevCompleted(DmciEvents_PrevCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PrevCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removing from an ArrayList shifts the later entries down. The loop breaks right after
        /// RemoveAt, so num and count are never used against the shifted list.
        /// </summary>
        public void remove_PrevCompleted(DmciEvents_PrevCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PrevCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_PrevCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The lock is taken on this instance, so any other code that locks the same provider
        /// object both waits for and blocks the subscriptions made here.
        /// </summary>
        public void add_EjectCompleted(DmciEvents_EjectCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_EjectCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unadvise uses the cookie that add_EjectCompleted saved on that same helper, so only the
        /// matching connection ends. Helpers for other events keep their own cookies and
        /// connections.
        /// </summary>
        public void remove_EjectCompleted(DmciEvents_EjectCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_EjectCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_EjectCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// There is no check for a handler that is already present. Each call appends one helper,
        /// so the list length is the number of successful adds for all events since the last Init,
        /// minus the removals.
        /// </summary>
        public void add_RecordCompleted(DmciEvents_RecordCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_RecordCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When count is 1 and the only entry is this event's handler, index 0 matches and is
        /// removed and unadvised. count &gt; 1 is false, so the connection point is released and
        /// both shared fields become null.
        /// </summary>
        public void remove_RecordCompleted(DmciEvents_RecordCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_RecordCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_RecordCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Init runs inside the lock, so two threads making their first subscription at the same
        /// time cannot both look up the connection point. The second thread finds it already set
        /// and skips Init.
        /// </summary>
        public void add_StopCompleted(DmciEvents_StopCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StopCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only helpers whose stop-completed field was set by add_StopCompleted can match. For
        /// multicast delegates, Delegate.Equals also requires equal invocation lists.
        /// </summary>
        public void remove_StopCompleted(DmciEvents_StopCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StopCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_StopCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If the handler passed in is multicast, the helper stores the combined delegate as a
        /// single value. Removing it later needs an equal combined delegate, not one of its parts.
        /// </summary>
        public void add_StepCompleted(DmciEvents_StepCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StepCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Walks up from index 0 with a bound fixed at entry. Under the lock no other add or remove
        /// can change the list size during the walk.
        /// </summary>
        public void remove_StepCompleted(DmciEvents_StepCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StepCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_StepCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If Advise throws, the exception propagates after the lock is released and nothing is
        /// added to the list. A connection point that Init obtained during this same call stays
        /// stored, together with its empty list.
        /// </summary>
        public void add_BackCompleted(DmciEvents_BackCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_BackCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Returns silently whether or not a match was found, so the caller cannot tell from this
        /// method whether anything was unsubscribed.
        /// </summary>
        public void remove_BackCompleted(DmciEvents_BackCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_BackCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_BackCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The helper is created before Advise on every call. The add methods differ only in which
        /// delegate field receives the handler, here the pause-completed one.
        /// </summary>
        public void add_PauseCompleted(DmciEvents_PauseCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PauseCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With the list [pause-completed H1, pause-completed H2] and a request to remove H2 (count
        /// 2), index 0 fails Equals and num becomes 1. Index 1 then matches and is removed, and
        /// because count was 2 the connection point stays for H1.
        /// </summary>
        public void remove_PauseCompleted(DmciEvents_PauseCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PauseCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_PauseCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Each subscription keeps its COM connection open until it is removed. The add path puts
        /// no limit on how many helpers can build up.
        /// </summary>
        public void add_PlayCompleted(DmciEvents_PlayCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PlayCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one play-completed handler with the same first-match scan. Whether the
        /// shared connection point is torn down depends on the total helper count, not on how many
        /// play-completed helpers remain.
        /// </summary>
        public void remove_PlayCompleted(DmciEvents_PlayCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PlayCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_PlayCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        // Marshal.ReleaseComObject lowers the reference count of the
                        // runtime-callable wrapper for the connection point. It runs only on the
                        // path where the helper list had exactly one entry.
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When Init runs during this call, m_aEventSinkHelpers is a new empty list, so the helper
        /// added here lands at index 0.
        /// </summary>
        public void add_NextCompleted(DmciEvents_NextCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_NextCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// count is read before anything changes, so a value of 1 means this removal empties the
        /// list. That is the only condition that releases the connection point.
        /// </summary>
        public void remove_NextCompleted(DmciEvents_NextCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_NextCompletedDelegate != null &&
                        dmciEvents_SinkHelper.m_NextCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a status-update handler. The handler is not invoked here; it is only stored
        /// on the helper that is registered on the connection point.
        /// </summary>
        public void add_StatusUpdate(DmciEvents_StatusUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StatusUpdateDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With count 3 and the status-update helper at index 2, index 0 is skipped (num becomes 1)
        /// and index 1 is skipped (num becomes 2). Index 2 then matches and is removed and
        /// unadvised, and the loop breaks because 3 &gt; 1.
        /// </summary>
        public void remove_StatusUpdate(DmciEvents_StatusUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StatusUpdateDelegate != null &&
                        dmciEvents_SinkHelper.m_StatusUpdateDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Every listed helper was registered on the current connection point. The list is replaced
        /// only by Init, which runs only after the previous connection point was released along
        /// with its list.
        /// </summary>
        public void add_EjectLostFocus(DmciEvents_EjectLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_EjectLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only add_EjectLostFocus writes the field checked here, so a handler added under any
        /// other event cannot be matched by this call.
        /// </summary>
        public void remove_EjectLostFocus(DmciEvents_EjectLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_EjectLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_EjectLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Monitor locks are reentrant, so code on the same thread that already holds this
        /// provider's lock can call this method without deadlocking.
        /// </summary>
        public void add_EjectGotFocus(DmciEvents_EjectGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_EjectGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When this removes the final helper, the connection point is released and set to null.
        /// m_ConnectionPointContainer is kept, so a later Init can query it again.
        /// </summary>
        public void remove_EjectGotFocus(DmciEvents_EjectGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_EjectGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_EjectGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The helper holds the handler and the list holds the helper, so both stay reachable until
        /// a matching remove takes the helper out.
        /// </summary>
        public void add_RecordLostFocus(DmciEvents_RecordLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_RecordLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// num is compared with count after each increment, so the last index visited is count-1.
        /// With count 1 and no match, only index 0 is checked, then num 1 &gt;= 1 ends the loop.
        /// </summary>
        public void remove_RecordLostFocus(DmciEvents_RecordLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_RecordLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_RecordLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The shared list keeps subscriptions in the order they were made across all events. A
        /// record-got-focus helper added after others sits behind them and is reached later in the
        /// scan.
        /// </summary>
        public void add_RecordGotFocus(DmciEvents_RecordGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_RecordGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Each call removes at most one helper, even when several helpers hold equal handlers.
        /// </summary>
        public void remove_RecordGotFocus(DmciEvents_RecordGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_RecordGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_RecordGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Init is called only when m_ConnectionPoint is null, and in that state the list is also
        /// null, so the fresh list replaces nothing that is in use.
        /// </summary>
        public void add_StopGotFocus(DmciEvents_StopGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StopGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unadvise receives the cookie the helper got from Advise when it was added. After this
        /// call, that cookie no longer identifies a connection on this connection point.
        /// </summary>
        public void remove_StopGotFocus(DmciEvents_StopGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StopGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_StopGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Nothing is returned to the caller. Removing the subscription later depends only on
        /// passing an equal delegate, because the cookie stays inside the helper.
        /// </summary>
        public void add_StopLostFocus(DmciEvents_StopLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StopLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With count 2 and the list [stop-lost-focus H, play-click P], removing H matches at index
        /// 0. RemoveAt(0) shifts P to index 0, Unadvise runs with H's cookie, and because 2 &gt; 1
        /// the loop exits with P still advised.
        /// </summary>
        public void remove_StopLostFocus(DmciEvents_StopLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StopLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_StopLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The delegate is stored only after Advise returns, so a successful Advise is required for
        /// the helper to be tracked at all.
        /// </summary>
        public void add_StepLostFocus(DmciEvents_StepLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StepLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Each removal walks the shared list from the start until it finds a match, so the scan
        /// cost grows with the total number of helpers for every event.
        /// </summary>
        public void remove_StepLostFocus(DmciEvents_StepLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StepLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_StepLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A step-got-focus subscription shares the connection point with every other event. Init
        /// uses one fixed ID, so only one connection point is looked up for all events.
        /// </summary>
        public void add_StepGotFocus(DmciEvents_StepGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StepGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast on each entry relies on the list holding only sink helpers, which is what every
        /// insertion in this class adds.
        /// </summary>
        public void remove_StepGotFocus(DmciEvents_StepGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StepGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_StepGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If a removal has just torn the list down, this add rebuilds everything: Init, a new
        /// list, a new Advise and a new cookie.
        /// </summary>
        public void add_BackLostFocus(DmciEvents_BackLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_BackLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If the handler is not in the list, num walks up to the captured count and the count &gt;
        /// 1 test is never reached, because no match occurs.
        /// </summary>
        public void remove_BackLostFocus(DmciEvents_BackLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_BackLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_BackLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If this is the very first subscription, m_ConnectionPoint is null, so Init runs and
        /// yields an empty list. Advise then returns a cookie and the list length becomes 1.
        /// </summary>
        public void add_BackGotFocus(DmciEvents_BackGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_BackGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If that single back-got-focus helper is then removed, count is 1 and index 0 matches, so
        /// it is removed and unadvised. Since 1 &gt; 1 is false, the connection point is released
        /// and set to null along with the list.
        /// </summary>
        public void remove_BackGotFocus(DmciEvents_BackGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_BackGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_BackGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The add path never looks at existing helpers. It neither removes duplicates nor reuses a
        /// helper that has an empty delegate field.
        /// </summary>
        public void add_PauseLostFocus(DmciEvents_PauseLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PauseLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The null check comes first, so Equals is never called on a null field. With &amp;&amp;,
        /// the second operand runs only when the field is set.
        /// </summary>
        public void remove_PauseLostFocus(DmciEvents_PauseLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PauseLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PauseLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The lock is held across Advise, so a slow COM call here also delays every other add or
        /// remove on this provider.
        /// </summary>
        public void add_PauseGotFocus(DmciEvents_PauseGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PauseGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Breaking right after a match keeps the captured count valid. If the scan went on, the
        /// indexes past the removed entry would be one short of count.
        /// </summary>
        public void remove_PauseGotFocus(DmciEvents_PauseGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PauseGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PauseGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The list grows by one only after Advise succeeds, so each entry corresponds to a
        /// connection that this provider registered.
        /// </summary>
        public void add_PlayLostFocus(DmciEvents_PlayLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PlayLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The release branch runs at most once per connection point, because it sets the field to
        /// null and the next use goes through Init.
        /// </summary>
        public void remove_PlayLostFocus(DmciEvents_PlayLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PlayLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PlayLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If m_ConnectionPoint is already set by earlier subscriptions, this add skips Init and
        /// appends to the existing list.
        /// </summary>
        public void add_PlayGotFocus(DmciEvents_PlayGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PlayGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The stored play-got-focus delegate is compared with the argument. Helpers for the same
        /// event that hold other handlers are passed over and stay advised.
        /// </summary>
        public void remove_PlayGotFocus(DmciEvents_PlayGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PlayGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PlayGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cookie from Advise's out variable is stored unchanged on the helper for the later
        /// Unadvise.
        /// </summary>
        public void add_NextLostFocus(DmciEvents_NextLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_NextLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With count 4 and the match at index 3, indexes 0 to 2 are passed (num becomes 1, 2 and
        /// 3, all below 4). Index 3 then matches, and the removal leaves three helpers with the
        /// connection point still open.
        /// </summary>
        public void remove_NextLostFocus(DmciEvents_NextLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_NextLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_NextLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a next-got-focus handler on the shared connection point. If the connection
        /// point was just released by another event's last removal, Init runs first.
        /// </summary>
        public void add_NextGotFocus(DmciEvents_NextGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_NextGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only the first equal next-got-focus helper is removed. Its cookie ends that one
        /// connection, and the remaining helpers keep theirs.
        /// </summary>
        public void remove_NextGotFocus(DmciEvents_NextGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_NextGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_NextGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a prev-lost-focus handler. The helper and its cookie are created under the
        /// lock, and the helper is appended only after Advise succeeds.
        /// </summary>
        public void add_PrevLostFocus(DmciEvents_PrevLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PrevLostFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When the list is null, count is 0 and the method returns without calling Unadvise or
        /// ReleaseComObject.
        /// </summary>
        public void remove_PrevLostFocus(DmciEvents_PrevLostFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PrevLostFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PrevLostFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Each call adds one independent connection. Removing this handler later does not affect
        /// connections made for other handlers or events.
        /// </summary>
        public void add_PrevGotFocus(DmciEvents_PrevGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PrevGotFocusDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Once a match is found, the method checks whether it was the last entry of the whole
        /// list; only then is the connection point released.
        /// </summary>
        public void remove_PrevGotFocus(DmciEvents_PrevGotFocusEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PrevGotFocusDelegate != null &&
                        dmciEvents_SinkHelper.m_PrevGotFocusDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an eject-click handler in the same way as every other add: lazy Init, a new
        /// helper, Advise, then the cookie and handler are stored and the helper is appended.
        /// </summary>
        public void add_EjectClick(DmciEvents_EjectClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_EjectClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With the list [done D, eject-click E] and count 2, removing E skips index 0 through the
        /// null check and matches index 1. The connection point stays open for D.
        /// </summary>
        public void remove_EjectClick(DmciEvents_EjectClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_EjectClickDelegate != null &&
                        dmciEvents_SinkHelper.m_EjectClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a record-click handler. Two threads adding at the same time are serialized by
        /// the lock, so each gets its own helper and cookie, in the order they acquired the lock.
        /// </summary>
        public void add_RecordClick(DmciEvents_RecordClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_RecordClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A handler equal to one stored for record-click is removed only from the first matching
        /// helper, and the lock is released in finally even if Unadvise throws.
        /// </summary>
        public void remove_RecordClick(DmciEvents_RecordClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_RecordClickDelegate != null &&
                        dmciEvents_SinkHelper.m_RecordClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a stop-click handler. The list keeps the helper, which holds the cookie that
        /// the matching remove method needs.
        /// </summary>
        public void add_StopClick(DmciEvents_StopClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StopClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Like the other removals, the scan stops at the first match, and a teardown happens only
        /// when the captured count was 1.
        /// </summary>
        public void remove_StopClick(DmciEvents_StopClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StopClickDelegate != null &&
                        dmciEvents_SinkHelper.m_StopClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a step-click handler. Only this method writes the step-click field, and the
        /// matching remove relies on that.
        /// </summary>
        public void add_StepClick(DmciEvents_StepClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_StepClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// With count 1 and that entry being a step-click helper holding a different handler,
        /// Equals fails at index 0, num becomes 1, and the loop ends with nothing changed.
        /// </summary>
        public void remove_StepClick(DmciEvents_StepClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_StepClickDelegate != null &&
                        dmciEvents_SinkHelper.m_StepClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a pause-click handler. If Init throws here, no helper is created, the lock is
        /// released, and the connection point remains null for the next attempt.
        /// </summary>
        public void add_PauseClick(DmciEvents_PauseClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PauseClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matching a pause-click handler removes its helper and ends its connection. The shared
        /// connection point is released only when that helper was the sole entry.
        /// </summary>
        public void remove_PauseClick(DmciEvents_PauseClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PauseClickDelegate != null &&
                        dmciEvents_SinkHelper.m_PauseClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a play-click handler. The new helper goes to the end of the list, behind
        /// every subscription made earlier for any event.
        /// </summary>
        public void add_PlayClick(DmciEvents_PlayClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PlayClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Delegate equality, not reference identity, decides the match, so an equivalent
        /// play-click delegate created at removal time finds the stored one.
        /// </summary>
        public void remove_PlayClick(DmciEvents_PlayClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PlayClickDelegate != null &&
                        dmciEvents_SinkHelper.m_PlayClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a next-click handler with its own Advise call. The returned cookie is what
        /// later ends this connection alone.
        /// </summary>
        public void add_NextClick(DmciEvents_NextClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_NextClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If the same next-click handler was added three times, three calls to this method are
        /// needed; each call removes the earliest remaining copy.
        /// </summary>
        public void remove_NextClick(DmciEvents_NextClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_NextClickDelegate != null &&
                        dmciEvents_SinkHelper.m_NextClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a prev-click handler. All add methods lock the same instance, so this call
        /// waits while any other subscription or removal is running.
        /// </summary>
        public void add_PrevClick(DmciEvents_PrevClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_PrevClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The count read at entry bounds the scan. Removal happens at most once and is followed
        /// directly by a break, so the bound is never exceeded.
        /// </summary>
        public void remove_PrevClick(DmciEvents_PrevClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_PrevClickDelegate != null &&
                        dmciEvents_SinkHelper.m_PrevClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a back-click handler. If the connection point has not been looked up yet,
        /// Init fetches it from the container given to the constructor.
        /// </summary>
        public void add_BackClick(DmciEvents_BackClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_BackClickDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The helper is removed from the list and then unadvised with its cookie. The connection
        /// point is released only if the list held this one helper when the call began.
        /// </summary>
        public void remove_BackClick(DmciEvents_BackClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_BackClickDelegate != null &&
                        dmciEvents_SinkHelper.m_BackClickDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        if (count > 1)
                            break;
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a done handler through the shared connection point, creating a helper whose
        /// only set field is the done delegate.
        /// </summary>
        public void add_Done(DmciEvents_DoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null) Init();
                var dmciEvents_SinkHelper = new DmciEvents_SinkHelper();
                m_ConnectionPoint.Advise(dmciEvents_SinkHelper, out var dwCookie);
                dmciEvents_SinkHelper.m_dwCookie = dwCookie;
                dmciEvents_SinkHelper.m_DoneDelegate = handler;
                m_aEventSinkHelpers.Add(dmciEvents_SinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one done handler using the shared first-match scan and the shared teardown
        /// rule.
        /// </summary>
        public void remove_Done(DmciEvents_DoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                var count = m_aEventSinkHelpers?.Count ?? 0;
                var num = 0;
                while (0 < count)
                {
                    var dmciEvents_SinkHelper = (DmciEvents_SinkHelper) m_aEventSinkHelpers[num];
                    if (dmciEvents_SinkHelper.m_DoneDelegate != null &&
                        dmciEvents_SinkHelper.m_DoneDelegate.Equals(handler))
                    {
                        // Removing the entry first means that when the last helper is removed, the
                        // list is already empty at the moment both fields are set to null.
                        m_aEventSinkHelpers.RemoveAt(num);
                        m_ConnectionPoint.Unadvise(dmciEvents_SinkHelper.m_dwCookie);
                        // count 2 or more means other helpers remain, for this or any other event,
                        // so the connection point must stay open for them.
                        if (count > 1)
                            break;
                        // Reached only when this done helper was the single entry. The connection
                        // point is released and both fields are cleared so that the next add runs
                        // Init.
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                        break;
                    }

                    num = 1 + num;
                    if (num >= count)
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only keeps the COM object. No connection point is looked up until the first add method
        /// runs.
        /// </summary>
        public DmciEvents_EventProvider(object RCWinstance)
        {
            // The cast checks that the object supports the connection-point container interface
            // and throws InvalidCastException if it does not.
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer) RCWinstance;
        }

        /// <summary>
        /// Runs this class's Finalize directly, then tells the runtime not to run this object's
        /// finalizer, so that work is not repeated by the garbage collector.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            // Comes after Finalize, so if Finalize throws, SuppressFinalize is never reached and
            // the runtime can still run the finalizer later.
            GC.SuppressFinalize(this);
        }
    }
}
