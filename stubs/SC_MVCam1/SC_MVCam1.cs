// Stand-in for the SC_MVCam1 camera ActiveX control (CLSID c237bbc6-2fb2-445e-a9db-b40d2bcad38a), the device that
// 002 declares and 006 hosts. There is no camera and no ActiveX here: this managed control implements 002's
// _DSC_MVCam1, keeps the state it is given, shows a live picture of the document it "sees" (Picture.cs), and raises
// _DSC_MVCam1Events to the sinks advised through the standard connection-point interfaces, always on the thread
// that created it (the UI thread). 006's AxSC_MVCam1 creates it by name where ActiveX hosting is missing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using System.Windows.Forms;

namespace SC_MVCAM1Lib
{
    [Guid("c237bbc6-2fb2-445e-a9db-b40d2bcad38a")]
    public partial class SC_MVCam1 : Control, _DSC_MVCam1, IConnectionPointContainer, IConnectionPoint
    {
        // The camera reported once connected (status 3), for other stand-ins that must report the same one.
        // P_ID 7750 has a 1832 x 1372 live picture; the 16-character serial string (model SC_50C, digits 9-10 "04")
        // asks CamControl.CheckCamLimitations for no limitation: colour, 400 dpi, no A3.
        public const int P_ID = 7750;
        public const int Firmware = 1203;
        public const int SerialNumber = 10042317;

        /// <summary>The serial string. SC_CAMERA_SERIAL, when set, names another model: CheckCamLimitations reads the
        /// model from it (e.g. SC_51G.. mono, SC_51S.. 5 MP, digits 9-10 "70".."72" A3, the only one that turns).</summary>
        public static string SerialString
        {
            get { return Environment.GetEnvironmentVariable("SC_CAMERA_SERIAL") ?? "SC_50C_1004_2317"; }
        }

        const int ConnectDelayMs = 800;   // like a USB camera, it connects a while after InitCameraExt
        static SC_MVCam1 active;

        readonly object gate = new object();
        readonly SynchronizationContext ui;
        readonly System.Windows.Forms.Timer ticker = new System.Windows.Forms.Timer { Interval = 200 };
        readonly List<_DSC_MVCam1Events> sinks = new List<_DSC_MVCam1Events>();
        readonly Dictionary<int, int> features = new Dictionary<int, int>();

        DateTime initTime;
        bool initialized, live, paused;
        int connection, frames, objects, lastSerial, lastFirmware;
        string serialString = "", lastSerialString = "";
        static int laser = 1, led = 1;   // the device's laser and lamp stay as they are for the next program that opens it
        int colorMode = 1, dpi = 300, filter, brightness = 65536, contrast = 20, autoCrop, whiteBalance = 2;
        int orientation, compression = 7, bookmode, cutoff = 50, shutter = 100, sensibility = 5, animationTime, animationDirection;
        int[] pauseObject = new int[3];
        Rectangle region = Rectangle.FromLTRB(50, 50, 950, 950), selection;

        public SC_MVCam1()
        {
            ui = SynchronizationContext.Current as WindowsFormsSynchronizationContext ?? new WindowsFormsSynchronizationContext();
            ticker.Tick += delegate { Tick(); };
            Dock = DockStyle.Fill;
            DoubleBuffered = true;
            SetStyle(ControlStyles.ResizeRedraw, true);   // the picture is scaled to the control's size
        }

        /// <summary>What the live view of the running camera shows now (a new bitmap, 1832 pixels wide unless turned),
        /// or null while no camera streams.</summary>
        public static Bitmap CurrentPicture()
        {
            SC_MVCam1 cam = active;
            return cam != null && cam.live ? cam.LivePicture() : null;
        }

        void Raise(Action<_DSC_MVCam1Events> call)
        {
            ui.Post(delegate { foreach (_DSC_MVCam1Events s in sinks.ToArray()) if (s != null) call(s); }, null);
        }

        /// <summary>The camera connects a while after InitCameraExt, on its own time like a device (a caller that
        /// polls sees it without pumping messages); the events about it come through the UI thread.</summary>
        bool Connected()
        {
            if (connection != 3 && initialized && (DateTime.Now - initTime).TotalMilliseconds >= ConnectDelayMs)
            {
                int old = connection;
                connection = 3; lastSerial = SerialNumber; lastFirmware = Firmware; lastSerialString = serialString = SerialString;
                Raise(s => s.CamOpen());
                Raise(s => s.ConnectionStatusChanged(old, 3));
            }
            return connection == 3;
        }

        void Tick()
        {
            Connected();
            if (LookForDocument())
            {
                int n = ++objects;
                Raise(s => s.NewObjectDetected(2, n, 1, 4));
            }
            // the drawn test page shows the frame counter and the time; a document is redrawn where it or the view changes
            if (live && !paused) { frames++; if (document == null) Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(Color.FromArgb(Feature(4000, BackColor.R), Feature(4001, BackColor.G), Feature(4002, BackColor.B)));
            if (!live) return;
            using (Bitmap view = ViewPicture(ClientSize))
                e.Graphics.DrawImage(view, (ClientSize.Width - view.Width) / 2, (ClientSize.Height - view.Height) / 2, view.Width, view.Height);
        }

        int Feature(int index, int otherwise)
        {
            int v;
            return features.TryGetValue(index, out v) ? v : otherwise;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { ticker.Dispose(); if (active == this) active = null; }
            base.Dispose(disposing);
        }

        #region lifecycle and stream
        public void InitCameraExt(ref string LicenceName, ref string LicenceNumber) { InitCamera(); }

        public int InitCamera()
        {
            initTime = DateTime.Now; initialized = true; active = this;
            LookForDocument();   // the document lying there at the start is no new object
            ticker.Start();
            Raise(s => s.Initialized());
            return 0;
        }

        public void ExitControl()
        {
            ticker.Stop();
            if (live) { live = false; Raise(s => s.LiveStreamOff()); }
            connection = 0; initialized = false;
            if (active == this) active = null;
            Raise(s => s.CamClosed());
            Invalidate();
        }

        public void StartLive()
        {
            if (!initialized) return;
            live = true; paused = false;
            Raise(s => s.LiveStreamOn());
            Invalidate();
        }

        public void StopLive()
        {
            if (!live) return;
            live = false;
            Raise(s => s.LiveStreamOff());
            Invalidate();
        }

        public void PauseStream() { paused = true; }
        public void ProceedStream() { paused = false; }
        public void PerformReset() { selection = Rectangle.Empty; bookmode = 0; paused = false; frames = 0; }
        #endregion

        #region identity and status
        public int GetConnectionStatus() { Connected(); return connection; }
        public int GetStatus() { return GetConnectionStatus(); }
        public int GetAutoBrightnessSteadyState() { return Connected() ? 1 : 0; }
        public int RegisterUserLicence(ref string UserLicence) { return -1; }   // a user licence is never valid here

        public void GetCameraDetails(ref int P_ID, ref int Firmware, ref int Serialnumber)
        {
            bool on = Connected();
            P_ID = on ? SC_MVCam1.P_ID : 0;
            Firmware = on ? SC_MVCam1.Firmware : 0;
            Serialnumber = on ? SerialNumber : 0;
        }

        public int GetSerialNumberString(ref object pvSerialNumberString) { pvSerialNumberString = GetSerialNumber(); return 0; }
        public string GetSerialNumber() { return Connected() ? serialString : ""; }
        public int GetSerialNum() { return Connected() ? SerialNumber : 0; }
        public int GetLastConnectedSerialNumber() { return lastSerial; }
        public int GetLastConnectedFirmware() { return lastFirmware; }
        public string GetLastConnectedSerialNumberString() { return lastSerialString; }
        public void GetFastModeStatus(ref int iFastModeStatus) { iFastModeStatus = Feature(10, 0); }   // special feature 10: fast mode

        public void GetServiceStatus(ref int nInstances, ref int ConnectionStatus, ref int ButtonStatus, ref int StreamRunning, ref int FrameCounter, ref int BadFrameCounter)
        {
            nInstances = initialized ? 1 : 0; ConnectionStatus = GetConnectionStatus(); ButtonStatus = 0;
            StreamRunning = live && !paused ? 1 : 0; FrameCounter = frames; BadFrameCounter = 0;
        }
        #endregion

        #region settings
        public void SetColorMode(int colormode) { colorMode = colormode; Invalidate(); }
        public int SetSaveColorMode(int SaveColorMode) { if (SaveColorMode >= 1 && SaveColorMode <= 3) { colorMode = SaveColorMode; Invalidate(); } return 0; }
        public int SetSaveDPI(int SaveDPI) { if (SaveDPI > 0) dpi = SaveDPI; return 0; }

        /// <summary>Low four bits: compression (JPEG quality 100 - 5 x compression); bit 64: text filter, unless bit 32 is set.</summary>
        public int SetSaveAddParam(int SetSaveAddParam)
        {
            compression = SetSaveAddParam & 15;
            if ((SetSaveAddParam & 32) == 0) filter = (SetSaveAddParam & 64) != 0 ? 2 : 0;
            return 0;
        }

        public void SetBrightness(int value) { brightness = value; }
        public int GetBrightness() { return brightness == 65536 ? AutoBrightness() : brightness; }
        public void SetContrast(int value) { contrast = value; }
        public int GetContrast() { return contrast; }
        public void LaserSwitch(int state) { laser = state; }
        public void LEDSwitch(int state) { led = state; }
        public int GetLaserStatus() { return laser; }
        public int GetLEDStatus() { return led; }
        public int GetShutterWidth() { return shutter; }
        public void SetShutterWidth(short value) { shutter = value; }
        public void SetAnimation(int AnimationTime, int AnimationDirection) { animationTime = AnimationTime; animationDirection = AnimationDirection; }
        public void SetAutoDetection(int status) { autoCrop = status; }
        public int GetAutoDetection() { return autoCrop; }
        public int SetAutoDetectionPauseObj(int width, int height, int tolerance) { pauseObject = new[] { width, height, tolerance }; return 0; }
        public void SetAutoDetectionSensibility(int RepeatingFrames) { sensibility = RepeatingFrames; }
        public int GetAutoDetectionSensibility() { return sensibility; }
        public void SetLensZoom(int value) { features[22] = value; }
        public void SetLightProfile(int iLightProfile) { features[42] = iLightProfile; }

        /// <summary>Indices 4000-4002 are the red, green and blue of the colour around the live picture.</summary>
        public void SetSpecialFeatures(int Index, int value)
        {
            int old;
            bool changed = !features.TryGetValue(Index, out old) || old != value;   // 005 sets the same colour every 500 ms
            features[Index] = value;
            if (changed && Index >= 4000 && Index <= 4002) Invalidate();
        }

        /// <summary>Selection in live-picture pixels; all zero means none.</summary>
        public int SetSelection(int Left, int Right, int Top, int Bottom) { selection = Rectangle.FromLTRB(Left, Top, Right, Bottom); return 0; }

        public int GetSelection(int Index, ref int Left, ref int Right, ref int Top, ref int Bottom)
        {
            Left = selection.Left; Right = selection.Right; Top = selection.Top; Bottom = selection.Bottom;
            return 0;
        }

        /// <summary>-1 leaves a value as it is. Type 0: colour mode, resolution (x 100 dpi), filter, brightness, laser,
        /// light, auto-crop, white balance; 1: orientation, contrast, compression; 2: book mode on/off, then its region
        /// (left, top, right, bottom in 1/1000 of the picture) and cut-off.</summary>
        public void SetInternalState(int iType, int iVal1, int iVal2, int iVal3, int iVal4, int iVal5, int iVal6, int iVal7, int iVal8, ref int iRetVal1, ref int iRetVal2)
        {
            if (iType == 0)
            {
                Keep(ref colorMode, iVal1); Keep(ref dpi, iVal2 < 0 ? -1 : iVal2 * 100); Keep(ref filter, iVal3); Keep(ref brightness, iVal4);
                Keep(ref laser, iVal5); Keep(ref led, iVal6); Keep(ref autoCrop, iVal7); Keep(ref whiteBalance, iVal8);
            }
            else if (iType == 1) { Keep(ref orientation, iVal1); Keep(ref contrast, iVal2); Keep(ref compression, iVal3); }
            else if (iType == 2)
            {
                bookmode = iVal1;
                if (iVal1 == 1) { region = Rectangle.FromLTRB(iVal2, iVal3, iVal4, iVal5); cutoff = iVal6; }
            }
            iRetVal1 = 0; iRetVal2 = 0;
            Invalidate();
        }

        static void Keep(ref int field, int value) { if (value != -1) field = value; }

        /// <summary>Type 0: colour mode, resolution code, filter, auto-crop, brightness, contrast, laser, light; 1: live
        /// width, height, dpi, colour mode, orientation, contrast, compression, white balance; 2: book mode, cut-off,
        /// region left, top, right, bottom; 4: capture width, height, dpi, colour mode, orientation, compression,
        /// auto-crop, book mode. The strings are serial and firmware, the doubles brightness and contrast.</summary>
        public void GetInternalState(int iQueryType, ref int iRetVal1, ref int iRetVal2, ref int iRetVal3, ref int iRetVal4, ref int iRetVal5, ref int iRetVal6, ref int iRetVal7, ref int iRetVal8, ref string strRetVal1, ref string strRetVal2, ref double dRetVal1, ref double dRetVal2)
        {
            int[] v;
            if (iQueryType == 0) v = new[] { colorMode, dpi / 100, filter, autoCrop, GetBrightness(), contrast, laser, led };
            else if (iQueryType == 1) { Size s = Size.Round(TurnedSize(LivePpi())); v = new[] { s.Width, s.Height, dpi, colorMode, orientation, contrast, compression, whiteBalance }; }
            else if (iQueryType == 2) v = new[] { bookmode, cutoff, region.Left, region.Top, region.Right, region.Bottom, 0, 0 };
            else if (iQueryType == 4) { Size s = CaptureSize(); v = new[] { s.Width, s.Height, dpi, colorMode, orientation, compression, autoCrop, bookmode }; }
            else return;
            iRetVal1 = v[0]; iRetVal2 = v[1]; iRetVal3 = v[2]; iRetVal4 = v[3]; iRetVal5 = v[4]; iRetVal6 = v[5]; iRetVal7 = v[6]; iRetVal8 = v[7];
            strRetVal1 = GetSerialNumber(); strRetVal2 = Connected() ? Firmware.ToString() : "";
            dRetVal1 = GetBrightness(); dRetVal2 = contrast;
        }

        public void GetAutoSelection2(ref int status, ref double Angle, ref int p1x, ref int p1y, ref int p2x, ref int p2y, ref int p3x, ref int p3y, ref int p4x, ref int p4y)
        {
            RectangleF c = ContentInches();
            float k = LivePpi();
            Rectangle r = Rectangle.Round(new RectangleF(c.X * k, c.Y * k, c.Width * k, c.Height * k));
            status = Connected() ? 1 : 0; Angle = 0;
            p1x = r.Left; p1y = r.Top; p2x = r.Right; p2y = r.Top; p3x = r.Right; p3y = r.Bottom; p4x = r.Left; p4y = r.Bottom;
        }

        public int GetPreScanImage(int iType, ref int iWidth, ref int iHeight) { Size s = CaptureSize(); iWidth = s.Width; iHeight = s.Height; return 0; }
        public int GetImageWidth() { return (int)TurnedSize(LivePpi()).Width; }
        public int GetImageHeight() { return (int)TurnedSize(LivePpi()).Height; }
        public void SetImageWidth(int nNewValue) { throw new NotImplementedException(); }
        public void SetImageHeight(int nNewValue) { throw new NotImplementedException(); }
        public void EnableAutoLaser(int autoLED) { throw new NotImplementedException(); }
        public int CalibrateCam() { throw new NotImplementedException(); }
        public int GetCalibrateAssistStatus() { throw new NotImplementedException(); }
        public void SetMemoryBitmap(ref int ptrMemBitmap) { throw new NotImplementedException(); }
        public void GetAutoSelection(ref int status, ref double Angle, ref int FourPoints) { throw new NotImplementedException(); }
        #endregion

        #region capture
        public int GetLastFrame(ref string FileName) { return GetLastFrameExt2(FileName, 1); }
        public int GetLastFrameExt(ref string FileName, int AddParam) { return GetLastFrameExt2(FileName, AddParam); }
        public void pubFireNotifyImageReady(ref string FileName) { string f = FileName; Raise(s => s.NotifyImageReady(ref f)); }

        /// <summary>Writes the picture to strFilename (book mode: also name_left / name_right) and returns 0, then
        /// raises SinglePageReady for each page and NotifyImageReady. AddParam 0/3 (asynchronous) and 1/4 (synchronous,
        /// 3/4 with sound) all write before returning; there is no sound here.</summary>
        public int GetLastFrameExt2(string strFilename, int AddParam)
        {
            if (!Connected()) return -1;   // no camera connected
            int pages = bookmode == 1 ? 2 : 1;
            try { WritePicture(strFilename); }
            catch (Exception) { return -2; }  // the file could not be written
            for (int i = 0; i < pages; i++) { int page = i; Raise(s => s.SinglePageReady(page)); }
            string file = strFilename;
            Raise(s => s.NotifyImageReady(ref file));
            return 0;
        }
        #endregion

        #region connection point
        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (riid != typeof(_DSC_MVCam1Events).GUID) throw new COMException("no such connection point", unchecked((int)0x80040200));
            ppCP = this;
        }

        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
        void IConnectionPoint.GetConnectionInterface(out Guid pIID) { pIID = typeof(_DSC_MVCam1Events).GUID; }
        void IConnectionPoint.GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { ppCPC = this; }
        void IConnectionPoint.Advise(object pUnkSink, out int pdwCookie) { sinks.Add((_DSC_MVCam1Events)pUnkSink); pdwCookie = sinks.Count; }
        void IConnectionPoint.Unadvise(int dwCookie) { sinks[dwCookie - 1] = null; }
        void IConnectionPoint.EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }
        #endregion
    }
}
