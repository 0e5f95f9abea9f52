namespace AxSC_MVCAM1Lib
{
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    /// <summary>
    /// This wraps the control whose class id appears here and in the constructor. The two must name
    /// the same control. The attribute one has braces and the constructor one does not.
    /// </summary>
    [AxHost.ClsidAttribute("{c237bbc6-2fb2-445e-a9db-b40d2bcad38a}"), DesignTimeVisible(true), DefaultEvent("Initialized")]
    public class AxSC_MVCam1 : AxHost
    {
        /// <summary>
        /// This is set only by AttachInterfaces. It stays null while the control is not created, or
        /// if the cast there failed. Every public method checks it first and throws
        /// InvalidActiveXStateException rather than calling into a null reference.
        /// </summary>
        private SC_MVCAM1Lib._DSC_MVCam1 ocx;
        /// <summary>
        /// This receives the control's events and forwards them through the internal Raise methods
        /// below. It is created in CreateSink together with the cookie.
        /// </summary>
        private AxSC_MVCam1EventMulticaster eventMulticaster;
        /// <summary>
        /// This is null until CreateSink has connected it. It also stays null if that connection
        /// threw.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
		
		/// <summary>
		/// Each event keeps its handlers in its own delegate field. The add and remove accessors
		/// change the field and the Raise methods invoke it.
		/// </summary>
		private System.EventHandler Event_OnInitialized;
		private System.EventHandler Event_OnCamError;
		private System.EventHandler Event_OnLiveStreamOn;
		private System.EventHandler Event_OnLiveStreamOff;
		private System.EventHandler Event_OnCamClosed;
		private System.EventHandler Event_OnCamOpen;
		private _DSC_MVCam1Events_MouseDownEventHandler Event_MouseDownEvent;
		private _DSC_MVCam1Events_MouseUpEventHandler Event_MouseUpEvent;
		private _DSC_MVCam1Events_NotifyImageReadyEventHandler Event_NotifyImageReady;
		private System.EventHandler Event_DblClick;
		private _DSC_MVCam1Events_ConnectionStatusChangedEventHandler Event_ConnectionStatusChanged;
		private _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler Event_ReRegisterUserLicence;
		private _DSC_MVCam1Events_NewObjectDetectedEventHandler Event_NewObjectDetected;
		private _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler Event_NotifyImageReadyOnMemory;
		private _DSC_MVCam1Events_SinglePageReadyEventHandler Event_SinglePageReady;
		private _DSC_MVCam1Events_CaptureProgressEventHandler Event_CaptureProgress;
		private _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler Event_NotifyImageReadyOnMemory2;
        
        /// <summary>
        /// The base constructor creates the control from this class id. It must match the id in the
        /// class attribute.
        /// </summary>
        public AxSC_MVCam1() : base("c237bbc6-2fb2-445e-a9db-b40d2bcad38a")
        {
            if (noActiveXHosting) AttachStandIn();
        }

        /// <summary>
        /// Mono has no ActiveX hosting. There the camera stand-in (stubs/SC_MVCam1), found by its type name, is the
        /// control: it becomes ocx and this control's child window, and gets the event multicaster as the sink of its
        /// connection point (an AxHost.ConnectionPointCookie can't be made there). Window creation and messages go to
        /// Control's own methods, past AxHost's, which need the hosting.
        /// </summary>
        private static readonly bool noActiveXHosting = Type.GetType("Mono.Runtime") != null;
        private delegate void WndProcCall(Control control, ref Message m);
        private static readonly Action<Control> controlCreateHandle = noActiveXHosting ? ControlMethod<Action<Control>>("CreateHandle") : null;
        private static readonly WndProcCall controlWndProc = noActiveXHosting ? ControlMethod<WndProcCall>("WndProc", typeof(Message).MakeByRefType()) : null;
        private static readonly Action<Control, EventArgs> controlOnHandleCreated = noActiveXHosting ? ControlMethod<Action<Control, EventArgs>>("OnHandleCreated", typeof(EventArgs)) : null;

        private static T ControlMethod<T>(string name, params Type[] parameters) where T : class
        {
            Type[] all = new Type[parameters.Length + 1];
            all[0] = typeof(Control);
            parameters.CopyTo(all, 1);
            System.Reflection.Emit.DynamicMethod m = new System.Reflection.Emit.DynamicMethod(name, null, all, typeof(Control), true);
            System.Reflection.Emit.ILGenerator il = m.GetILGenerator();
            for (short i = 0; i < all.Length; i++) il.Emit(System.Reflection.Emit.OpCodes.Ldarg, i);
            il.Emit(System.Reflection.Emit.OpCodes.Call, typeof(Control).GetMethod(name, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic, null, parameters, null));
            il.Emit(System.Reflection.Emit.OpCodes.Ret);
            return m.CreateDelegate(typeof(T)) as T;
        }

        private void AttachStandIn()
        {
            this.ocx = (SC_MVCAM1Lib._DSC_MVCam1)Activator.CreateInstance(Type.GetType("SC_MVCAM1Lib.SC_MVCam1, SC_MVCam1", true));
            this.eventMulticaster = new AxSC_MVCam1EventMulticaster(this);
            Guid events = typeof(SC_MVCAM1Lib._DSC_MVCam1Events).GUID;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point;
            int sinkCookie;
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.ocx).FindConnectionPoint(ref events, out point);
            point.Advise(this.eventMulticaster, out sinkCookie);
            this.Controls.Add((Control)this.ocx);
        }

        protected override void CreateHandle()
        {
            if (noActiveXHosting) controlCreateHandle(this); else base.CreateHandle();
        }

        protected override void WndProc(ref Message m)
        {
            if (noActiveXHosting) controlWndProc(this, ref m); else base.WndProc(ref m);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            if (noActiveXHosting) controlOnHandleCreated(this, e); else base.OnHandleCreated(e);
        }

        /// <summary>The host form asks every control for mnemonics on each typed character (Space, Enter); without
        /// the hosting the camera has none, as Control answers, where AxHost's would throw.</summary>
        protected override bool ProcessMnemonic(char charCode)
        {
            return noActiveXHosting ? false : base.ProcessMnemonic(charCode);
        }

        #region Event Hooking

        /// <summary>
        /// The accessors are marked Synchronized, so adds and removes on this instance are
        /// serialised on the instance itself. Delegate.Remove of a handler that was never added
        /// leaves the list unchanged.
        /// </summary>
        public event EventHandler Initialized
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnInitialized = (EventHandler) System.Delegate.Combine(Event_OnInitialized, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnInitialized = (EventHandler) System.Delegate.Remove(Event_OnInitialized, value);	}
		}

		public event EventHandler CamError
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnCamError = (EventHandler) System.Delegate.Combine(Event_OnCamError, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnCamError = (EventHandler) System.Delegate.Remove(Event_OnCamError, value);	}
		}

		public event EventHandler LiveStreamOn
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnLiveStreamOn = (EventHandler) System.Delegate.Combine(Event_OnLiveStreamOn, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnLiveStreamOn = (EventHandler) System.Delegate.Remove(Event_OnLiveStreamOn, value);	}
		}

		public event EventHandler LiveStreamOff
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnLiveStreamOff = (EventHandler) System.Delegate.Combine(Event_OnLiveStreamOff, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnLiveStreamOff = (EventHandler) System.Delegate.Remove(Event_OnLiveStreamOff, value);	}
		}

		public event EventHandler CamClosed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnCamClosed = (EventHandler) System.Delegate.Combine(Event_OnCamClosed, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnCamClosed = (EventHandler) System.Delegate.Remove(Event_OnCamClosed, value);	}
		}

		public event EventHandler CamOpen
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_OnCamOpen = (EventHandler) System.Delegate.Combine(Event_OnCamOpen, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_OnCamOpen = (EventHandler) System.Delegate.Remove(Event_OnCamOpen, value);	}
		}

		/// <summary>
		/// This is named MouseDownEvent, not MouseDown, so it does not clash with the MouseDown
		/// event the control inherits.
		/// </summary>
		public event _DSC_MVCam1Events_MouseDownEventHandler MouseDownEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_MouseDownEvent = (_DSC_MVCam1Events_MouseDownEventHandler) System.Delegate.Combine(Event_MouseDownEvent, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_MouseDownEvent = (_DSC_MVCam1Events_MouseDownEventHandler) System.Delegate.Remove(Event_MouseDownEvent, value);	}
		}

		public event _DSC_MVCam1Events_MouseUpEventHandler MouseUpEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_MouseUpEvent = (_DSC_MVCam1Events_MouseUpEventHandler) System.Delegate.Combine(Event_MouseUpEvent, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_MouseUpEvent = (_DSC_MVCam1Events_MouseUpEventHandler) System.Delegate.Remove(Event_MouseUpEvent, value);	}
		}

		public event _DSC_MVCam1Events_NotifyImageReadyEventHandler NotifyImageReady
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_NotifyImageReady = (_DSC_MVCam1Events_NotifyImageReadyEventHandler) System.Delegate.Combine(Event_NotifyImageReady, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_NotifyImageReady = (_DSC_MVCam1Events_NotifyImageReadyEventHandler) System.Delegate.Remove(Event_NotifyImageReady, value);	}
		}

		/// <summary>
		/// This is raised from the control's own double-click notification through the multicaster,
		/// not from the Windows Forms double-click of the host.
		/// </summary>
		public event EventHandler DblClick
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_DblClick = (EventHandler) System.Delegate.Combine(Event_DblClick, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_DblClick = (EventHandler) System.Delegate.Remove(Event_DblClick, value);	}
		}

		public event _DSC_MVCam1Events_ConnectionStatusChangedEventHandler ConnectionStatusChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_ConnectionStatusChanged = (_DSC_MVCam1Events_ConnectionStatusChangedEventHandler) System.Delegate.Combine(Event_ConnectionStatusChanged, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_ConnectionStatusChanged = (_DSC_MVCam1Events_ConnectionStatusChangedEventHandler) System.Delegate.Remove(Event_ConnectionStatusChanged, value);	}
		}

		public event _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler ReRegisterUserLicence
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_ReRegisterUserLicence = (_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler) System.Delegate.Combine(Event_ReRegisterUserLicence, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_ReRegisterUserLicence = (_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler) System.Delegate.Remove(Event_ReRegisterUserLicence, value);	}
		}

		public event _DSC_MVCam1Events_NewObjectDetectedEventHandler NewObjectDetected
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_NewObjectDetected = (_DSC_MVCam1Events_NewObjectDetectedEventHandler) System.Delegate.Combine(Event_NewObjectDetected, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_NewObjectDetected = (_DSC_MVCam1Events_NewObjectDetectedEventHandler) System.Delegate.Remove(Event_NewObjectDetected, value);	}
		}

		public event _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler NotifyImageReadyOnMemory
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_NotifyImageReadyOnMemory = (_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler) System.Delegate.Combine(Event_NotifyImageReadyOnMemory, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_NotifyImageReadyOnMemory = (_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler) System.Delegate.Remove(Event_NotifyImageReadyOnMemory, value);	}
		}

		public event _DSC_MVCam1Events_SinglePageReadyEventHandler SinglePageReady
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_SinglePageReady = (_DSC_MVCam1Events_SinglePageReadyEventHandler) System.Delegate.Combine(Event_SinglePageReady, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_SinglePageReady = (_DSC_MVCam1Events_SinglePageReadyEventHandler) System.Delegate.Remove(Event_SinglePageReady, value);	}
		}

		public event _DSC_MVCam1Events_CaptureProgressEventHandler CaptureProgress
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_CaptureProgress = (_DSC_MVCam1Events_CaptureProgressEventHandler) System.Delegate.Combine(Event_CaptureProgress, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_CaptureProgress = (_DSC_MVCam1Events_CaptureProgressEventHandler) System.Delegate.Remove(Event_CaptureProgress, value);	}
		}

		public event _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler NotifyImageReadyOnMemory2
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add	 {	Event_NotifyImageReadyOnMemory2 = (_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler) System.Delegate.Combine(Event_NotifyImageReadyOnMemory2, value);	}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove	 {	Event_NotifyImageReadyOnMemory2 = (_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler) System.Delegate.Remove(Event_NotifyImageReadyOnMemory2, value);	}
		}

        #endregion
        #region methods

        /// <summary>
        /// This method and all those below follow one pattern. It checks that the control is
        /// attached, then passes the arguments straight through. No arguments are checked or
        /// converted here, so ranges and codes are whatever the control accepts.
        /// </summary>
        public virtual void SetAnimation(int animationTime, int animationDirection)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetAnimation", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetAnimation(animationTime, animationDirection);
        }

        /// <summary>
        /// The pointer is passed by reference, so the control may write back to the caller's
        /// variable.
        /// </summary>
        public virtual void SetMemoryBitmap(ref int ptrMemBitmap)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetMemoryBitmap", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetMemoryBitmap(ref ptrMemBitmap);
        }

        public virtual void SetAutoDetection(int status)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetAutoDetection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetAutoDetection(status);
        }

        public virtual int GetAutoDetection()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetAutoDetection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetAutoDetection();
            return result;
        }

        /// <summary>
        /// All three arguments are outputs filled by the control. Their starting values do not
        /// matter to this wrapper.
        /// </summary>
        public virtual void GetAutoSelection(ref int status, ref double angle, ref int fourPoints)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetAutoSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetAutoSelection(ref status, ref angle, ref fourPoints);
        }

        public virtual void PerformReset()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PerformReset", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PerformReset();
        }

        public virtual void SetContrast(int value)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetContrast", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetContrast(value);
        }

        public virtual int GetContrast()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetContrast", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetContrast();
            return result;
        }

        /// <summary>
        /// Both strings are passed by reference, so the control may overwrite the caller's
        /// variables.
        /// </summary>
        public virtual void InitCameraExt(ref string licenceName, ref string licenceNumber)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("InitCameraExt", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.InitCameraExt(ref licenceName, ref licenceNumber);
        }

        public virtual void SetLightProfile(int iLightProfile)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetLightProfile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetLightProfile(iLightProfile);
        }

        /// <summary>
        /// This returns each corner as separate x and y values, p1 to p4, instead of the single
        /// packed value that GetAutoSelection gives.
        /// </summary>
        public virtual void GetAutoSelection2(ref int status, ref double angle, ref int p1x, ref int p1y, ref int p2x, ref int p2y, ref int p3x, ref int p3y, ref int p4x, ref int p4y)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetAutoSelection2", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetAutoSelection2(ref status, ref angle, ref p1x, ref p1y, ref p2x, ref p2y, ref p3x, ref p3y, ref p4x, ref p4y);
        }

        /// <summary>
        /// The licence string is passed by reference and may be rewritten by the control. The int
        /// result is returned as given by the control.
        /// </summary>
        public virtual int RegisterUserLicence(ref string userLicence)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("RegisterUserLicence", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.RegisterUserLicence(ref userLicence);
            return result;
        }

        public virtual int GetSerialNum()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetSerialNum", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetSerialNum();
            return result;
        }

        public virtual int SetAutoDetectionPauseObj(int width, int height, int tolerance)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetAutoDetectionPauseObj", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.SetAutoDetectionPauseObj(width, height, tolerance);
            return result;
        }

        /// <summary>
        /// This fills six outputs in one call, so callers get a single snapshot rather than values
        /// read at different times.
        /// </summary>
        public virtual void GetServiceStatus(ref int nInstances, ref int connectionStatus, ref int buttonStatus, ref int streamRunning, ref int frameCounter, ref int badFrameCounter)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetServiceStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetServiceStatus(ref nInstances, ref connectionStatus, ref buttonStatus, ref streamRunning, ref frameCounter, ref badFrameCounter);
        }

        public virtual void SetSpecialFeatures(int index, int value)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetSpecialFeatures", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetSpecialFeatures(index, value);
        }

        public virtual void LEDSwitch(int state)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LEDSwitch", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.LEDSwitch(state);
        }

        public virtual int GetLaserStatus()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLaserStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLaserStatus();
            return result;
        }

        public virtual int GetLEDStatus()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLEDStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLEDStatus();
            return result;
        }

        public virtual void GetCameraDetails(ref int p_ID, ref int firmware, ref int serialnumber)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetCameraDetails", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetCameraDetails(ref p_ID, ref firmware, ref serialnumber);
        }

        public virtual void SetAutoDetectionSensibility(int repeatingFrames)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetAutoDetectionSensibility", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetAutoDetectionSensibility(repeatingFrames);
        }

        public virtual int GetAutoDetectionSensibility()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetAutoDetectionSensibility", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetAutoDetectionSensibility();
            return result;
        }

        /// <summary>
        /// The serial number comes back as an object through the ref argument, and the int result
        /// is a separate return code. The caller must cast the object itself.
        /// </summary>
        public virtual int GetSerialNumberString(ref object pvSerialNumberString)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetSerialNumberString", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetSerialNumberString(ref pvSerialNumberString);
            return result;
        }

        public virtual int GetLastConnectedSerialNumber()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastConnectedSerialNumber", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLastConnectedSerialNumber();
            return result;
        }

        public virtual int GetLastConnectedFirmware()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastConnectedFirmware", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLastConnectedFirmware();
            return result;
        }

        public virtual string GetLastConnectedSerialNumberString()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastConnectedSerialNumberString", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string result = this.ocx.GetLastConnectedSerialNumberString();
            return result;
        }

        /// <summary>
        /// iQueryType picks the query. The eight ints, two strings and two doubles are all outputs,
        /// and which of them are filled depends on the query.
        /// </summary>
        public virtual void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, ref string strRetVal1, ref string strRetVal2, ref double dRetVal1, ref double dRetVal2)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetInternalState", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetInternalState(iQueryType, ref iRetVal1, ref iRetVal2, ref iRetVal3, ref iRetVal4, ref iRetVal5, ref iRetVal6, ref iRetVal7, ref iRetVal8, ref strRetVal1, ref strRetVal2, ref dRetVal1, ref dRetVal2);
        }

        /// <summary>
        /// iType selects the operation. The eight iVal inputs are passed as given, and two results
        /// come back through the ref ints.
        /// </summary>
        public virtual void SetInternalState(int iType, int iVal1, int iVal2, int iVal3, int iVal4, int iVal5, int iVal6, int iVal7, int iVal8, ref int iRetVal1, ref int iRetVal2)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetInternalState", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetInternalState(iType, iVal1, iVal2, iVal3, iVal4, iVal5, iVal6, iVal7, iVal8, ref iRetVal1, ref iRetVal2);
        }

        /// <summary>
        /// Unlike GetLastFrameExt, the file name here is passed by value, so the control cannot
        /// write a changed name back to the caller.
        /// </summary>
        public virtual int GetLastFrameExt2(string strFilename, int addParam)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastFrameExt2", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLastFrameExt2(strFilename, addParam);
            return result;
        }

        public virtual void GetFastModeStatus(ref int iFastModeStatus)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetFastModeStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetFastModeStatus(ref iFastModeStatus);
        }

        public virtual int GetPreScanImage(int iType, ref int iWidth, ref int iHeight)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetPreScanImage", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetPreScanImage(iType, ref iWidth, ref iHeight);
            return result;
        }

        public virtual void StartLive()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("StartLive", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.StartLive();
        }

        public virtual void StopLive()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("StopLive", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.StopLive();
        }

        public virtual int InitCamera()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("InitCamera", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.InitCamera();
            return result;
        }

        /// <summary>
        /// The file name is passed by reference, so the caller's string may be replaced by the
        /// control.
        /// </summary>
        public virtual int GetLastFrame(ref string fileName)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastFrame", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLastFrame(ref fileName);
            return result;
        }

        public virtual void SetBrightness(int brightness)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetBrightness", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetBrightness(brightness);
        }

        public virtual int GetBrightness()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetBrightness", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetBrightness();
            return result;
        }

        public virtual int GetStatus()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetStatus();
            return result;
        }

        public virtual string GetSerialNumber()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetSerialNumber", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string result = this.ocx.GetSerialNumber();
            return result;
        }

        public virtual void ExitControl()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ExitControl", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ExitControl();
        }

        public virtual void EnableAutoLaser(int autoLED)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("EnableAutoLaser", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnableAutoLaser(autoLED);
        }

        public virtual void LaserSwitch(int state)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LaserSwitch", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.LaserSwitch(state);
        }

        public virtual void SetColorMode(int colormode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetColorMode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetColorMode(colormode);
        }

        public virtual int GetShutterWidth()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetShutterWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetShutterWidth();
            return result;
        }

        /// <summary>
        /// This setter takes a short, while GetShutterWidth returns an int. A value read back may
        /// need narrowing before it is set again.
        /// </summary>
        public virtual void SetShutterWidth(short value)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetShutterWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetShutterWidth(value);
        }

        public virtual void SetImageHeight(int nNewValue)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetImageHeight", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetImageHeight(nNewValue);
        }

        public virtual void SetImageWidth(int nNewValue)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetImageWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetImageWidth(nNewValue);
        }

        public virtual int GetImageWidth()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetImageWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetImageWidth();
            return result;
        }

        public virtual int GetImageHeight()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetImageHeight", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetImageHeight();
            return result;
        }

        public virtual int GetConnectionStatus()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetConnectionStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetConnectionStatus();
            return result;
        }

        /// <summary>
        /// PauseStream and ProceedStream are separate from StopLive and StartLive. This wrapper
        /// does not track which state the stream is in.
        /// </summary>
        public virtual void PauseStream()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PauseStream", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PauseStream();
        }

        public virtual void ProceedStream()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ProceedStream", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ProceedStream();
        }

        public virtual void SetLensZoom(int value)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetLensZoom", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetLensZoom(value);
        }

        public virtual int SetSaveDPI(int saveDPI)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetSaveDPI", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.SetSaveDPI(saveDPI);
            return result;
        }

        public virtual int SetSaveColorMode(int saveColorMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetSaveColorMode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.SetSaveColorMode(saveColorMode);
            return result;
        }

        public virtual int SetSaveAddParam(int setSaveAddParam)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetSaveAddParam", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.SetSaveAddParam(setSaveAddParam);
            return result;
        }

        /// <summary>
        /// The file name is passed by reference and may come back changed. addParam is passed
        /// through unchanged.
        /// </summary>
        public virtual int GetLastFrameExt(ref string fileName, int addParam)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetLastFrameExt", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetLastFrameExt(ref fileName, addParam);
            return result;
        }

        /// <summary>
        /// This asks the control to fire its image-ready notification. The event then comes back
        /// through the sink and reaches NotifyImageReady handlers, so those handlers run during
        /// this call only if the control fires at once.
        /// </summary>
        public virtual void pubFireNotifyImageReady(ref string fileName)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("pubFireNotifyImageReady", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.pubFireNotifyImageReady(ref fileName);
        }

        public virtual int GetAutoBrightnessSteadyState()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetAutoBrightnessSteadyState", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetAutoBrightnessSteadyState();
            return result;
        }

        public virtual int CalibrateCam()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("CalibrateCam", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.CalibrateCam();
            return result;
        }

        public virtual int GetCalibrateAssistStatus()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetCalibrateAssistStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetCalibrateAssistStatus();
            return result;
        }

        /// <summary>
        /// The arguments are in the order left, right, top, bottom, not left, top, right, bottom.
        /// Swapping them gives a different rectangle.
        /// </summary>
        public virtual int SetSelection(int left, int right, int top, int bottom)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.SetSelection(left, right, top, bottom);
            return result;
        }

        /// <summary>
        /// index picks which selection to read. The four edges come back through the ref arguments
        /// in the same order that SetSelection takes them.
        /// </summary>
        public virtual int GetSelection(int index, ref int left, ref int right, ref int top, ref int bottom)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetSelection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int result = this.ocx.GetSelection(index, ref left, ref right, ref top, ref bottom);
            return result;
        }
        #endregion
        #region ctrl functions

        /// <summary>
        /// This needs ocx, so it must run after AttachInterfaces. Any failure is swallowed. If that
        /// happens, the control works but no events reach the handlers here, and the cookie stays
        /// null.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxSC_MVCam1EventMulticaster(this);
                // This connects the multicaster as the sink for the control's event interface. The
                // cookie is kept so DetachSink can disconnect it.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(SC_MVCAM1Lib._DSC_MVCam1Events));
            }
            catch (Exception)
            {
            }
        }


        /// <summary>
        /// If CreateSink failed, the cookie is null and this call throws. The empty catch absorbs
        /// that, so detaching never throws.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }


        /// <summary>
        /// The cast to the control's interface is the only place ocx is assigned. If it throws, ocx
        /// stays null, and every method then raises InvalidActiveXStateException instead of failing
        /// later.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = ((SC_MVCAM1Lib._DSC_MVCam1)(this.GetOcx()));
            }
            catch (Exception)
            {
            }
        }
        
        /// <summary>
        /// The Raise methods are internal so the multicaster can invoke the private delegate
        /// fields. With no handlers the field is null and nothing is called.
        /// </summary>
        internal void RaiseOnInitialized(object sender, EventArgs e)
        {
            if (Event_OnInitialized != null)
                Event_OnInitialized(sender, e);
        }

        internal void RaiseOnCamError(object sender, EventArgs e)
        {
            if (Event_OnCamError != null)
                Event_OnCamError(sender, e);
        }

        internal void RaiseOnLiveStreamOn(object sender, EventArgs e)
        {
            if (Event_OnLiveStreamOn != null)
                Event_OnLiveStreamOn(sender, e);
        }

        internal void RaiseOnLiveStreamOff(object sender, EventArgs e)
        {
            if (Event_OnLiveStreamOff != null)
                Event_OnLiveStreamOff(sender, e);
        }

        internal void RaiseOnCamClosed(object sender, EventArgs e)
        {
            if (Event_OnCamClosed != null)
                Event_OnCamClosed(sender, e);
        }

        internal void RaiseOnCamOpen(object sender, EventArgs e)
        {
            if (Event_OnCamOpen != null)
                Event_OnCamOpen(sender, e);
        }

        /// <summary>
        /// The sender and argument object come from the multicaster and are passed on unchanged.
        /// </summary>
        internal void RaiseOnMouseDownEvent(object sender, _DSC_MVCam1Events_MouseDownEvent e)
        {
            if (Event_MouseDownEvent != null)
                Event_MouseDownEvent(sender, e);
        }

        internal void RaiseOnMouseUpEvent(object sender, _DSC_MVCam1Events_MouseUpEvent e)
        {
            if (Event_MouseUpEvent != null)
                Event_MouseUpEvent(sender, e);
        }

        internal void RaiseOnNotifyImageReady(object sender, _DSC_MVCam1Events_NotifyImageReadyEvent e)
        {
            if (Event_NotifyImageReady != null)
                Event_NotifyImageReady(sender, e);
        }

        internal void RaiseOnDblClick(object sender, EventArgs e)
        {
            if (Event_DblClick != null)
                Event_DblClick(sender, e);
        }

        internal void RaiseOnConnectionStatusChanged(object sender, _DSC_MVCam1Events_ConnectionStatusChangedEvent e)
        {
            if (Event_ConnectionStatusChanged != null)
                Event_ConnectionStatusChanged(sender, e);
        }

        internal void RaiseOnReRegisterUserLicence(object sender, _DSC_MVCam1Events_ReRegisterUserLicenceEvent e)
        {
            if (Event_ReRegisterUserLicence != null)
                Event_ReRegisterUserLicence(sender, e);
        }

        internal void RaiseOnNewObjectDetected(object sender, _DSC_MVCam1Events_NewObjectDetectedEvent e)
        {
            if (Event_NewObjectDetected != null)
                Event_NewObjectDetected(sender, e);
        }

        /// <summary>
        /// Handlers get the argument object exactly as built by the multicaster. Any memory it
        /// refers to is described only by the control.
        /// </summary>
        internal void RaiseOnNotifyImageReadyOnMemory(object sender, _DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent e)
        {
            if (Event_NotifyImageReadyOnMemory != null)
                Event_NotifyImageReadyOnMemory(sender, e);
        }

        internal void RaiseOnSinglePageReady(object sender, _DSC_MVCam1Events_SinglePageReadyEvent e)
        {
            if (Event_SinglePageReady != null)
                Event_SinglePageReady(sender, e);
        }

        internal void RaiseOnCaptureProgress(object sender, _DSC_MVCam1Events_CaptureProgressEvent e)
        {
            if (Event_CaptureProgress != null)
                Event_CaptureProgress(sender, e);
        }

        internal void RaiseOnNotifyImageReadyOnMemory2(object sender, _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event e)
        {
            if (Event_NotifyImageReadyOnMemory2 != null)
                Event_NotifyImageReadyOnMemory2(sender, e);
        }
        #endregion
    }
}
