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
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
    }
}
