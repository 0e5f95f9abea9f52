/*
 * Relays camera-control events to .NET delegates. An event source calls the methods of the
 * `_DSC_MVCam1Events` interface on this object, and each method forwards its arguments to the
 * delegate field of the same name. The delegate fields are the only shared state. Each one starts
 * null and is set from outside, so an event with no delegate assigned is dropped.
 */
namespace SC_MVCAM1Lib
{
  using System.Runtime.InteropServices;

  /// <summary>
  /// `ClassInterfaceType.None` stops COM from generating a class interface. The sink is then
  /// reached only through the events interface it implements, and `FHidden` hides the type in
  /// type-library browsers.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  public sealed class _DSC_MVCam1Events_SinkHelper : _DSC_MVCam1Events
  {
    /// <summary>
    /// These fields are public so outside code can assign or combine handlers directly. While a
    /// field is null, its matching event method does nothing.
    /// </summary>
    public _DSC_MVCam1Events_InitializedEventHandler m_InitializedDelegate;
    public _DSC_MVCam1Events_CamErrorEventHandler m_CamErrorDelegate;
    public _DSC_MVCam1Events_LiveStreamOnEventHandler m_LiveStreamOnDelegate;
    public _DSC_MVCam1Events_LiveStreamOffEventHandler m_LiveStreamOffDelegate;
    public _DSC_MVCam1Events_CamClosedEventHandler m_CamClosedDelegate;
    public _DSC_MVCam1Events_CamOpenEventHandler m_CamOpenDelegate;
    public _DSC_MVCam1Events_MouseDownEventHandler m_MouseDownDelegate;
    public _DSC_MVCam1Events_MouseUpEventHandler m_MouseUpDelegate;
    public _DSC_MVCam1Events_NotifyImageReadyEventHandler m_NotifyImageReadyDelegate;
    public _DSC_MVCam1Events_DblClickEventHandler m_DblClickDelegate;
    public _DSC_MVCam1Events_ConnectionStatusChangedEventHandler m_ConnectionStatusChangedDelegate;
    public _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler m_ReRegisterUserLicenceDelegate;
    public _DSC_MVCam1Events_NewObjectDetectedEventHandler m_NewObjectDetectedDelegate;
    public _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler m_NotifyImageReadyOnMemoryDelegate;
    public _DSC_MVCam1Events_SinglePageReadyEventHandler m_SinglePageReadyDelegate;
    public _DSC_MVCam1Events_CaptureProgressEventHandler m_CaptureProgressDelegate;
    public _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler m_NotifyImageReadyOnMemory2Delegate;
    /// <summary>
    /// The cookie starts at zero, and no member of this class reads or changes it afterward.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Only code in the same assembly can create a sink. Setting each field to null here gives the
    /// same result as the defaults.
    /// </summary>
    internal _DSC_MVCam1Events_SinkHelper()
    {
      this.m_dwCookie = 0;
      this.m_InitializedDelegate = null;
      this.m_CamErrorDelegate = null;
      this.m_LiveStreamOnDelegate = null;
      this.m_LiveStreamOffDelegate = null;
      this.m_CamClosedDelegate = null;
      this.m_CamOpenDelegate = null;
      this.m_MouseDownDelegate = null;
      this.m_MouseUpDelegate = null;
      this.m_NotifyImageReadyDelegate = null;
      this.m_DblClickDelegate = null;
      this.m_ConnectionStatusChangedDelegate = null;
      this.m_ReRegisterUserLicenceDelegate = null;
      this.m_NewObjectDetectedDelegate = null;
      this.m_NotifyImageReadyOnMemoryDelegate = null;
      this.m_SinglePageReadyDelegate = null;
      this.m_CaptureProgressDelegate = null;
      this.m_NotifyImageReadyOnMemory2Delegate = null;
    }

    /// <summary>
    /// `?.Invoke` reads the field once. If another thread sets it to null after that read, the call
    /// still uses the delegate already read.
    /// </summary>
    public void Initialized() => this.m_InitializedDelegate?.Invoke();

    public void CamError() => this.m_CamErrorDelegate?.Invoke();

    public void LiveStreamOn() => this.m_LiveStreamOnDelegate?.Invoke();

    public void LiveStreamOff() => this.m_LiveStreamOffDelegate?.Invoke();

    public void CamClosed() => this.m_CamClosedDelegate?.Invoke();

    public void CamOpen() => this.m_CamOpenDelegate?.Invoke();

    /// <summary>
    /// The button, shift and coordinate values pass through in order without any conversion, and
    /// `MouseUp` does the same.
    /// </summary>
    public void MouseDown(short button, short shift, int x, int y) => this.m_MouseDownDelegate?.Invoke(button, shift, x, y);

    public void MouseUp(short button, short shift, int x, int y) => this.m_MouseUpDelegate?.Invoke(button, shift, x, y);

    /// <summary>
    /// Because `fileName` is passed by ref, a handler can replace it and the caller sees the new
    /// string. With no handler, it stays unchanged.
    /// </summary>
    public void NotifyImageReady(ref string fileName) => this.m_NotifyImageReadyDelegate?.Invoke(ref fileName);

    public void DblClick() => this.m_DblClickDelegate?.Invoke();

    public void ConnectionStatusChanged(int status, int detail) => this.m_ConnectionStatusChangedDelegate?.Invoke(status, detail);

    public void ReRegisterUserLicence(int code) => this.m_ReRegisterUserLicenceDelegate?.Invoke(code);

    public void NewObjectDetected(int x, int y, int width, int height) => this.m_NewObjectDetectedDelegate?.Invoke(x, y, width, height);

    /// <summary>
    /// `buffer` and `handled` go by ref, so a handler's writes reach the caller. With no handler,
    /// `handled` keeps the value the caller passed.
    /// </summary>
    public void NotifyImageReadyOnMemory(ref short buffer, int width, int height, int bitsPerPixel, ref bool handled) => this.m_NotifyImageReadyOnMemoryDelegate?.Invoke(ref buffer, width, height, bitsPerPixel, ref handled);

    public void SinglePageReady(int page) => this.m_SinglePageReadyDelegate?.Invoke(page);

    public void CaptureProgress(int progress) => this.m_CaptureProgressDelegate?.Invoke(progress);

    /// <summary>
    /// This works the same as `NotifyImageReadyOnMemory`, with `frameIndex` passed between
    /// `bitsPerPixel` and `handled`.
    /// </summary>
    public void NotifyImageReadyOnMemory2(ref short buffer, int width, int height, int bitsPerPixel, int frameIndex, ref bool handled) => this.m_NotifyImageReadyOnMemory2Delegate?.Invoke(ref buffer, width, height, bitsPerPixel, frameIndex, ref handled);
  }
}
