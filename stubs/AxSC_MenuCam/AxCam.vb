' Stand-in for AxSC_MenuCam.AxCam, the ActiveX wrapper that aximp makes of 007's COM control InteropCamControl.Cam.
' There is no COM here to make or host the wrapper: this control holds a Cam itself, passes on the members its hosts
' call, and raises Cam's events as the wrapper does, as (sender, e) with the argument classes below.
Imports System.ComponentModel
Imports InteropCamControl

Public Class AxCam
    Inherits Control
    Implements ISupportInitialize

    Private WithEvents ocx As New Cam With {.Dock = DockStyle.Fill}

    Public Event NotifyImageReady As __Cam_NotifyImageReadyEventHandler
    Public Event NotifyImageReadyOnMemory As __Cam_NotifyImageReadyOnMemoryEventHandler

    Public Sub New()
        Controls.Add(ocx)
    End Sub

    ''' <summary>The saved state of an ActiveX control. Cam is a .NET control and keeps none: it is only held.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OcxState As AxHost.State

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Sub InitCameraExt(ByVal strLicenceName As String, ByVal strLicenceNumber As String)
        ocx.InitCameraExt(strLicenceName, strLicenceNumber)
    End Sub

    Public Sub ExitControl()
        ocx.ExitControl()
    End Sub

    Public Sub ShowMenu(ByVal bEnabled As Boolean, ByVal strAppName As String)
        ocx.ShowMenu(bEnabled, strAppName)
    End Sub

    Public Sub StartLive()
        ocx.StartLive()
    End Sub

    Public Sub StopLive()
        ocx.StopLive()
    End Sub

    Public Function GetConnectionStatus() As Integer
        Return ocx.GetConnectionStatus()
    End Function

    Public Sub SetColorMode(ByVal colormode As Integer)
        ocx.SetColorMode(colormode)
    End Sub

    Public Sub SetBrightness(ByVal brightness As Integer)
        ocx.SetBrightness(brightness)
    End Sub

    Public Function GetBrightness() As Integer
        Return ocx.GetBrightness()
    End Function

    Public Sub SetContrast(ByVal Value As Integer)
        ocx.SetContrast(Value)
    End Sub

    Public Sub LaserSwitch(ByVal state As Integer)
        ocx.LaserSwitch(state)
    End Sub

    Public Sub SetAutoDetection(ByVal status As Integer)
        ocx.SetAutoDetection(status)
    End Sub

    Private Sub ocx_NotifyImageReady(ByVal filename As String) Handles ocx.NotifyImageReady
        RaiseEvent NotifyImageReady(Me, New __Cam_NotifyImageReadyEvent(filename))
    End Sub

    ' What the host writes into pImg and handled goes back to Cam, as Cam's ByRef parameters ask.
    Private Sub ocx_NotifyImageReadyOnMemory(ByRef pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByRef handled As Boolean) Handles ocx.NotifyImageReadyOnMemory
        Dim e As New __Cam_NotifyImageReadyOnMemoryEvent(pImg, width, height, bitperpixel, handled)
        RaiseEvent NotifyImageReadyOnMemory(Me, e)
        pImg = e.pImg
        handled = e.handled
    End Sub

End Class

Public Delegate Sub __Cam_NotifyImageReadyEventHandler(ByVal sender As Object, ByVal e As __Cam_NotifyImageReadyEvent)
Public Delegate Sub __Cam_NotifyImageReadyOnMemoryEventHandler(ByVal sender As Object, ByVal e As __Cam_NotifyImageReadyOnMemoryEvent)

Public Class __Cam_NotifyImageReadyEvent
    Public filename As String

    Public Sub New(ByVal filename As String)
        Me.filename = filename
    End Sub
End Class

Public Class __Cam_NotifyImageReadyOnMemoryEvent
    Public pImg As Integer
    Public width As Integer
    Public height As Integer
    Public bitperpixel As Integer
    Public handled As Boolean

    Public Sub New(ByVal pImg As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bitperpixel As Integer, ByVal handled As Boolean)
        Me.pImg = pImg
        Me.width = width
        Me.height = height
        Me.bitperpixel = bitperpixel
        Me.handled = handled
    End Sub
End Class
