/*
 * Object that a connection point calls with the control's events; m_dwCookie starts at zero until
 * it is set.
 */
namespace ASCengineVC26Lib {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class _DASCengineVC26Events_SinkHelper : _DASCengineVC26Events {
        public int m_dwCookie;
        
        internal _DASCengineVC26Events_SinkHelper() {
            m_dwCookie = 0;
        }
    }
}
