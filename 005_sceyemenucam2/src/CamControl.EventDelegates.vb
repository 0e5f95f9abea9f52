' Exposes camera calls and event signatures of CamControl to COM clients. Each forwarding method
' takes m_objSyncLockOCXCall before calling the embedded AxSC_MVCam11 control, so none of these
' calls overlaps another call made under the same lock. GetContrast is the exception: it only
' reads the stored m_iContrastWish. The delegate types define handler signatures for the control's
' events. ByRef parameters such as handled or iSettingsBitArray let a handler hand a value back to
' whoever raises the event.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports AxSC_MVCAM1Lib
Imports SC_MVCAM1Lib
Imports ContrastTrackbar

'see part 1!



Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

#Region "Fields"
    'Fields

    'Ausgewählter Kontrastwert

#End Region


#Region "Public Functions"


    

    <ComVisible(True)> _
    Public Sub GetAutoSelection2(ByRef status As Integer, ByRef angle As Double, ByRef p1x As Integer, ByRef p1y As Integer, ByRef p2x As Integer, ByRef p2y As Integer, ByRef p3x As Integer, ByRef p3y As Integer, ByRef p4x As Integer, ByRef p4y As Integer)
        ' The ByRef arguments are filled by the control while the lock is held, so the status,
        ' angle and four corner points come from one call.
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.GetAutoSelection2(status, angle, p1x, p1y, p2x, p2y, p3x, p3y, p4x, p4y)
        End SyncLock
    End Sub

    <ComVisible(True)> _
    Public Sub GetFastModeStatus(ByRef iFastModeStatus As Integer)
        SyncLock m_objSyncLockOCXCall
            ' Holding the shared lock keeps this query from landing in the middle of a capture or
            ' another control call.
            AxSC_MVCam11.GetFastModeStatus(iFastModeStatus)
        End SyncLock
    End Sub

    <ComVisible(True)> _
    Public Function GetContrast() As Integer
        ' Returns the cached wish value without touching the control, which is why no lock is
        ' taken here.
        GetContrast = m_iContrastWish
    End Function

    <ComVisible(True)> _
    Public Function GetPrescanImage(ByVal iType As Integer, ByRef iWidth As Integer, ByRef iHeight As Integer) As Integer
        ' Stays -1 only if the call below throws before assigning, because the control's own
        ' status replaces it otherwise.
        Dim iStatus As Integer = -1

        'Für Funktionsausführung Sync sichern. Capture braucht die Kamera und andere Aufrufe kann sie nicht gebrauchen.
        SyncLock m_objSyncLockOCXCall
            ' iWidth and iHeight are written back by the control, and the function result is the
            ' control's status code unchanged.
            iStatus = AxSC_MVCam11.GetPreScanImage(iType, iWidth, iHeight)
        End SyncLock

        Return iStatus
    End Function


#End Region

#Region "Public Events"
    'Event delegates

    Public Delegate Sub CamClosedEventHandler()
    Public Delegate Sub CamErrorEventHandler()
    Public Delegate Sub CamMouseDownEventHandler(ByVal button As Integer, ByVal x As Integer, ByVal y As Integer)
    Public Delegate Sub CamMouseUpEventHandler(ByVal button As Integer, ByVal x As Integer, ByVal y As Integer)
    Public Delegate Sub CamOpenEventHandler()
    Public Delegate Sub CaptureProgressEventHandler(ByVal iProgress As Integer)
    Public Delegate Sub ConnectionStatusChangedEventHandler(ByVal OldStatus As Int64, ByVal NewStatus As Int64)
    ''' <summary>
    ''' ByRef lets a handler fill in the settings bits that the raiser then reads back.
    ''' </summary>
    Public Delegate Sub GetSettingsEventHandler(ByRef iSettingsBitArray As Int64)
    Public Delegate Sub InitializedEventHandler()
    Public Delegate Sub LiveStreamOffEventHandler()
    Public Delegate Sub LiveStreamOnEventHandler()
    Public Delegate Sub NewObjectDetectedEventHandler(ByVal status As Integer, ByVal ObjCounter As Integer, ByVal AutoBrightnessSteadyState As Integer, ByVal NumValidCorners As Integer)
    Public Delegate Sub NotifyImageReadyEventHandler(ByVal filename As String)
    ''' <summary>
    ''' A handler sets handled to tell the raiser it has consumed the image data. pImg is passed
    ''' ByRef as an Integer handle.
    ''' </summary>
    Public Delegate Sub NotifyImageReadyOnMemory2EventHandler(ByRef pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByVal DPI As Integer, ByRef handled As Boolean)
    Public Delegate Sub NotifyImageReadyOnMemoryEventHandler(ByRef pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByRef handled As Boolean)
    Public Delegate Sub ReRegisterUserLicenceEventHandler(ByVal status As Integer)
    Public Delegate Sub SettingsSelected2EventHandler(ByVal iColormode As Integer, ByVal iResolution As Integer, ByVal iFilter As Integer, ByVal iLaser As Integer, ByVal iLight As Integer, ByVal iAutoCrop As Integer, ByVal iOrientation As Integer, ByVal iWhiteBalance As Integer, ByVal iContrast As Integer, ByVal iBrightness As Integer, ByVal iPlaySnapshotWav As Integer, ByVal iCompression As Integer)
    Public Delegate Sub SettingsSelectedEventHandler(ByVal iSelectedSetting As Integer)
    Public Delegate Sub SinglePageReadyEventHandler(ByVal iPageIndex As Integer)
#End Region


End Class
