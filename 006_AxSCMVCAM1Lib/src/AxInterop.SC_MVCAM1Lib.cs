namespace AxSC_MVCAM1Lib
{
	
	
	/// <summary>
	/// Carries the MouseDown arguments exactly as the control reports them. Public fields let
	/// handlers read them directly.
	/// </summary>
	public  class _DSC_MVCam1Events_MouseDownEvent
	{
		
		public short button;
		
		public short shift;
		
		public int x;
		
		public int y;
		
		public _DSC_MVCam1Events_MouseDownEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}
	
	
	public  class _DSC_MVCam1Events_MouseUpEvent
	{
		
		public short button;
		
		public short shift;
		
		public int x;
		
		public int y;
		
		public _DSC_MVCam1Events_MouseUpEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}
	
	
	public  class _DSC_MVCam1Events_NotifyImageReadyEvent
	{
		
		/// <summary>
		/// Public and writable on purpose: after the event is raised, whatever a handler leaves
		/// here is returned to the control through the ref fileName parameter.
		/// </summary>
		public string fileName;
		
		public _DSC_MVCam1Events_NotifyImageReadyEvent(string fileName)
		{
			this.fileName = fileName;
		}
	}
	
	
	public  class _DSC_MVCam1Events_ConnectionStatusChangedEvent
	{
		
		public int oldStatus;
		
		public int newStatus;
		
		public _DSC_MVCam1Events_ConnectionStatusChangedEvent(int oldStatus, int newStatus)
		{
			this.oldStatus = oldStatus;
			this.newStatus = newStatus;
		}
	}
	
	
	public  class _DSC_MVCam1Events_ReRegisterUserLicenceEvent
	{
		
		public int status;
		
		public _DSC_MVCam1Events_ReRegisterUserLicenceEvent(int status)
		{
			this.status = status;
		}
	}
	
	
	public  class _DSC_MVCam1Events_NewObjectDetectedEvent
	{
		
		public int status;
		
		public int objCounter;
		
		public int autoBrightnessSteadyState;
		
		public int numValidCorners;
		
		public _DSC_MVCam1Events_NewObjectDetectedEvent(int status, int objCounter, int autoBrightnessSteadyState, int numValidCorners)
		{
			this.status = status;
			this.objCounter = objCounter;
			this.autoBrightnessSteadyState = autoBrightnessSteadyState;
			this.numValidCorners = numValidCorners;
		}
	}
	
	
	public  class _DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent
	{
		
		/// <summary>
		/// Passed by ref from the control as a 16-bit value and written back after handlers run. A
		/// handler can replace it, and the new value is what the control gets.
		/// </summary>
		public System.Int16 pImg;
		
		public int width;
		
		/// <summary>
		/// The spelling "heigth" follows the control's parameter name. Renaming it would break code
		/// that reads this field.
		/// </summary>
		public int heigth;
		
		public int bitperpixel;
		
		/// <summary>
		/// Mutable field. The multicaster reads it after raising the event and returns it through
		/// the ref parameter, so setting it in a handler changes what the control receives.
		/// </summary>
		public bool handled;
		
		public _DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent(System.Int16 pImg, int width, int heigth, int bitperpixel, bool handled)
		{
			this.pImg = pImg;
			this.width = width;
			this.heigth = heigth;
			this.bitperpixel = bitperpixel;
			this.handled = handled;
		}
	}
	
	
	public  class _DSC_MVCam1Events_SinglePageReadyEvent
	{
		
		public int iPageIndex;
		
		public _DSC_MVCam1Events_SinglePageReadyEvent(int iPageIndex)
		{
			this.iPageIndex = iPageIndex;
		}
	}
	
	
	public  class _DSC_MVCam1Events_CaptureProgressEvent
	{
		
		public int iProgress;
		
		public _DSC_MVCam1Events_CaptureProgressEvent(int iProgress)
		{
			this.iProgress = iProgress;
		}
	}
	
	
	public  class _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event
	{
		
		public System.Int16 pImg;
		
		public  int width;
		
		/// <summary>
		/// Same spelling as the control's parameter, kept so handler code matches the
		/// NotifyImageReadyOnMemory event.
		/// </summary>
		public int heigth;
		
		public int bitperpixel;
		
		public int dPI;
		
		/// <summary>
		/// Returned to the control through the ref handled parameter once handlers finish. It
		/// starts with the value the control passed in.
		/// </summary>
		public bool handled;
		
		public _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event(System.Int16 pImg, int width, int heigth, int bitperpixel, int dPI, bool handled)
		{
			this.pImg = pImg;
			this.width = width;
			this.heigth = heigth;
			this.bitperpixel = bitperpixel;
			this.dPI = dPI;
			this.handled = handled;
		}
	}
	
	
	/// <summary>
	/// _DSC_MVCam1Event Multicast Event Delegate
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public  class AxSC_MVCam1EventMulticaster : SC_MVCAM1Lib._DSC_MVCam1Events
	{
		
		/// <summary>
		/// Every callback raises its event on this parent and passes it as the sender. The
		/// constructor stores whatever it is given and does no null check, so a null parent would
		/// fail on the first callback.
		/// </summary>
		private AxSC_MVCam1 parent;
		
		public AxSC_MVCam1EventMulticaster(AxSC_MVCam1 parent)
		{
			this.parent = parent;
		}
		
		/// <summary>
		/// Delegate function for the event Initialized
		/// </summary>
		public virtual void Initialized()
		{
			// Events without parameters get a fresh EventArgs each time. Handlers receive no data,
			// only the fact that the event happened.
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnInitialized(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event CamError
		/// </summary>
		public virtual void CamError()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnCamError(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event LiveStreamOn
		/// </summary>
		public virtual void LiveStreamOn()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnLiveStreamOn(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event LiveStreamOff
		/// </summary>
		public virtual void LiveStreamOff()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnLiveStreamOff(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event CamClosed
		/// </summary>
		public virtual void CamClosed()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnCamClosed(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event CamOpen
		/// </summary>
		public virtual void CamOpen()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnCamOpen(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event MouseDown
		/// </summary>
		public virtual void MouseDown(short button, short shift, int x, int y)
		{
			// Each event gets a new argument object holding copies of the control's values. Mouse
			// arguments are passed by value, so changes a handler makes to e do not reach the
			// control.
			_DSC_MVCam1Events_MouseDownEvent e = new _DSC_MVCam1Events_MouseDownEvent(button, shift, x, y);
			parent.RaiseOnMouseDownEvent(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event MouseUp
		/// </summary>
		public virtual void MouseUp(short button, short shift, int x, int y)
		{
			_DSC_MVCam1Events_MouseUpEvent e = new _DSC_MVCam1Events_MouseUpEvent(button, shift, x, y);
			parent.RaiseOnMouseUpEvent(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event NotifyImageReady
		/// </summary>
		public virtual void NotifyImageReady(ref string fileName)
		{
			_DSC_MVCam1Events_NotifyImageReadyEvent e = new _DSC_MVCam1Events_NotifyImageReadyEvent(fileName);
			parent.RaiseOnNotifyImageReady(parent, e);
			// Copies the handler's value back into the ref parameter, so a handler can replace the
			// file name the control receives. Without this line, changes made to e.fileName would
			// be lost when the method returns.
			fileName = e.fileName;
		}
		
		/// <summary>
		/// Delegate function for the event DblClick
		/// </summary>
		public virtual void DblClick()
		{
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnDblClick(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event ConnectionStatusChanged
		/// </summary>
		public virtual void ConnectionStatusChanged(int oldStatus, int newStatus)
		{
			_DSC_MVCam1Events_ConnectionStatusChangedEvent e = new _DSC_MVCam1Events_ConnectionStatusChangedEvent(oldStatus, newStatus);
			// Both statuses are handed on as raw ints. This wrapper gives them no meaning.
			parent.RaiseOnConnectionStatusChanged(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event ReRegisterUserLicence
		/// </summary>
		public virtual void ReRegisterUserLicence(int status)
		{
			// Passed one way only. Nothing is copied back to the control after the event is
			// raised.
			_DSC_MVCam1Events_ReRegisterUserLicenceEvent e = new _DSC_MVCam1Events_ReRegisterUserLicenceEvent(status);
			parent.RaiseOnReRegisterUserLicence(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event NewObjectDetected
		/// </summary>
		public virtual void NewObjectDetected(int status, int objCounter, int autoBrightnessSteadyState, int numValidCorners)
		{
			_DSC_MVCam1Events_NewObjectDetectedEvent e = new _DSC_MVCam1Events_NewObjectDetectedEvent(status, objCounter, autoBrightnessSteadyState, numValidCorners);
			parent.RaiseOnNewObjectDetected(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event NotifyImageReadyOnMemory
		/// </summary>
		public virtual void NotifyImageReadyOnMemory(ref System.Int16 pImg, int width, int heigth, int bitperpixel, ref bool handled)
		{
			_DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent e = new _DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent(pImg, width, heigth, bitperpixel, handled);
			parent.RaiseOnNotifyImageReadyOnMemory(parent, e);
			// Both ref values go back to the control only after every handler has run. The last
			// value written to e.pImg or e.handled is the one the control sees.
			pImg = e.pImg;
			handled = e.handled;
		}
		
		/// <summary>
		/// Delegate function for the event SinglePageReady
		/// </summary>
		public virtual void SinglePageReady(int iPageIndex)
		{
			_DSC_MVCam1Events_SinglePageReadyEvent e = new _DSC_MVCam1Events_SinglePageReadyEvent(iPageIndex);
			parent.RaiseOnSinglePageReady(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event CaptureProgress
		/// </summary>
		public virtual void CaptureProgress(int iProgress)
		{
			_DSC_MVCam1Events_CaptureProgressEvent e = new _DSC_MVCam1Events_CaptureProgressEvent(iProgress);
			parent.RaiseOnCaptureProgress(parent, e);
		}
		
		/// <summary>
		/// Delegate function for the event NotifyImageReadyOnMemory2
		/// </summary>
		public virtual void NotifyImageReadyOnMemory2(ref System.Int16 pImg, int width, int heigth, int bitperpixel, int dPI, ref bool handled)
		{
			_DSC_MVCam1Events_NotifyImageReadyOnMemory2Event e = new _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event(pImg, width, heigth, bitperpixel, dPI, handled);
			parent.RaiseOnNotifyImageReadyOnMemory2(parent, e);
			// Same write-back as NotifyImageReadyOnMemory: the handler's pImg and handled become
			// the control's out values. If nothing is assigned, the incoming values go back
			// unchanged.
			pImg = e.pImg;
			handled = e.handled;
		}
	}
	
	/// <summary>
	/// Handler delegate for the event CaptureProgress
	/// </summary>
	public delegate void _DSC_MVCam1Events_CaptureProgressEventHandler(object sender, _DSC_MVCam1Events_CaptureProgressEvent e);
	
	/// <summary>
	/// Handler delegate for the event ConnectionStatusChanged
	/// </summary>
	public delegate void _DSC_MVCam1Events_ConnectionStatusChangedEventHandler(object sender, _DSC_MVCam1Events_ConnectionStatusChangedEvent e);
	
	/// <summary>
	/// Handler delegate for the event MouseDown
	/// </summary>
	public delegate void _DSC_MVCam1Events_MouseDownEventHandler(object sender, _DSC_MVCam1Events_MouseDownEvent e);
	
	/// <summary>
	/// Handler delegate for the event MouseUp
	/// </summary>
	public delegate void _DSC_MVCam1Events_MouseUpEventHandler(object sender, _DSC_MVCam1Events_MouseUpEvent e);
	
	/// <summary>
	/// Handler delegate for the event NewObjectDetected
	/// </summary>
	public delegate void _DSC_MVCam1Events_NewObjectDetectedEventHandler(object sender, _DSC_MVCam1Events_NewObjectDetectedEvent e);
	
	/// <summary>
	/// Handler delegate for the event NotifyImageReady
	/// </summary>
	public delegate void _DSC_MVCam1Events_NotifyImageReadyEventHandler(object sender, _DSC_MVCam1Events_NotifyImageReadyEvent e);
	
	/// <summary>
	/// Handler delegate for the event NotifyImageReadyOnMemory
	/// </summary>
	public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler(object sender, _DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent e);
	
	/// <summary>
	/// Handler delegate for the event NotifyImageReadyOnMemory2
	/// </summary>
	public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler(object sender, _DSC_MVCam1Events_NotifyImageReadyOnMemory2Event e);
	
	/// <summary>
	/// Handler delegate for the event ReRegisterUserLicence
	/// </summary>
	public delegate void _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler(object sender, _DSC_MVCam1Events_ReRegisterUserLicenceEvent e);
	
	/// <summary>
	/// Handler delegate for the event SinglePageReady
	/// </summary>
	public delegate void _DSC_MVCam1Events_SinglePageReadyEventHandler(object sender, _DSC_MVCam1Events_SinglePageReadyEvent e);
}
