/*
 * Declares the managed view of a camera COM automation control, with a dispatch interface for
 * commands and queries, a dispatch event interface that the control calls back on, and one
 * delegate per event. Neither interface has a managed body, so the runtime's COM interop layer
 * carries out each call through IDispatch. The DispId on each member, not its position or name,
 * binds it to the COM side. Strings cross as BSTRs, and results beyond the single return value
 * come back through ref parameters that the callee writes.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace SC_MVCAM1Lib
{
    
    
    /// <summary>
    /// Because this is an IDispatch interface, every call is late-bound by the number in its DispId
    /// attribute, so reordering members is harmless but changing a DispId sends the call to a
    /// different COM method. The Guid must match the interface identifier the control exposes or
    /// the cast from the COM object fails. FHidden marks it as hidden from type browsers, and
    /// FDispatchable marks it as callable through IDispatch.
    /// </summary>
    [ComImport]
    [Guid("06ED2704-783A-4F96-BA4B-31D6FA0142A3")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
    public interface _DSC_MVCam1 {
        
        /// <summary>
        /// InternalCall means there is no managed body here; the interop layer supplies each call.
        /// The same pair of attributes is repeated on every member below.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void StartLive();
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void StopLive();
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int InitCamera();
        
        /// <summary>
        /// FileName is passed as a BSTR by reference, so the callee can both read the string the
        /// caller supplies and replace it with a different one that the caller sees after the call.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLastFrame([MarshalAs(UnmanagedType.BStr)] ref string FileName);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetBrightness(int brightness);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetBrightness();
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetStatus();
        
        /// <summary>
        /// Three forms of the serial number are declared: a BSTR returned directly here, an int
        /// from GetSerialNum, and a VARIANT filled in by GetSerialNumberString. None of them is
        /// converted into another on the managed side.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSerialNumber();
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ExitControl();
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void EnableAutoLaser(int autoLED);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LaserSwitch(int state);
        
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetColorMode(int colormode);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetShutterWidth();
        
        /// <summary>
        /// The setter takes a 16-bit short while GetShutterWidth returns an int, so a value read
        /// back must lie within -32768 to 32767 to be passed back unchanged; for example 40000 does
        /// not fit and only goes through an explicit cast, which changes it.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetShutterWidth(short value);
        
        [DispId(15)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetImageHeight(int nNewValue);
        
        [DispId(16)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetImageWidth(int nNewValue);
        
        [DispId(17)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetImageWidth();
        
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetImageHeight();
        
        [DispId(19)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetConnectionStatus();
        
        [DispId(20)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PauseStream();
        
        [DispId(21)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ProceedStream();
        
        [DispId(22)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetLensZoom(int value);
        
        [DispId(23)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int SetSaveDPI(int SaveDPI);
        
        [DispId(24)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int SetSaveColorMode(int SaveColorMode);
        
        [DispId(25)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int SetSaveAddParam(int SetSaveAddParam);
        
        /// <summary>
        /// Same by-reference BSTR file name as GetLastFrame, plus an int AddParam passed by value,
        /// whose meaning is left to the COM side.
        /// </summary>
        [DispId(26)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLastFrameExt([MarshalAs(UnmanagedType.BStr)] ref string FileName, int AddParam);
        
        /// <summary>
        /// Takes the file name by reference with the same BSTR marshaling as NotifyImageReady in
        /// the event interface, so a string taken from that event can be handed back here without
        /// conversion.
        /// </summary>
        [DispId(27)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void pubFireNotifyImageReady([MarshalAs(UnmanagedType.BStr)] ref string FileName);
        
        [DispId(28)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetAutoBrightnessSteadyState();
        
        [DispId(29)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int CalibrateCam();
        
        [DispId(30)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetCalibrateAssistStatus();
        
        /// <summary>
        /// The four edges are passed by value as separate ints rather than as a rectangle struct,
        /// in the order Left, Right, Top, Bottom and not the usual left, top, right, bottom. Mixing
        /// up that order swaps axes with no compile error.
        /// </summary>
        [DispId(31)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int SetSelection(int Left, int Right, int Top, int Bottom);
        
        /// <summary>
        /// Index selects the entry to read, and the four edges come back through ref ints in the
        /// same Left, Right, Top, Bottom order that SetSelection takes.
        /// </summary>
        [DispId(32)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetSelection(int Index, ref int Left, ref int Right, ref int Top, ref int Bottom);
        
        [DispId(33)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetAnimation(int AnimationTime, int AnimationDirection);
        
        /// <summary>
        /// The int is passed by reference, which gives the callee the address of the caller's
        /// variable. The caller has to keep that variable alive and at the same place for as long
        /// as the callee may use it.
        /// </summary>
        [DispId(34)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetMemoryBitmap(ref int ptrMemBitmap);
        
        [DispId(35)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetAutoDetection(int status);
        
        [DispId(36)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetAutoDetection();
        
        /// <summary>
        /// Returns the status, an angle as a double, and the corner data packed into a single int
        /// FourPoints. GetAutoSelection2 gives the same kind of result with each of the four
        /// corners as a separate x and y pair.
        /// </summary>
        [DispId(37)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetAutoSelection(ref int status, ref double Angle, ref int FourPoints);
        
        [DispId(38)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PerformReset();
        
        [DispId(39)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetContrast(int value);
        
        [DispId(40)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetContrast();
        
        [DispId(41)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void InitCameraExt([MarshalAs(UnmanagedType.BStr)] ref string LicenceName, [MarshalAs(UnmanagedType.BStr)] ref string LicenceNumber);
        
        [DispId(42)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetLightProfile(int iLightProfile);
        
        /// <summary>
        /// The ten ref parameters are a status, an angle, and four points in p1 to p4 order, each
        /// written back as an x and a y. A caller has to supply variables for all of them even if
        /// it reads only a few.
        /// </summary>
        [DispId(43)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetAutoSelection2(ref int status, ref double Angle, ref int p1x, ref int p1y, ref int p2x, ref int p2y, ref int p3x, ref int p3y, ref int p4x, ref int p4y);
        
        [DispId(44)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int RegisterUserLicence([MarshalAs(UnmanagedType.BStr)] ref string UserLicence);
        
        [DispId(45)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetSerialNum();
        
        [DispId(46)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int SetAutoDetectionPauseObj(int width, int height, int tolerance);
        
        /// <summary>
        /// Writes six int results in one call through ref parameters, so a caller gets a consistent
        /// snapshot of the counters and states without making six separate round trips.
        /// </summary>
        [DispId(47)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetServiceStatus(ref int nInstances, ref int ConnectionStatus, ref int ButtonStatus, ref int StreamRunning, ref int FrameCounter, ref int BadFrameCounter);
        
        [DispId(48)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetSpecialFeatures(int Index, int value);
        
        [DispId(49)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LEDSwitch(int state);
        
        [DispId(50)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLaserStatus();
        
        [DispId(51)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLEDStatus();
        
        [DispId(52)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetCameraDetails(ref int P_ID, ref int Firmware, ref int Serialnumber);
        
        [DispId(53)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetAutoDetectionSensibility(int RepeatingFrames);
        
        [DispId(54)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetAutoDetectionSensibility();
        
        /// <summary>
        /// UnmanagedType.Struct marshals the object as a VARIANT. After the call the managed object
        /// holds whatever variant type the callee stored, so the caller must check its runtime type
        /// before casting.
        /// </summary>
        [DispId(55)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetSerialNumberString([MarshalAs(UnmanagedType.Struct)] ref Object pvSerialNumberString);
        
        [DispId(56)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLastConnectedSerialNumber();
        
        [DispId(57)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLastConnectedFirmware();
        
        [DispId(58)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetLastConnectedSerialNumberString();
        
        /// <summary>
        /// iQueryType is the only input. The callee can return up to eight ints, two BSTR strings
        /// and two doubles through the ref parameters, and which of them carry meaning for a given
        /// query type is decided on the COM side.
        /// </summary>
        [DispId(59)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, [MarshalAs(UnmanagedType.BStr)] ref string strRetVal1, [MarshalAs(UnmanagedType.BStr)] ref string strRetVal2, ref double dRetVal1, ref double dRetVal2);
        
        /// <summary>
        /// iType and eight int values are inputs passed by value, and the last two ref ints carry
        /// results back.
        /// </summary>
        [DispId(60)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetInternalState(int iType, int iVal1, int iVal2, int iVal3, int iVal4, int iVal5, int iVal6, int iVal7, int iVal8, ref int iRetVal1, ref int iRetVal2);
        
        /// <summary>
        /// Unlike GetLastFrame and GetLastFrameExt, the file name here is passed by value, so any
        /// change the callee makes to it is not visible to the caller.
        /// </summary>
        [DispId(61)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetLastFrameExt2([MarshalAs(UnmanagedType.BStr)] string strFilename, int AddParam);
        
        /// <summary>
        /// The status comes back through a ref int rather than as a return value.
        /// </summary>
        [DispId(62)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetFastModeStatus(ref int iFastModeStatus);
        
        [DispId(63)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetPreScanImage(int iType, ref int iWidth, ref int iHeight);
    }
    
    /// <summary>
    /// This is the callback interface that the control invokes on a connected sink. The methods are
    /// implemented by the receiving side and called through IDispatch by DispId, so the numbers
    /// must stay as declared for events to reach the right handler. It lacks the FHidden flag that
    /// the command interface carries.
    /// </summary>
    [ComImport]
    [Guid("41A452D4-2D0C-4A1C-A3DA-326139F774FD")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DSC_MVCam1Events {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Initialized();
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CamError();
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LiveStreamOn();
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LiveStreamOff();
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CamClosed();
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CamOpen();
        
        /// <summary>
        /// DispIds -605, -607 and -601 are the standard OLE stock-event identifiers for MouseDown,
        /// MouseUp and DblClick, which is why they sit outside the control's own positive
        /// numbering. The ComAliasName attributes mark x and y as the type library's
        /// pixel-coordinate aliases, although both are carried as plain ints.
        /// </summary>
        [DispId(-605)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MouseDown(System.Int16 Button, System.Int16 Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
        
        [DispId(-607)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MouseUp(System.Int16 Button, System.Int16 Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
        
        /// <summary>
        /// The file name arrives as a BSTR by reference, so a handler could replace the string seen
        /// by the control after the handler returns.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void NotifyImageReady([MarshalAs(UnmanagedType.BStr)] ref string FileName);
        
        [DispId(-601)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DblClick();
        
        /// <summary>
        /// Receives both the previous and the new status, so a handler can react to particular
        /// transitions without storing the last value itself.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ConnectionStatusChanged(int OldStatus, int NewStatus);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ReRegisterUserLicence(int status);
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void NewObjectDetected(int status, int ObjCounter, int AutoBrightnessSteadyState, int NumValidCorners);
        
        /// <summary>
        /// pImg is passed by reference as a 16-bit value, giving the handler the location of the
        /// first element of the image data. Width, heigth and bitperpixel describe its layout, and
        /// the handler writes handled to pass its answer back to the control.
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void NotifyImageReadyOnMemory(ref System.Int16 pImg, int width, int heigth, int bitperpixel, ref bool handled);
        
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SinglePageReady(int iPageIndex);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CaptureProgress(int iProgress);
        
        /// <summary>
        /// Same shape as NotifyImageReadyOnMemory with a DPI value added between bitperpixel and
        /// handled. A handler written for the first event does not match this signature.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void NotifyImageReadyOnMemory2(ref System.Int16 pImg, int width, int heigth, int bitperpixel, int DPI, ref bool handled);
    }
    
    /// <summary>
    /// Each delegate has the same parameter list, including marshaling and alias attributes, as the
    /// event member of the same name in _DSC_MVCam1Events, so a method of that delegate type can
    /// serve as the handler for that event. ComVisible(false) keeps the delegates themselves from
    /// being exposed to COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_InitializedEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_CamErrorEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_LiveStreamOnEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_LiveStreamOffEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_CamClosedEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_CamOpenEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_MouseDownEventHandler(System.Int16 Button, System.Int16 Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_MouseUpEventHandler(System.Int16 Button, System.Int16 Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_NotifyImageReadyEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FileName);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_DblClickEventHandler();
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_ConnectionStatusChangedEventHandler(int OldStatus, int NewStatus);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_ReRegisterUserLicenceEventHandler(int status);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_NewObjectDetectedEventHandler(int status, int ObjCounter, int AutoBrightnessSteadyState, int NumValidCorners);
    
    /// <summary>
    /// The ref parameters are kept in the delegate, so a handler bound through it reads pImg from
    /// the control's location and writes handled back to the control exactly as the event interface
    /// declares.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler(ref System.Int16 pImg, int width, int heigth, int bitperpixel, ref bool handled);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_SinglePageReadyEventHandler(int iPageIndex);
    
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_CaptureProgressEventHandler(int iProgress);
    
    /// <summary>
    /// Matches NotifyImageReadyOnMemory2 with the extra DPI argument. It is a separate type from
    /// the NotifyImageReadyOnMemory delegate and is not interchangeable with it.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler(ref System.Int16 pImg, int width, int heigth, int bitperpixel, int DPI, ref bool handled);
}
