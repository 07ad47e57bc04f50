/*
 * Wraps a COM ActiveX control, identified by its class id, as a Windows Forms control so it can
 * sit on a form and be driven from .NET. Once AxHost has created the underlying object,
 * AttachInterfaces stores its dispatch interface in ocx, and all seven properties and AboutBox
 * forward straight to it. Until then ocx is null, and each of these members throws
 * InvalidActiveXStateException instead of touching the object. CreateSink registers an
 * AxASCengineVC26EventMulticaster to receive the control's events, and DetachSink unregisters it
 * through the saved cookie.
 */
namespace AxASCengineVC26Lib {
    
    
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.Windows.Forms.AxHost.ClsidAttribute("{b44a5113-1793-402b-8f58-378eb5c47010}")]
    public class AxASCengineVC26 : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed view of the live COM object. It is null before AttachInterfaces runs or if the
        /// cast there failed, which is why every wrapper member checks it first.
        /// </summary>
        private ASCengineVC26Lib._DASCengineVC26 ocx;

        /// <summary>
        /// Sink object registered with the control in CreateSink. It holds a back reference to this
        /// wrapper.
        /// </summary>
        private AxASCengineVC26EventMulticaster eventMulticaster;

        /// <summary>
        /// Registration handle returned when the sink is connected. DetachSink needs it to
        /// unregister the sink.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// The class id passed here matches the ClsidAttribute above, and AxHost uses it to create
        /// the COM object.
        /// </summary>
        public AxASCengineVC26() : 
                base("b44a5113-1793-402b-8f58-378eb5c47010") {
            // Routes AxHost's About box request to AboutBox, which works only once ocx is set.
            this.SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(this.AboutBox));
        }

        /// <summary>
        /// Hidden from designer serialization, so the form designer does not write this value into
        /// form setup code, where reading it before the control exists would throw. DispId 1 sets
        /// the member's dispatch id.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual string aSCdest {
            get {
                // Both the getter and the setter pass the member name and access kind to the
                // exception. A caller can then tell which access failed while the object was
                // unattached.
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("aSCdest", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.aSCdest;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("aSCdest", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.aSCdest = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual string aSCsrc {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("aSCsrc", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.aSCsrc;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("aSCsrc", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.aSCsrc = value;
            }
        }
        
        /// <summary>
        /// The wrapper applies no range check, so the integer reaches the COM object exactly as
        /// given.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual int eDmode {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("eDmode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.eDmode;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("eDmode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.eDmode = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual int fehler {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("fehler", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.fehler;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("fehler", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.fehler = value;
            }
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual int seed1 {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("seed1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.seed1;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("seed1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.seed1 = value;
            }
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual int seed2 {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("seed2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.seed2;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("seed2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.seed2 = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual int cultureInHtm6Hta6 {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("cultureInHtm6Hta6", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.cultureInHtm6Hta6;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("cultureInHtm6Hta6", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.cultureInHtm6Hta6 = value;
            }
        }
        
        /// <summary>
        /// Forwards to the control's own about box. It is also reached through the delegate set in
        /// the constructor.
        /// </summary>
        public virtual void AboutBox() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }
        
        /// <summary>
        /// Builds the sink first, then connects it to the control's connection point for
        /// _DASCengineVC26Events. If either step throws, the exception is dropped. The control
        /// stays usable without events, and cookie may remain null.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxASCengineVC26EventMulticaster(this);
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(ASCengineVC26Lib._DASCengineVC26Events));
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void DetachSink() {
            try {
                // If CreateSink never produced a cookie, this throws NullReferenceException. The
                // catch absorbs it, so teardown continues.
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void AttachInterfaces() {
            try {
                // GetOcx returns the created object, and the cast gives typed access to its
                // dispatch interface. If this throws, the exception is swallowed and ocx stays
                // null, so later member calls raise InvalidActiveXStateException instead.
                this.ocx = ((ASCengineVC26Lib._DASCengineVC26)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
    }
    
    /// <summary>
    /// Object handed to the connection point as the receiver of the control's events. It carries
    /// only the owning wrapper.
    /// </summary>
    public class AxASCengineVC26EventMulticaster : ASCengineVC26Lib._DASCengineVC26Events {
        
        private AxASCengineVC26 parent;
        
        public AxASCengineVC26EventMulticaster(AxASCengineVC26 parent) {
            // Stores the wrapper that created this sink in CreateSink.
            this.parent = parent;
        }
    }
}
