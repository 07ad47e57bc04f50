/*
 * Declares the control's creatable COM class and its IDispatch interface so managed code can
 * create the engine and show its About box. Both About box declarations use the same DispId, so a
 * call through either one reaches the same control member by dispatch id.
 */
namespace ASCengineVC26Lib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    [Guid("B44A5113-1793-402B-8F58-378EB5C47010")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("ASCengineVC26Lib._DASCengineVC26Events\0\0")]
    [ComImport()]
    public class ASCengineVC26Class : _DASCengineVC26, ASCengineVC26, _DASCengineVC26Events_Event {
        [DispId(1)]
        public virtual extern string aSCdest { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(2)]
        public virtual extern string aSCsrc { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(3)]
        public virtual extern int eDmode { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(4)]
        public virtual extern int fehler { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(5)]
        public virtual extern int seed1 { [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(6)]
        public virtual extern int seed2 { [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        [DispId(7)]
        public virtual extern int cultureInHtm6Hta6 { [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] set; }
        
        
        /// <summary>
        /// The runtime supplies the body and forwards the call to the COM object.
        /// </summary>
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
    }

    [Guid("02916EF1-4094-4D7C-89A5-646CC4E77E5B")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DASCengineVC26 {
        [DispId(1)]
        string aSCdest { [DispId(1)] get; [DispId(1)] set; }
        
        [DispId(2)]
        string aSCsrc { [DispId(2)] get; [DispId(2)] set; }
        
        [DispId(3)]
        int eDmode { [DispId(3)] get; [DispId(3)] set; }
        
        [DispId(4)]
        int fehler { [DispId(4)] get; [DispId(4)] set; }
        
        [DispId(5)]
        int seed1 { [DispId(5)] get; [DispId(5)] set; }
        
        [DispId(6)]
        int seed2 { [DispId(6)] get; [DispId(6)] set; }
        
        [DispId(7)]
        int cultureInHtm6Hta6 { [DispId(7)] get; [DispId(7)] set; }
        
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    [Guid("02916EF1-4094-4D7C-89A5-646CC4E77E5B")]
    [CoClass(typeof(ASCengineVC26Class))]
    [ComImport()]
    public interface ASCengineVC26 : _DASCengineVC26, _DASCengineVC26Events_Event {
    }

    /// <summary>
    /// The control's outgoing dispatch interface, the one the event provider's Init asks for. It
    /// declares no events.
    /// </summary>
    [Guid("28049AE6-B16D-4C76-8622-AAAB5004C32F")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DASCengineVC26Events {
    }

    [ComEventInterface(typeof(_DASCengineVC26Events), typeof(_DASCengineVC26Events_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _DASCengineVC26Events_Event {
    }
}
