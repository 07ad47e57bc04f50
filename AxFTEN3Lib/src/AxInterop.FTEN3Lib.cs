/*
 * Exposes a COM ActiveX control, identified by a fixed class ID, as a Windows Forms control by
 * deriving from AxHost. AxHost creates the underlying control, and AttachInterfaces then casts it
 * to FTEN3Lib._DFTEN3 and stores it in ocx, which every property and method below forwards to.
 * Each forwarding member first checks ocx and throws InvalidActiveXStateException while it is
 * null, so the members work only after the control has been created and attached. CreateSink
 * connects an AxFTEN3EventMulticaster to the control's _DFTEN3Events connection point, and
 * DetachSink releases that connection through the stored cookie.
 */
namespace AxFTEN3Lib {
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// This class ID must match the string passed to the base constructor, because AxHost uses it
    /// to create the COM control.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{60ad1495-2f13-4e20-92ee-a70d0e764f54}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxFTEN3 : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed interface to the hosted control, set by AttachInterfaces. It is null until then,
        /// or if the cast fails, and while it is null every member below throws.
        /// </summary>
        private FTEN3Lib._DFTEN3 ocx;
        
        /// <summary>
        /// Sink object that CreateSink hands to the control's connection point.
        /// </summary>
        private AxFTEN3EventMulticaster eventMulticaster;

        /// <summary>
        /// Connection to the control's event source, kept so that DetachSink can disconnect it
        /// later.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        public AxFTEN3() : 
                base("60ad1495-2f13-4e20-92ee-a70d0e764f54") {
            // Registers AboutBox so that the host's about-box command forwards to the control's
            // own AboutBox.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// The dispatch ID ties this property to member 1 of the control's automation interface.
        /// Hidden keeps the designer from serializing it into form code, since reading it needs a
        /// live control. The getter and setter both forward to ocx and throw, naming the property
        /// and the access kind, when ocx is null; the other properties follow the same pattern with
        /// their own IDs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string quellPfad {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("quellPfad", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.quellPfad;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("quellPfad", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.quellPfad = value;
            }
        }

        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string zielPfad {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("zielPfad", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.zielPfad;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("zielPfad", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.zielPfad = value;
            }
        }

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string appPfad {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("appPfad", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.appPfad;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("appPfad", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.appPfad = value;
            }
        }

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int random1 {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("random1", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.random1;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("random1", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.random1 = value;
            }
        }

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int random2 {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("random2", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.random2;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("random2", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.random2 = value;
            }
        }

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int retVal {
            get {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("retVal", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.retVal;
            }
            set {
                if ((ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("retVal", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.retVal = value;
            }
        }

        /// <summary>
        /// Passes the integer unchanged to the control's dec method, so what the value selects is
        /// decided by the control and not here.
        /// </summary>
        public virtual void dec(int parameter) {
            if ((ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("dec", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.dec(parameter);
        }

        public virtual void enc(int parameter) {
            if ((ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("enc", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.enc(parameter);
        }

        /// <summary>
        /// Forwards with no arguments; as with enc and dec, the wrapper adds nothing but the null
        /// check.
        /// </summary>
        public virtual void shredd() {
            if ((ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("shredd", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.shredd();
        }

        /// <summary>
        /// Also reachable through the delegate registered in the constructor, so it throws the same
        /// way if the control is not yet attached.
        /// </summary>
        public virtual void AboutBox() {
            if ((ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("AboutBox", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }

        /// <summary>
        /// AxHost calls this to hook up events. It builds the multicaster first, then opens a
        /// connection point on ocx for _DFTEN3Events. Any exception, including one caused by a null
        /// ocx, is caught and discarded, which leaves the control with no event connection.
        /// </summary>
        protected override void CreateSink() {
            try {
                eventMulticaster = new AxFTEN3EventMulticaster(this);
                cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(FTEN3Lib._DFTEN3Events));
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// Disconnects through the cookie that CreateSink stored. An exception, such as when
        /// CreateSink never set the cookie, is caught and ignored.
        /// </summary>
        protected override void DetachSink() {
            try {
                cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// AxHost calls this once the underlying control exists. GetOcx returns that control, and
        /// the cast fixes the interface that all members use. If the cast throws, the exception is
        /// discarded and ocx stays null.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((FTEN3Lib._DFTEN3) (this.GetOcx())) ;
            }
            catch (System.Exception ) {
            }
        }
    }

    /// <summary>
    /// This class represents the strongly typed layer that is used to wrap around the multicaster for this Activex control.
    /// </summary>
    public class AxFTEN3EventMulticaster : FTEN3Lib._DFTEN3Events {
        
        private AxFTEN3 parent;
        
        /// <summary>
        /// Stores the owning wrapper that CreateSink passes in.
        /// </summary>
        public AxFTEN3EventMulticaster(AxFTEN3 parent) {
            this.parent = parent;
        }
    }
}
