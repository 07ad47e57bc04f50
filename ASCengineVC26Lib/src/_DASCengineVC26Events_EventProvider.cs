/*
 * Connects managed event subscribers to the control through a COM connection point. The
 * constructor only stores the object as an IConnectionPointContainer. Init must run before any
 * sink is used: it looks up the connection point and creates the list that holds the sink helpers.
 */
namespace ASCengineVC26Lib {
    using System;
    using System.Runtime.InteropServices.ComTypes;
    using System.Runtime.InteropServices;
    using System.Collections;

    internal sealed partial class _DASCengineVC26Events_EventProvider : _DASCengineVC26Events_Event, IDisposable {
        private IConnectionPointContainer m_ConnectionPointContainer;

        private ArrayList m_aEventSinkHelpers;
        
        private IConnectionPoint m_ConnectionPoint;
        
        private void Init() {
            IConnectionPoint pCPOut = null;
            // FindConnectionPoint takes this identifier by ref, and the Guid(byte[]) constructor
            // needs exactly 16 bytes.
            Guid g = new Guid(new byte[] {
                        230,
                        154,
                        4,
                        40,
                        109,
                        177,
                        118,
                        76,
                        134,
                        34,
                        170,
                        171,
                        80,
                        4,
                        195,
                        47});
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCPOut);
            m_ConnectionPoint = pCPOut;
            m_aEventSinkHelpers = new ArrayList();
        }
        
        public _DASCengineVC26Events_EventProvider(object pUnkCP) {
            // The cast throws InvalidCastException if the object does not support
            // IConnectionPointContainer.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(pUnkCP));
        }
        
        public void Dispose() {
            Finalize();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Ends every sink's connection by its cookie and releases the connection point; nothing
        /// to do where Init never ran.
        /// </summary>
        public void Finalize() {
            if (m_ConnectionPoint == null) {
                return;
            }
            foreach (_DASCengineVC26Events_SinkHelper sinkHelper in m_aEventSinkHelpers) {
                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
            }
            m_aEventSinkHelpers.Clear();
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
        }
    }
}
