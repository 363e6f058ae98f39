/*
 * Adapts a COM connection point into .NET-style add and remove accessors for five callbacks:
 * sub-window procedure, mouse, keyboard, call-window procedure and timer. The wrapped object is
 * held as a connection point container, and the first add looks up the connection point for one
 * fixed event interface and creates the sink list. Each add advises a new sink helper carrying one
 * delegate and the cookie it received. Each remove finds the first helper holding an equal
 * delegate, drops it and unadvises by that cookie. When the last helper of any event goes, the
 * connection point is released and both fields are cleared, so a later add starts over.
 */
namespace DrareLin
{

using System;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;
using System.Runtime.InteropServices;
using System.Threading;

/// <summary>
/// Construction makes no COM call; the connection point is looked up only by the first add
/// accessor, through Init.
/// </summary>
internal sealed class __mcFreeSubClass_EventProvider : __mcFreeSubClass_Event, IDisposable
{
    /// <summary>
    /// Runs only under the instance lock and only while m_ConnectionPoint is null. A failing
    /// FindConnectionPoint surfaces as an exception, which leaves m_ConnectionPoint null, so the
    /// next add tries again.
    /// </summary>
    private void Init()
    {
        IConnectionPoint tmp;

        // The IID of the event interface whose connection point is requested from the container.
        Guid eventInterfaceIid = new Guid("{FC9D4E05-0782-4132-BA4D-FD0CDD1CEB4E}");
        m_ConnectionPointContainer.FindConnectionPoint(ref eventInterfaceIid, out tmp);

        m_ConnectionPoint = tmp;
        // A fresh list is made on each Init, that is on first use or after the last sink was
        // removed and the list set to null.
        m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Set once by the constructor and never cleared, so the connection point can be looked up
    /// again after it has been released.
    /// </summary>
    private IConnectionPointContainer m_ConnectionPointContainer;
    /// <summary>
    /// Advised sink helpers for all five events together, in the order added; null before the first
    /// add and after the last remove.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;

    /// <summary>
    /// Null until the first add and again after the last remove; every add tests it to decide
    /// whether Init must run.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;
    public void add_SubWndProc(__mcFreeSubClass_SubWndProcEventHandler handler)
    {
        // Locking on this serialises every add and remove on this instance, so the lazy Init and
        // the list changes cannot interleave.
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            // One helper per subscription, with only this event's delegate field set; the remove
            // accessors tell helpers apart by which field is non-null.
            __mcFreeSubClass_SinkHelper sinkHelper = new __mcFreeSubClass_SinkHelper();
            int cookie = 0;
            // get cookie
            m_ConnectionPoint.Advise(sinkHelper, out cookie);
            // The cookie is kept for the matching Unadvise. If Advise throws, the helper is never
            // added to the list and the finally block still releases the lock.
            sinkHelper.m_dwCookie = cookie;
            sinkHelper.m_SubWndProcDelegate = handler;
            // Adding the same handler twice gives two helpers and two advises; each remove then
            // takes off only one of them.
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    public void remove_SubWndProc(__mcFreeSubClass_SubWndProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            // A null list means nothing is subscribed, so the call does nothing; a handler that
            // matches no helper also leaves everything unchanged.
            if (m_aEventSinkHelpers != null)
            {
                // Count is read before any removal, so the test below sees the size the list had
                // before this helper was taken out.
                int arraySize = m_aEventSinkHelpers.Count;
                for (int index = 0;index < arraySize;index++)
                {
                    __mcFreeSubClass_SinkHelper sinkHelper = (__mcFreeSubClass_SinkHelper)m_aEventSinkHelpers[index];
                    // compare delegates
                    if (sinkHelper.m_SubWndProcDelegate != null && sinkHelper.m_SubWndProcDelegate.Equals(handler))
                    {
                        // found it
                        // remove sink helper
                        m_aEventSinkHelpers.RemoveAt(index);
                        // Unadvise with the cookie stored by add_SubWndProc tells the connection
                        // point which sink to drop.
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // Example: with two helpers, arraySize is 2 and the connection point
                        // stays; a later removal of the remaining helper sees arraySize 1,
                        // releases it and clears both fields.
                        if (arraySize == 1)
                        {
                            // there were only one element in collection and now it is removed
                            // release connection point
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // release array
                            m_aEventSinkHelpers = null;
                        }
                        // Only the first equal delegate is removed; stopping here also keeps the
                        // loop from indexing past the shortened list.
                        break;
                        }
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same steps as add_SubWndProc, storing the handler in the mouse field; all five events share
    /// one connection point and one list.
    /// </summary>
    public void add_MouseProc(__mcFreeSubClass_MouseProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            __mcFreeSubClass_SinkHelper sinkHelper = new __mcFreeSubClass_SinkHelper();
            int cookie = 0;
            // get cookie
            m_ConnectionPoint.Advise(sinkHelper, out cookie);
            sinkHelper.m_dwCookie = cookie;
            sinkHelper.m_MouseProcDelegate = handler;
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same search as remove_SubWndProc, matching only helpers whose mouse field is set.
    /// </summary>
    public void remove_MouseProc(__mcFreeSubClass_MouseProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int arraySize = m_aEventSinkHelpers.Count;
                for (int index = 0;index < arraySize;index++)
                {
                    __mcFreeSubClass_SinkHelper sinkHelper = (__mcFreeSubClass_SinkHelper)m_aEventSinkHelpers[index];
                    // compare delegates
                    if (sinkHelper.m_MouseProcDelegate != null && sinkHelper.m_MouseProcDelegate.Equals(handler))
                    {
                        // found it
                        // remove sink helper
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // arraySize counts helpers of every event, so the connection point is
                        // released only when this was the last subscription of any kind.
                        if (arraySize == 1)
                        {
                            // there were only one element in collection and now it is removed
                            // release connection point
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // release array
                            m_aEventSinkHelpers = null;
                        }
                        break;
                        }
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same steps as add_SubWndProc, storing the handler in the keyboard field of a new helper.
    /// </summary>
    public void add_KeyBoardProc(__mcFreeSubClass_KeyBoardProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            __mcFreeSubClass_SinkHelper sinkHelper = new __mcFreeSubClass_SinkHelper();
            int cookie = 0;
            // get cookie
            m_ConnectionPoint.Advise(sinkHelper, out cookie);
            sinkHelper.m_dwCookie = cookie;
            sinkHelper.m_KeyBoardProcDelegate = handler;
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same search as remove_SubWndProc, matching only helpers whose keyboard field is set.
    /// </summary>
    public void remove_KeyBoardProc(__mcFreeSubClass_KeyBoardProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int arraySize = m_aEventSinkHelpers.Count;
                for (int index = 0;index < arraySize;index++)
                {
                    __mcFreeSubClass_SinkHelper sinkHelper = (__mcFreeSubClass_SinkHelper)m_aEventSinkHelpers[index];
                    // compare delegates
                    if (sinkHelper.m_KeyBoardProcDelegate != null && sinkHelper.m_KeyBoardProcDelegate.Equals(handler))
                    {
                        // found it
                        // remove sink helper
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // True only when the list held this single helper before removal, whatever
                        // event the others were for.
                        if (arraySize == 1)
                        {
                            // there were only one element in collection and now it is removed
                            // release connection point
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // release array
                            m_aEventSinkHelpers = null;
                        }
                        break;
                        }
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same steps as add_SubWndProc, storing the handler in the call-window-procedure field.
    /// </summary>
    public void add_CallWndProc(__mcFreeSubClass_CallWndProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            __mcFreeSubClass_SinkHelper sinkHelper = new __mcFreeSubClass_SinkHelper();
            int cookie = 0;
            // get cookie
            m_ConnectionPoint.Advise(sinkHelper, out cookie);
            sinkHelper.m_dwCookie = cookie;
            sinkHelper.m_CallWndProcDelegate = handler;
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same search as remove_SubWndProc, matching only helpers whose call-window-procedure field is
    /// set.
    /// </summary>
    public void remove_CallWndProc(__mcFreeSubClass_CallWndProcEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int arraySize = m_aEventSinkHelpers.Count;
                for (int index = 0;index < arraySize;index++)
                {
                    __mcFreeSubClass_SinkHelper sinkHelper = (__mcFreeSubClass_SinkHelper)m_aEventSinkHelpers[index];
                    // compare delegates
                    if (sinkHelper.m_CallWndProcDelegate != null && sinkHelper.m_CallWndProcDelegate.Equals(handler))
                    {
                        // found it
                        // remove sink helper
                        m_aEventSinkHelpers.RemoveAt(index);
                        // Must run before the connection point may be released below, because
                        // Unadvise needs the live connection point.
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        if (arraySize == 1)
                        {
                            // there were only one element in collection and now it is removed
                            // release connection point
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // release array
                            m_aEventSinkHelpers = null;
                        }
                        break;
                        }
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same steps as add_SubWndProc, storing the handler in the timer field.
    /// </summary>
    public void add_Timer(__mcFreeSubClass_TimerEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            __mcFreeSubClass_SinkHelper sinkHelper = new __mcFreeSubClass_SinkHelper();
            int cookie = 0;
            // get cookie
            m_ConnectionPoint.Advise(sinkHelper, out cookie);
            sinkHelper.m_dwCookie = cookie;
            sinkHelper.m_TimerDelegate = handler;
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same search as remove_SubWndProc, matching only helpers whose timer field is set.
    /// </summary>
    public void remove_Timer(__mcFreeSubClass_TimerEventHandler handler)
    {
        Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int arraySize = m_aEventSinkHelpers.Count;
                for (int index = 0;index < arraySize;index++)
                {
                    __mcFreeSubClass_SinkHelper sinkHelper = (__mcFreeSubClass_SinkHelper)m_aEventSinkHelpers[index];
                    // compare delegates
                    if (sinkHelper.m_TimerDelegate != null && sinkHelper.m_TimerDelegate.Equals(handler))
                    {
                        // found it
                        // remove sink helper
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // Releasing the runtime callable wrapper and nulling the field makes the
                        // next add run Init again with a fresh lookup.
                        if (arraySize == 1)
                        {
                            // there were only one element in collection and now it is removed
                            // release connection point
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // release array
                            m_aEventSinkHelpers = null;
                        }
                        break;
                        }
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    /// <summary>
    /// The cast throws InvalidCastException when obj does not implement IConnectionPointContainer;
    /// nothing else is looked up here.
    /// </summary>
    public __mcFreeSubClass_EventProvider(object obj)
    {
        // get connection point container
        m_ConnectionPointContainer = (IConnectionPointContainer)obj;
    }
    /// <summary>
    /// Only suppresses finalization of this instance; subscriptions are ended through the remove
    /// accessors.
    /// </summary>
    public void Dispose()
    {
        GC.SuppressFinalize(this);
    }
}
}
