/*
 * Maps the COM connection-point events DevicesChanged, Received, Recieving, Sending and
 * PropertyChanged onto .NET delegates. The constructor stores only the event source, and the first
 * add_ call runs Init to find the one connection point every event shares. Each add_ call advises
 * a new __clsActiveBlue_SinkHelper whose single filled slot holds the handler and records the
 * returned cookie. Each remove_ call finds the first sink whose slot for that event equals the
 * handler, unadvises it by cookie, and once no sinks remain releases the connection point and
 * nulls the fields, so a later add begins again with Init. All of these methods lock on the
 * instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using Microsoft.Win32;




#pragma warning disable 108

namespace TorroMex
{
    [ComVisible(false)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    internal sealed partial class __clsActiveBlue_EventProvider : __clsActiveBlue_Event, IDisposable
    {

        /// <summary>
        /// The event source cast in the constructor; Init is its only reader, so it has to be valid
        /// before any handler is added.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Lists one sink helper per subscribed handler of any of the five events. Null until the
        /// first add and after the last remove, which the remove_ methods read as "nothing
        /// subscribed".
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Whether this is null decides, in every add_ method, if Init must run first; null means
        /// no sink is advised.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        // Methods

        private void Init()
        {
            // Runs only inside an add_ method's lock and sets the connection point and a new,
            // empty sink list together.
            IConnectionPoint tempConnectionPoint;

            Guid tempGuid = new Guid(new byte[] { 0x4C, 0xD6, 0x35, 0x7F, 0x4D, 0x6F, 0x85, 0x40, 0x93, 0x9E, 0x60, 0x42, 0x16, 0x27, 0x5B, 0x57 });
            // Asks the source for the connection point of the event interface named by this GUID;
            // a failing HRESULT here is raised as an exception to the add_ caller.
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);

            m_ConnectionPoint = tempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_DevicesChanged(__clsActiveBlue_DevicesChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                // Each call builds its own sink, so adding the same delegate twice advises twice
                // and needs two removes.
                __clsActiveBlue_SinkHelper tempSinkHelper = new __clsActiveBlue_SinkHelper();
                int tempCookie;
                // The cookie is the only handle Unadvise takes, so it is kept on the sink before
                // the sink is listed.
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_DevicesChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Removes at most one subscription, the first sink whose DevicesChanged slot equals
        /// handler by Delegate.Equals; no match or an empty state leaves everything unchanged.
        /// </summary>
        public void remove_DevicesChanged(__clsActiveBlue_DevicesChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                // Taken before any removal; the loop breaks right after RemoveAt, so later indexes
                // are never read after they shift.
                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __clsActiveBlue_SinkHelper tempSinkHelper = (__clsActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_DevicesChangedDelegate != null && tempSinkHelper.m_DevicesChangedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        // tempCount counts the list before removal, so 1 means it is now empty.
                        // With three sinks, two removes keep the connection point and the third,
                        // seeing tempCount 1, releases it.
                        if (tempCount == 1)
                        {
                            // Fields are cleared after the release so that the next add_ call
                            // rebuilds them through Init rather than advising on a released
                            // object.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;
                    }
                }
            }
        }
        /// <summary>
        /// Mirrors add_DevicesChanged; only the Received slot is set, the others on this sink stay
        /// null.
        /// </summary>
        public void add_Received(__clsActiveBlue_ReceivedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __clsActiveBlue_SinkHelper tempSinkHelper = new __clsActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_ReceivedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at the Received slot; sinks built for other events hold null there and fail
        /// the null check.
        /// </summary>
        public void remove_Received(__clsActiveBlue_ReceivedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __clsActiveBlue_SinkHelper tempSinkHelper = (__clsActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_ReceivedDelegate != null && tempSinkHelper.m_ReceivedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        if (tempCount == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;
                    }
                }
            }
        }
        /// <summary>
        /// Mirrors add_DevicesChanged, storing the handler in the Recieving slot.
        /// </summary>
        public void add_Recieving(__clsActiveBlue_RecievingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __clsActiveBlue_SinkHelper tempSinkHelper = new __clsActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_RecievingDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at the Recieving slot; removing the last sink of any kind releases the shared
        /// connection point.
        /// </summary>
        public void remove_Recieving(__clsActiveBlue_RecievingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __clsActiveBlue_SinkHelper tempSinkHelper = (__clsActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_RecievingDelegate != null && tempSinkHelper.m_RecievingDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        if (tempCount == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;
                    }
                }
            }
        }
        /// <summary>
        /// Mirrors add_DevicesChanged, storing the handler in the Sending slot.
        /// </summary>
        public void add_Sending(__clsActiveBlue_SendingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __clsActiveBlue_SinkHelper tempSinkHelper = new __clsActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_SendingDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at the Sending slot, with the same release when the list empties.
        /// </summary>
        public void remove_Sending(__clsActiveBlue_SendingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __clsActiveBlue_SinkHelper tempSinkHelper = (__clsActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_SendingDelegate != null && tempSinkHelper.m_SendingDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        if (tempCount == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;
                    }
                }
            }
        }
        /// <summary>
        /// Mirrors add_DevicesChanged for PropertyChanged; this event shares the same connection
        /// point and sink list as the other four.
        /// </summary>
        public void add_PropertyChanged(__clsActiveBlue_PropertyChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __clsActiveBlue_SinkHelper tempSinkHelper = new __clsActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_PropertyChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at the PropertyChanged slot; like the others it removes one sink per call and
        /// releases the connection point when that sink was the last.
        /// </summary>
        public void remove_PropertyChanged(__clsActiveBlue_PropertyChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __clsActiveBlue_SinkHelper tempSinkHelper = (__clsActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_PropertyChangedDelegate != null && tempSinkHelper.m_PropertyChangedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        if (tempCount == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Makes no COM call; the cast throws InvalidCastException if the object is not an
        /// IConnectionPointContainer, and the lookup waits for the first add_.
        /// </summary>
        public __clsActiveBlue_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        public void Dispose()
        {
            // Finalize (in __clsActiveBlue.cs) is run here directly. It hides Object.Finalize
            // rather than overriding it, so the garbage collector never runs it.
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
