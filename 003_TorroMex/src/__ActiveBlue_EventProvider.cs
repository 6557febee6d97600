/*
 * Connects COM connection-point events to .NET delegates for the DevicesChanged, Received,
 * Recieving and Sending events. The first add_ call runs Init, which looks up one connection point
 * on the container given to the constructor. Each add_ call then advises a new
 * __ActiveBlue_SinkHelper that holds only that handler and keeps it, with its cookie, in a shared
 * list. Each remove_ call unadvises the first matching sink, and when the last sink goes it
 * releases the connection point and clears both fields, so the next add starts again through Init.
 * Every add and remove locks on the instance, so they run one at a time.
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
    internal sealed partial class __ActiveBlue_EventProvider : __ActiveBlue_Event, IDisposable
    {

        /// <summary>
        /// Set by the constructor and read only by Init, so it must hold a live source before the
        /// first add_ call.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per subscribed handler, of any event type. It is null before the
        /// first add and after the last remove, and the remove_ methods treat null as "nothing
        /// subscribed".
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// The add_ methods test this field, not the list, to decide whether Init must run; null
        /// means no subscription is live.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        // Methods

        private void Init()
        {
            // Called only from add_ methods, under their lock; it replaces both the connection
            // point and the sink list.
            IConnectionPoint tempConnectionPoint;

            Guid tempGuid = new Guid(new byte[] { 0x75, 0x67, 0x4D, 0xED, 0xD, 0xAD, 0x2, 0x4A, 0x95, 0xA, 0x5C, 0xA3, 0x20, 0x6D, 0x1A, 0x29 });
            // The GUID names the outgoing event interface; a failing HRESULT from this lookup
            // surfaces as an exception out of the add_ call.
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);

            m_ConnectionPoint = tempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_DevicesChanged(__ActiveBlue_DevicesChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                // A new sink is made for every call, even for a delegate already added, so each
                // add costs one Advise and needs its own remove.
                __ActiveBlue_SinkHelper tempSinkHelper = new __ActiveBlue_SinkHelper();
                int tempCookie;
                // Unadvise accepts only this cookie, so it is stored on the sink before the sink
                // joins the list.
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_DevicesChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Removes at most one subscription: the first sink whose DevicesChanged slot equals
        /// handler by Delegate.Equals. An unknown handler, or a call with nothing subscribed, does
        /// nothing.
        /// </summary>
        public void remove_DevicesChanged(__ActiveBlue_DevicesChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                // The count is taken before removal; the loop breaks right after RemoveAt, so it
                // never reads the shifted indexes.
                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __ActiveBlue_SinkHelper tempSinkHelper = (__ActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

                    if (tempSinkHelper.m_DevicesChangedDelegate != null && tempSinkHelper.m_DevicesChangedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                        // tempCount is the size before removal, so 1 means the list is now empty.
                        // With two sinks, the first remove leaves one and keeps the connection
                        // point; the second sees tempCount 1 and releases it.
                        if (tempCount == 1)
                        {
                            // Clearing the fields after the release makes the next add_ call run
                            // Init again instead of advising on a released object.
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
        /// Same steps as add_DevicesChanged; only the Received slot of the new sink is set, and its
        /// other slots stay null.
        /// </summary>
        public void add_Received(__ActiveBlue_ReceivedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __ActiveBlue_SinkHelper tempSinkHelper = new __ActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_ReceivedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Compares only the Received slot; sinks made for other events have null there and are
        /// skipped.
        /// </summary>
        public void remove_Received(__ActiveBlue_ReceivedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __ActiveBlue_SinkHelper tempSinkHelper = (__ActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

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
        /// Same steps as add_DevicesChanged, filling the Recieving slot.
        /// </summary>
        public void add_Recieving(__ActiveBlue_RecievingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __ActiveBlue_SinkHelper tempSinkHelper = new __ActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_RecievingDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Compares only the Recieving slot, with the same release when the last sink of any kind
        /// goes.
        /// </summary>
        public void remove_Recieving(__ActiveBlue_RecievingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __ActiveBlue_SinkHelper tempSinkHelper = (__ActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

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
        /// Same steps as add_DevicesChanged, filling the Sending slot.
        /// </summary>
        public void add_Sending(__ActiveBlue_SendingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    Init();

                __ActiveBlue_SinkHelper tempSinkHelper = new __ActiveBlue_SinkHelper();
                int tempCookie;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_SendingDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
        }

        /// <summary>
        /// Compares only the Sending slot; the last removal of any kind releases the shared
        /// connection point.
        /// </summary>
        public void remove_Sending(__ActiveBlue_SendingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                    return;

                int tempCount = m_aEventSinkHelpers.Count;
                for (int index = 0; index < tempCount; index++)
                {
                    __ActiveBlue_SinkHelper tempSinkHelper = (__ActiveBlue_SinkHelper)m_aEventSinkHelpers[index];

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
        /// No COM call happens here; the cast throws InvalidCastException if the object does not
        /// implement IConnectionPointContainer.
        /// </summary>
        public __ActiveBlue_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        public void Dispose()
        {
            // Runs Finalize (in __ActiveBlue.cs) directly. It hides Object.Finalize rather than
            // overriding it, so the garbage collector never runs it.
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
