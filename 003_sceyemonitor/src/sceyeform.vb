' Hosts a control named ocx and drives it from form events. Loading initializes it with a product
' name and license string, sets its modes, brightness and contrast, and starts the live view
' through Play. Closing stops the live view through Pause and then calls ExitControl. The buttons
' change brightness relative to the value read back from the control, or restore the value set at
' load, and StillConnected reduces the connection status to 1 or 0.
Option Strict Off
Option Explicit On
Partial Friend Class sceyeform
    Inherits System.Windows.Forms.Form


    Private Sub CommandAuto_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandAuto.Click
        ' Restores the brightness value the form sets when it loads.
        ocx.SetBrightness(65536)
    End Sub


    Private Sub CommandMinus_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandMinus.Click
        ' Each click steps from the current value read back from the control, so repeated clicks
        ' add up.
        ocx.SetBrightness(ocx.GetBrightness - 1)
    End Sub

    Private Sub Commandplus_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Commandplus.Click
        ocx.SetBrightness(ocx.GetBrightness + 1)

    End Sub


    Private Sub sceyeform_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        Dim hersteller, produkt, lizenz_hersteller, lizenz_produkt As String

        hersteller = "Telratro"
        lizenz_hersteller = "<VENDOR_LICENSE_KEY>"
        produkt = "SC-Torderel"
        lizenz_produkt = "<PRODUCT_LICENSE_KEY>"


        ' Initialization comes first, so the setting calls and Play that follow go to an
        ' initialized control.
        ocx.InitCameraExt(produkt, lizenz_produkt)
        ocx.ShowMenu(True, "")
        ocx.SetColorMode(1)
        ocx.SetBrightness(65536)
        ocx.LaserSwitch(1)
        ocx.SetAutoDetection(0)
        ocx.SetContrast(0)
        Play()
    End Sub

    Private Sub sceyeform_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The live view is stopped before ExitControl is called.
        Pause()
        ocx.ExitControl()
    End Sub

    Public Sub Play()
        ocx.StartLive()
    End Sub

    Public Sub Pause()
        ocx.StopLive()
    End Sub

    ''' <summary>1 while the camera is connected, else 0 (Dialog_USBunplug waits for 0).</summary>
    Public Function StillConnected() As Integer
        ' Only status 3 counts as connected; any other status returns 0.
        Return If(ocx.GetConnectionStatus() = 3, 1, 0)
    End Function
End Class
