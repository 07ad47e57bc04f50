/*
 * Wraps a COM control so managed code can call its about box, shred, encrypt and decrypt methods,
 * and provides plumbing for its events. The event provider keeps the control's connection-point
 * container. Init then finds the event connection point on it and starts an empty list for sink
 * helpers, each of which holds one connection's cookie. Dispose runs finalization once and stops
 * the collector from running it again.
 */
namespace FTEN3Lib
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the event interface the helper implements, not a
    /// generated class interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class _DFTEN3Events_SinkHelper : _DFTEN3Events
    {
        
        /// <summary>
        /// Holds the cookie that identifies this sink's connection; it is 0 until one is stored.
        /// </summary>
        public int m_dwCookie;

        internal _DFTEN3Events_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }
    
    internal sealed partial class _DFTEN3Events_EventProvider : _DFTEN3Events_Event, System.IDisposable
    {
        
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        
        private ArrayList m_aEventSinkHelpers;
        
        private UCOMIConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            UCOMIConnectionPoint pCP = null;
            // Identifies the outgoing interface whose connection point is requested; the bytes are
            // passed as they stand.
            Guid g = new Guid(new byte[] {
                    171,
                    249,
                    216,
                    115,
                    242,
                    43,
                    4,
                    78,
                    149,
                    175,
                    197,
                    46,
                    48,
                    7,
                    57,
                    217});
            // The constructor must have stored the container first, or this call fails on a null
            // reference.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = ((UCOMIConnectionPoint)(pCP));
            this.m_aEventSinkHelpers = new ArrayList();
        }

        // constructor for _DFTEN3Events_EventProvider
        public _DFTEN3Events_EventProvider(object connectionPointContainer)
        {
            this.m_ConnectionPointContainer = ((UCOMIConnectionPointContainer)(connectionPointContainer));
        }

        public void Dispose()
        {
            // Invoking Finalize through reflection dispatches virtually, so the provider's own
            // finalization runs here.
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Type 2 makes this dispatch-only, so each call goes through IDispatch by its DispId.
    /// </summary>
    [ComImport, Guid("2DE1C7F5-BDD8-4415-B59C-0F0D714EC84B"), InterfaceType(((short)(2))), TypeLibType(((short)(4096)))]
    public interface _DFTEN3
    {
        [DispId(1)]
        string quellPfad { [DispId(1)] get; [DispId(1)] set; }
        
        [DispId(2)]
        string zielPfad { [DispId(2)] get; [DispId(2)] set; }
        
        [DispId(3)]
        string appPfad { [DispId(3)] get; [DispId(3)] set; }
        
        [DispId(4)]
        int random1 { [DispId(4)] get; [DispId(4)] set; }
        
        [DispId(5)]
        int random2 { [DispId(5)] get; [DispId(5)] set; }
        
        [DispId(6)]
        int retVal { [DispId(6)] get; [DispId(6)] set; }
        
        /// <summary>
        /// DispId -552 is the standard about-box dispatch identifier.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
        
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void shredd();
        
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void enc(int parameter);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        void dec(int parameter);
    }

    /// <summary>
    /// Type-library flags 34 mark the class as creatable and as a control, and ComSourceInterfaces
    /// names its event interface.
    /// </summary>
    [ClassInterface(((short)(0))), ComSourceInterfaces("FTEN3Lib._DFTEN3Events\0\0"), Guid("60AD1495-2F13-4E20-92EE-A70D0E764F54"), TypeLibType(((short)(34))), ComImport]
    public class FTEN3Class : _DFTEN3, FTEN3, _DFTEN3Events_Event
    {
        [DispId(1)]
        public virtual extern string quellPfad { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(2)]
        public virtual extern string zielPfad { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(3)]
        public virtual extern string appPfad { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(4)]
        public virtual extern int random1 { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(5)]
        public virtual extern int random2 { [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(6)]
        public virtual extern int retVal { [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();

        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void shredd();
        
        /// <summary>
        /// The integer argument is passed to the control unchanged; extern members are routed by
        /// the runtime to the COM object.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void enc(int parameter);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern void dec(int parameter);
    }

    [ComImport, Guid("2DE1C7F5-BDD8-4415-B59C-0F0D714EC84B"), CoClass(typeof(FTEN3Class))]
    public interface FTEN3 : _DFTEN3, _DFTEN3Events_Event
    {
    }

    /// <summary>
    /// The control's outgoing dispatch interface; its Guid is the one Init asks the connection-point
    /// container for. It declares no events.
    /// </summary>
    [ComImport, Guid("73D8F9AB-2BF2-4E04-95AF-C52E300739D9"), InterfaceType(((short)(2))), TypeLibType(((short)(4112)))]
    public interface _DFTEN3Events
    {
    }

    [ComEventInterface(typeof(_DFTEN3Events), typeof(_DFTEN3Events_EventProvider)), ComVisible(false), TypeLibType(((short)(16)))]
    public interface _DFTEN3Events_Event
    {
    }
}
