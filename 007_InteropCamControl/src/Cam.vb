' Wraps the CamControl1 member in a COM-visible Windows Forms UserControl so an ActiveX host can
' drive it. Almost every public method forwards straight to CamControl1, and its events are
' re-raised here under the same names, so a host sees one flat COM interface and one event source.
' The rest of the class handles ActiveX focus, validation and teardown messages, and maps .NET
' colors to OLE colors. Scan state is shared between GetLastFrameExt and GetImageBase64: a call
' with AddParam 1 remembers the saved file, and the next GetImageBase64 returns that file as
' Base64 once and deletes it. InitCameraExt clears this state.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.ComponentModel
Imports sceye_menucam2

<ComClass("26af0aa7-aa66-484a-8cba-e4a1e58dbaea", "de547908-38c9-4a9e-86c5-00c44dd1a0af", "26aaffbf-e4f1-4ae3-8238-9ca6be1325d7")> _
Public Partial Class Cam
	Inherits UserControl

#Region "COM Registration"

	' These  routines perform the additional COM registration needed by 
	' UserControls  

	Public Const ClassId As String = "26af0aa7-aa66-484a-8cba-e4a1e58dbaea"
	''' <summary>
	''' These constants repeat the three GUIDs given to ComClass, in the same order: class,
	''' interface, events. Changing one without the other leaves the class with two different
	''' identities.
	''' </summary>
	Public Const InterfaceId As String = "de547908-38c9-4a9e-86c5-00c44dd1a0af"
	Public Const EventsId As String = "26aaffbf-e4f1-4ae3-8238-9ca6be1325d7"

	''' <summary>
	''' The runtime calls this when the assembly is registered for COM, passing the type being
	''' registered. EditorBrowsable Never hides it from IntelliSense.
	''' </summary>
	<System.Runtime.InteropServices.ComRegisterFunction()> _
	 <EditorBrowsable(EditorBrowsableState.Never)> _
	 Private Shared Sub Register(ByVal t As Type)
		ComRegistration.RegisterControl(t)
	End Sub

	''' <summary>
	''' This is the counterpart of Register, run when the assembly is unregistered for COM.
	''' </summary>
	<System.Runtime.InteropServices.ComUnregisterFunction()> _
	 <EditorBrowsable(EditorBrowsableState.Never)> _
	 Private Shared Sub Unregister(ByVal t As Type)
		ComRegistration.UnregisterControl(t)

	End Sub

#End Region


#Region "Events to Raise"

	''' <summary>
	''' Shadows hides Control.Click so COM clients see a Click event with no arguments.
	''' InteropUserControl_Click turns the .NET event into this one.
	''' </summary>
	Public Shadows Event Click()
	Public Event DblClick()
	''' <summary>
	''' The argument is ByRef, so a value written by a client handler flows back through
	''' CamControl1_GetSettings to whoever raised the inner event.
	''' </summary>
	Public Event GetSettings(ByRef iSettingsBitArray As Long)
	Public Event SettingsSelected(ByVal iSelectedSetting As Integer)
	Public Event SettingsSelected2(ByVal iColormode As Integer, ByVal iResolution As Integer, ByVal iFilter As Integer, ByVal iLaser As Integer, ByVal iLight As Integer, ByVal iAutoCrop As Integer, ByVal iOrientation As Integer, ByVal iWhiteBalance As Integer, ByVal iContrast As Integer, ByVal iBrightness As Integer, ByVal iPlaySnapshotWav As Integer, ByVal iCompression As Integer)
	Public Event NewObjectDetected(ByVal status As Integer, ByVal ObjCounter As Integer, ByVal AutoBrightnessSteadyState As Integer, ByVal NumValidCorners As Integer)
	Public Event NotifyImageReady(ByVal filename As String)
	''' <summary>
	''' Both pImg and handled are ByRef, so a client can set handled and CamControl1 sees the change
	''' after the forwarding handler returns.
	''' </summary>
	Public Event NotifyImageReadyOnMemory(ByRef pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByRef handled As Boolean)
	Public Event ReRegisterUserLicence(ByVal status As Integer)
	Public Event CamClosed()
	Public Event CamOpen()
	Public Event CamError()
	Public Event ConnectionStatusChanged(ByVal OldStatus As Long, ByVal NewStatus As Long)
	Public Event Initialized()
	Public Event LiveStreamOff()
	Public Event LiveStreamOn()


#End Region

	''' <summary>
	''' InitializeComponent has to run first, because the handlers below use CamControl1.
	''' OnCreateControl is then called directly from the constructor.
	''' </summary>
	Public Sub New()
		InitializeComponent()
		OnCreateControl()
	End Sub

#Region "Property Implementations"

	''' <summary>
	''' Visible and Enabled shadow the base properties only to put them on the COM interface. Both
	''' pass straight through to MyBase.
	''' </summary>
	Public Shadows Property Visible() As Boolean
		Get
			Return MyBase.Visible
		End Get
		Set(ByVal value As Boolean)
			MyBase.Visible = value
		End Set
	End Property

	Public Shadows Property Enabled() As Boolean
		Get
			Return MyBase.Enabled
		End Get
		Set(ByVal value As Boolean)
			MyBase.Enabled = value
		End Set
	End Property

	''' <summary>
	''' COM clients see colors as OLE color integers. The getter and setter convert each way with
	''' ActiveXControlHelpers, and the underlying storage stays the base ForeColor.
	''' </summary>
	Public Shadows Property ForegroundColor() As Integer
		Get
			Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
		End Get
		Set(ByVal value As Integer)
			MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
		End Set
	End Property

	Public Shadows Property BackgroundColor() As Integer
		Get
			Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
		End Get
		Set(ByVal value As Integer)
			MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
		End Set
	End Property

	''' <summary>
	''' The getter always returns Nothing. The setter shows a message for any non-null image and
	''' always clears the base image, so the control never keeps a background image.
	''' </summary>
	Public Overrides Property BackgroundImage() As System.Drawing.Image
		Get
			Return Nothing
		End Get
		Set(ByVal value As System.Drawing.Image)
			If (value IsNot Nothing) Then
				MsgBox("Setting the background image of an Interop UserControl is not supported, " & _
					   "please use a PictureBox instead.", MsgBoxStyle.Information)
			End If
			MyBase.BackgroundImage = Nothing
		End Set
	End Property

#End Region

#Region "Property Implementation Helpers"

	''' <summary>
	''' This only calls the base class. It is the repaint used after initialization, connection
	''' changes, image notifications and Load.
	''' </summary>
	Public Overrides Sub Refresh()
		MyBase.Refresh()
	End Sub

	' BackgroundImage is not supported, usually you would use a PictureBox instead
	
#End Region


#Region "Focus Handling"

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    ''' <summary>
    ''' The .NET DoubleClick is turned into the COM DblClick event, which has no arguments.
    ''' </summary>
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' When the control loses focus, the work is handed to ActiveXControlHelpers.HandleFocus.
    ''' </summary>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
		ActiveXControlHelpers.HandleFocus(Me)
	End Sub

	''' <summary>
	''' Every child control added here gets ValidationHandler attached through the helper. This lets
	''' focus leaving a child trigger Leave and validation for the whole user control.
	''' </summary>
	Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, _
		 ByVal e As ControlEventArgs) Handles Me.ControlAdded

		ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

	End Sub

	''' <summary>
	''' If focus is still somewhere inside the control, nothing happens. Otherwise Leave is raised,
	''' and if CausesValidation is set, Validating follows. If a Validating handler cancels and
	''' there is an active child, focus goes back to that child and Validated is skipped; in every
	''' other case Validated is raised.
	''' </summary>
	Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
		If ContainsFocus Then
			Exit Sub
		End If
		MyBase.OnLeave(e)
		If Me.CausesValidation Then
			Dim cea As New System.ComponentModel.CancelEventArgs
			MyBase.OnValidating(cea)
			If cea.Cancel AndAlso ActiveControl IsNot Nothing Then
				ActiveControl.Focus()
			Else
				MyBase.OnValidated(e)
			End If
		End If
	End Sub

	''' <summary>
	''' WM_SETFOCUS raises Enter. WM_PARENTNOTIFY for a left or right button press in a child raises
	''' Enter only if focus is not already inside. WM_DESTROY disposes the control. Every message,
	''' handled or not, still goes on to the base WndProc at the end.
	''' </summary>
	<System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		Const WM_DESTROY As Integer = &H2
		Const WM_SETFOCUS As Integer = &H7
		Const WM_PARENTNOTIFY As Integer = &H210
		Const WM_LBUTTONDOWN As Integer = &H201
		Const WM_RBUTTONDOWN As Integer = &H204

		If m.Msg = WM_SETFOCUS Then
			OnEnter(New EventArgs)
		ElseIf m.Msg = WM_PARENTNOTIFY Then
			' The press is identified by comparing the whole WParam value with the button-down
			' message IDs.
			If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
				If Not ContainsFocus Then
					OnEnter(New EventArgs)
				End If
			End If
		ElseIf m.Msg = WM_DESTROY Then
			' This guard keeps Dispose from running again on a control that is already disposed or
			' in the middle of disposing.
			If Not IsDisposed AndAlso Not Disposing Then
				Dispose()
			End If
		End If
		MyBase.WndProc(m)

	End Sub

#End Region


#Region "Method Maps"

	''' <summary>
	''' After the licence call, the scan state is cleared. Until the next successful GetLastFrameExt
	''' with AddParam 1, GetImageBase64 returns an empty string.
	''' </summary>
	Public Sub InitCameraExt(ByVal strLicenceName As String, ByVal strLicenceNumber As String)
        CamControl1.InitCameraExt(strLicenceName, strLicenceNumber)
        m_strScannedFilename = ""
        m_bNewScan = False
		Me.Refresh()
	End Sub

	Public Sub ExitControl()
		CamControl1.ExitControl()
	End Sub

	Public Function GetFrameAsync(ByVal strFilename As String) As Integer
		Return CamControl1.GetFrameAsync(strFilename)
	End Function

	Public Function GetFrameSync(ByVal strFilename As String) As Long
		Return CamControl1.GetFrameSync(strFilename)
	End Function

	Public Function GetBrightness() As Integer
		Return CamControl1.GetBrightness()
	End Function

	''' <summary>
	''' The return code from CamControl1 is passed back unchanged. The scan is only remembered when
	''' AddParam is 1 and the file exists after the call. For example, a call with AddParam 0, or
	''' one that produced no file, leaves any earlier pending scan and its flag untouched.
	''' </summary>
	Public Function GetLastFrameExt(ByVal strFilename As String, ByVal AddParam As Long) As Integer
        Dim ret As Integer
        ret = CamControl1.GetLastFrameExt(strFilename, AddParam)
        If (AddParam = 1) AndAlso File.Exists(strFilename) Then
            m_strScannedFilename = strFilename
            m_bNewScan = True
        End If
        Return ret
    End Function

	''' <summary>
	''' The four ByRef bounds are filled in by CamControl1 for the selection at index.
	''' </summary>
	Public Function GetSelection(ByVal index As Integer, ByRef left As Integer, ByRef right As Integer, ByRef top As Integer, ByRef bottom As Integer) As Long
		Return CamControl1.GetSelection(index, left, right, top, bottom)
	End Function

	Public Function GetSerialNum() As Integer
		Return CamControl1.GetSerialNum()
	End Function

	''' <summary>
	''' All six counters are ByRef outputs and are written directly by CamControl1.
	''' </summary>
	Public Sub GetServiceStatus(ByRef nInstances As Integer, ByRef ConnectionStatus As Integer, ByRef ButtonStatus As Integer, ByRef StreamRunning As Integer, ByRef FrameCounter As Integer, ByRef BadFrameCounter As Integer)
		CamControl1.GetServiceStatus(nInstances, ConnectionStatus, ButtonStatus, StreamRunning, FrameCounter, BadFrameCounter)
	End Sub

	Public Function GetShutterWidth() As Integer
		Return CamControl1.GetShutterWidth()
	End Function

	Public Function GetStatus() As Integer
		Return CamControl1.GetStatus()
	End Function

	Public Sub LaserSwitch(ByVal state As Integer)
		CamControl1.LaserSwitch(state)
	End Sub

	Public Sub LightSwitch(ByVal state As Integer)
		CamControl1.LightSwitch(state)
	End Sub

	Public Sub PauseStream()
		CamControl1.PauseStream()
	End Sub

	Public Sub PerformReset()
		CamControl1.PerformReset()
	End Sub

	Public Sub ProceedStream()
		CamControl1.ProceedStream()
	End Sub

	Public Function RegisterUserLicence(ByVal strUserLicence As String) As Integer
		Return CamControl1.RegisterUserLicence(strUserLicence)
	End Function

	Public Sub SetAnimation(ByVal AnimationTime As Integer, ByVal AnimationDirection As Integer)
		CamControl1.SetAnimation(AnimationTime, AnimationDirection)
	End Sub

	Public Sub SetAutoDetection(ByVal status As Integer)
		CamControl1.SetAutoDetection(status)
	End Sub

	Public Sub SetAutoDetectionPauseObj(ByVal width As Integer, ByVal height As Integer, ByVal tolerance As Integer)
		CamControl1.SetAutoDetectionPauseObj(width, height, tolerance)
	End Sub

	Public Sub SetBrightness(ByVal brightness As Integer)
		CamControl1.SetBrightness(brightness)
	End Sub

    Public Function GetAutobrightnessSteadyState() As Integer
        Return CamControl1.GetAutobrightnessSteadyState()
    End Function

    Public Sub SetBrightnessDelta(ByVal iDelta As Integer)
        CamControl1.SetBrightnessDelta(iDelta)
    End Sub

	Public Sub SetColorMode(ByVal colormode As Integer)
		CamControl1.SetColorMode(colormode)
	End Sub

	Public Sub SetContrast(ByVal Value As Integer)
		CamControl1.SetContrast(Value)
	End Sub

	Public Sub SetLensZoom(ByVal Value As Integer)
		CamControl1.SetLensZoom(Value)
	End Sub

	Public Sub SetLightProfile(ByVal iLightProfile As Integer)
	End Sub

	Public Function SetSaveAddParam(ByVal iSetSaveAddParam As Integer) As Integer
		Return CamControl1.SetSaveAddParam(iSetSaveAddParam)
	End Function

	Public Function SetSaveColorMode(ByVal iSaveColorMode As Integer) As Integer
		Return CamControl1.SetSaveColorMode(iSaveColorMode)
	End Function

	Public Function SetSaveDPI(ByVal iSaveDPI As Integer) As Integer
		Return CamControl1.SetSaveDPI(iSaveDPI)
	End Function

	Public Sub SetSpecialFeatures(ByVal index As Long, ByVal Value As Long)
		CamControl1.SetSpecialFeatures(index, Value)
	End Sub

	Public Sub StartLive()
		CamControl1.StartLive()
	End Sub

	Public Sub StopLive()
		CamControl1.StopLive()
	End Sub

	Public Sub GetCameraDetails(ByRef P_ID As Integer, ByRef firmware As Integer, ByRef serialnumber As Integer)
		CamControl1.GetCameraDetails(P_ID, firmware, serialnumber)
	End Sub

	Public Function SetSelection(ByVal left As Short, ByVal right As Short, ByVal top As Short, ByVal bottom As Short) As Integer
		Return CamControl1.SetSelection(left, right, top, bottom)
	End Function

	Public Sub SetShutterWidth(ByVal iValue As Short)
		CamControl1.SetShutterWidth(iValue)
	End Sub

    Public Sub SetAutoDetectionSensibility(ByVal iSensibility As Integer)
        CamControl1.SetAutoDetectionSensibility(iSensibility)
    End Sub

    Public Function GetAutoDetectionSensibility() As Integer
        Return CamControl1.GetAutoDetectionSensibility()
    End Function

	Public Sub SetAppName(ByVal strAppName As String)
		CamControl1.SetAppName(strAppName)
	End Sub

	Public Function GetLaserStatus() As Integer
		Return CamControl1.GetLaserStatus()
	End Function

	Public Function GetLEDStatus() As Integer
		Return CamControl1.GetLEDStatus()
	End Function

	Public Sub LEDSwitch(ByVal status As Integer)
		CamControl1.LEDSwitch(status)
	End Sub

	Public Sub SetMenuFontSize(ByVal iFontSize As Integer)
		CamControl1.SetMenuFontSize(iFontSize)
	End Sub

	Public Function GetSerialNumberString() As String
		Return CamControl1.GetSerialNumberString()
	End Function

	Public Function GetLastConnectedSerialNumber() As Integer
		Return CamControl1.GetLastConnectedSerialNumber()
	End Function

	Public Function GetLastConnectedFirmware() As Integer
		Return CamControl1.GetLastConnectedFirmware()
	End Function

	Public Function GetLastConnectedSerialNumberString() As String
		Return CamControl1.GetLastConnectedSerialNumberString()
	End Function

	Public Function GetAutoDetection() As Integer
		Return CamControl1.GetAutoDetection()
	End Function

	Public Sub ShowMenu(ByVal bEnabled As Boolean, ByVal strAppName As String)
		CamControl1.ShowMenu(bEnabled, strAppName)
	End Sub

	Public Sub ShowContrastSlider(ByVal bEnabled As Boolean)
		CamControl1.ShowContrastSlider(bEnabled)
	End Sub

	Public Sub ShowBrightnessSlider(ByVal bEnabled As Boolean)
		CamControl1.ShowBrightnessSlider(bEnabled)
	End Sub

	''' <summary>
	''' Before the status is read, the message queue is pumped twice with a 50 ms sleep after each
	''' pump. This takes at least 100 ms and lets queued window messages be processed first. Event
	''' handlers, including this control's own forwarded events, can therefore run re-entrantly
	''' during this call.
	''' </summary>
	Public Function GetConnectionStatus() As Integer
		Application.DoEvents()
		System.Threading.Thread.Sleep(50)
		Application.DoEvents()
		System.Threading.Thread.Sleep(50)
		Return CamControl1.GetConnectionStatus()
	End Function

	Public Sub ReloadLanguage()
		CamControl1.ReloadLanguage()
	End Sub

	Public Sub SetInfoText(ByVal strInfoMessage As String)
		CamControl1.SetInfoText(strInfoMessage)
	End Sub

	Public Sub AddToDisabledMenuItemList(ByVal strItemName As String)
		CamControl1.AddToDisabledMenuItemList(strItemName)
	End Sub

	Private Sub CamControl1_CamClosed() Handles CamControl1.CamClosed
		RaiseEvent CamClosed()
	End Sub

	Private Sub CamControl1_CamError() Handles CamControl1.CamError
		RaiseEvent CamError()
	End Sub

	Private Sub CamControl1_CamOpen() Handles CamControl1.CamOpen
		RaiseEvent CamOpen()
	End Sub

	''' <summary>
	''' The control repaints before the event is raised, so client handlers run after the repaint.
	''' </summary>
	Private Sub CamControl1_ConnectionStatusChanged(ByVal OldStatus As Long, ByVal NewStatus As Long) Handles CamControl1.ConnectionStatusChanged
		Me.Refresh()
		RaiseEvent ConnectionStatusChanged(OldStatus, NewStatus)
	End Sub

	''' <summary>
	''' Because the parameter is ByRef on both sides, whatever a client handler stores is what
	''' CamControl1 gets back.
	''' </summary>
	Private Sub CamControl1_GetSettings(ByRef iSettingsBitArray As Long) Handles CamControl1.GetSettings
		RaiseEvent GetSettings(iSettingsBitArray)
	End Sub

	Private Sub CamControl1_Initialized() Handles CamControl1.Initialized
		RaiseEvent Initialized()
	End Sub

	Private Sub CamControl1_LiveStreamOff() Handles CamControl1.LiveStreamOff
		RaiseEvent LiveStreamOff()
	End Sub

	Private Sub CamControl1_LiveStreamOn() Handles CamControl1.LiveStreamOn
		RaiseEvent LiveStreamOn()
	End Sub

    Private Sub CamControl1_NewObjectDetected(ByVal status As Integer, ByVal ObjCounter As Integer, ByVal AutoBrightnessSteadyState As Integer, ByVal NumValidCorners As Integer) Handles CamControl1.NewObjectDetected
        RaiseEvent NewObjectDetected(status, ObjCounter, AutoBrightnessSteadyState, NumValidCorners)
    End Sub

    ''' <summary>
    ''' Here client handlers run first and the control repaints afterwards. This order differs from
    ''' ConnectionStatusChanged.
    ''' </summary>
    Private Sub CamControl1_NotifyImageReady(ByVal filename As String) Handles CamControl1.NotifyImageReady
        RaiseEvent NotifyImageReady(filename)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The handled flag set by a client goes back to CamControl1 through the ByRef parameter, and
    ''' only then does the control repaint.
    ''' </summary>
    Private Sub CamControl1_NotifyImageReadyOnMemory(ByRef pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByRef handled As Boolean) Handles CamControl1.NotifyImageReadyOnMemory
        RaiseEvent NotifyImageReadyOnMemory(pImg, width, height, bitperpixel, handled)
        Me.Refresh()
    End Sub

	Private Sub CamControl1_ReRegisterUserLicence(ByVal status As Integer) Handles CamControl1.ReRegisterUserLicence
		RaiseEvent ReRegisterUserLicence(status)
	End Sub

	Private Sub CamControl1_SettingsSelected(ByVal iSelectedSetting As Integer) Handles CamControl1.SettingsSelected
		RaiseEvent SettingsSelected(iSelectedSetting)
	End Sub

    Private Sub CamControl1_SettingsSelected2(ByVal iColormode As Integer, ByVal iResolution As Integer, ByVal iFilter As Integer, ByVal iLaser As Integer, ByVal iLight As Integer, ByVal iAutoCrop As Integer, ByVal iOrientation As Integer, ByVal iWhiteBalance As Integer, ByVal iContrast As Integer, ByVal iBrightness As Integer, ByVal iPlaySnapshotWav As Integer, ByVal iCompression As Integer) Handles CamControl1.SettingsSelected2
        RaiseEvent SettingsSelected2(iColormode, iResolution, iFilter, iLaser, iLight, iAutoCrop, iOrientation, iWhiteBalance, iContrast, iBrightness, iPlaySnapshotWav, iCompression)
    End Sub

	Public Function GetArmStatus() As Object
		Return CamControl1.GetArmStatus
	End Function

	''' <summary>
	''' The outputs are staged in locals preset to -1, an empty string and 0, and then copied out.
	''' CamControl1 never sees the caller's incoming values. Every ByRef argument is overwritten,
	''' and any output the inner call does not set comes back as its preset, for example iRetVal8 =
	''' -1.
	''' </summary>
	Public Sub GetInternalState(ByVal iQueryType As Integer, ByRef iRetVal1 As Integer, ByRef iRetVal2 As Integer, ByRef iRetVal3 As Integer, ByRef iRetVal4 As Integer, ByRef iRetVal5 As Integer, ByRef iRetVal6 As Integer, ByRef iRetVal7 As Integer, ByRef iRetVal8 As Integer, ByRef strRetVal1 As String, ByRef strRetval2 As String, ByRef dRetVal1 As Double, ByRef dRetVal2 As Double)
		Dim iTempRetVal1 As Integer = -1
		Dim iTempRetVal2 As Integer = -1
		Dim iTempRetVal3 As Integer = -1
		Dim iTempRetVal4 As Integer = -1
		Dim iTempRetVal5 As Integer = -1
		Dim iTempRetVal6 As Integer = -1
		Dim iTempRetVal7 As Integer = -1
		Dim iTempRetVal8 As Integer = -1
		Dim strTempRetVal1 As String = ""
		Dim strTempRetVal2 As String = ""
		Dim dTempRetVal1 As Double = 0
		Dim dTempRetVal2 As Double = 0
		CamControl1.GetInternalState(iQueryType, iTempRetVal1, iTempRetVal2, iTempRetVal3, iTempRetVal4, iTempRetVal5, iTempRetVal6, iTempRetVal7, iTempRetVal8, strTempRetVal1, strTempRetVal2, dTempRetVal1, dTempRetVal2)
		iRetVal1 = iTempRetVal1
		iRetVal2 = iTempRetVal2
		iRetVal3 = iTempRetVal3
		iRetVal4 = iTempRetVal4
		iRetVal5 = iTempRetVal5
		iRetVal6 = iTempRetVal6
		iRetVal7 = iTempRetVal7
		iRetVal8 = iTempRetVal8
		strRetVal1 = strTempRetVal1
		strRetval2 = strTempRetVal2
		dRetVal1 = dTempRetVal1
		dRetVal2 = dTempRetVal2
	End Sub

	Public Sub GetFastModeStatus(ByRef iFastModeStatus As Integer)
		CamControl1.GetFastModeStatus(iFastModeStatus)
	End Sub

	''' <summary>
	''' The status, the angle and the four corner points are all ByRef outputs, filled directly by
	''' CamControl1.
	''' </summary>
	Public Sub GetAutoSelection2(ByRef status As Integer, ByRef angle As Double, ByRef p1x As Integer, ByRef p1y As Integer, ByRef p2x As Integer, ByRef p2y As Integer, ByRef p3x As Integer, ByRef p3y As Integer, ByRef p4x As Integer, ByRef p4y As Integer)
		CamControl1.GetAutoSelection2(status, angle, p1x, p1y, p2x, p2y, p3x, p3y, p4x, p4y)
	End Sub

#End Region

    ''' <summary>
    ''' The control repaints once when it first loads.
    ''' </summary>
    Private Sub Cam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()
    End Sub

    Public Function GetContrast() As Integer
        Return CamControl1.GetContrast
    End Function

    ''' <summary>
    ''' This is the file saved by the last GetLastFrameExt call with AddParam 1. It is cleared by
    ''' InitCameraExt and after GetImageBase64 succeeds.
    ''' </summary>
    Private m_strScannedFilename As String
    ''' <summary>
    ''' This is True between a recorded save and the next GetImageBase64 or InitCameraExt, and makes
    ''' GetImageBase64 a one-shot read.
    ''' </summary>
    Private m_bNewScan As Boolean

    ''' <summary>
    ''' The result is an empty string unless a new scan is pending. The flag is cleared before any
    ''' I/O, so a scan is consumed even if the read, the encoding or the blank check fails. On
    ''' success the whole file comes back as Base64, which is 4 characters for every 3 bytes,
    ''' rounded up. For example, a 4-byte file becomes 8 characters with padding.
    ''' </summary>
    Public Function GetImageBase64() As String
        Dim strResult As String
        strResult = ""
        If m_bNewScan Then
            m_bNewScan = False
            ' new picture was taken, return the base 64 encoded file as output
            If File.Exists(m_strScannedFilename) Then
                Dim fs As FileStream
                Dim BinaryData() As Byte
                Try
                    fs = New FileStream(m_strScannedFilename, FileMode.Open, FileAccess.Read)
                    ' The buffer is sized from the file length, which must fit in an Integer, or
                    ' CInt throws and the Catch returns an empty string. A 0-byte file gives
                    ' ReDim(-1), which is an empty array.
                    ReDim BinaryData(CInt(fs.Length) - 1)
                    Dim BytesRead As Long = fs.Read(BinaryData, 0, CInt(fs.Length))
                    ' Close the file
                    fs.Close()
                Catch exc As Exception
                    ' Read errors are only written to the console. The caller just gets an empty
                    ' string, and the pending scan is already gone.
                    Console.WriteLine("{0}", exc.Message)
                    Return ""
                End Try

                Dim base64string As String = ""
                ' Convert to Base64 string
                Try
                    ' This encodes the whole buffer. An empty buffer from a 0-byte file gives an
                    ' empty string here.
                    base64string = Convert.ToBase64String(BinaryData, 0, BinaryData.Length)
                Catch argExc As ArgumentNullException
                    Console.WriteLine("Binary data array is null.")
                    Return ""
                End Try

                ' For a 0-byte file this test fails, so the method returns an empty string. In
                ' that case the file is left on disk and m_strScannedFilename keeps its value.
                If base64string.Trim.Length > 0 Then
                    ' success, return the result string, delete the file on disk
                    strResult = base64string
                    ' Errors while deleting are ignored. The Base64 result is still returned, and
                    ' the stored path is cleared whether or not the delete worked.
                    Try
                        If File.Exists(m_strScannedFilename) Then
                            File.Delete(m_strScannedFilename)
                        End If
                    Catch exc As Exception
                    End Try
                    m_strScannedFilename = ""
                End If
            End If
        End If
        Return strResult
    End Function

End Class
