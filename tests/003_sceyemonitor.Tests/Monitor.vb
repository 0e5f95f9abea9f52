Imports Microsoft.Win32
Imports AxSC_MenuCam
Imports InteropCamControl

''' <summary>
''' 003's main form, sceyeform, shown in the test process as the program shows it, until the camera is connected.
''' The camera menu keeps its settings under the default profile key: Dispose puts that key back as it was.
''' </summary>
Friend Class Monitor
    Implements IDisposable

    Private Const MenuKey As String = "Software\Telratro\Sceye5\sceye_menu2"
    Public Form As Form
    Public Ocx As AxCam
    Public Cam As Cam
    Private ReadOnly m_strCreatedKey As String   ' the first key of MenuKey that was not there, deleted afterwards
    Private ReadOnly m_Values As New Dictionary(Of String, Tuple(Of Object, RegistryValueKind))

    Public Sub New()
        Dim strPath As String = ""
        For Each strPart As String In MenuKey.Split("\"c)
            strPath &= If(strPath = "", "", "\") & strPart
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(strPath)
                If key Is Nothing Then m_strCreatedKey = strPath : Exit For
                If strPath = MenuKey Then
                    For Each strName As String In key.GetValueNames()
                        m_Values(strName) = Tuple.Create(key.GetValue(strName), key.GetValueKind(strName))
                    Next
                End If
            End Using
        Next
        Start()
    End Sub

    Private Sub Start()
        Form = CType(Activator.CreateInstance(Type.GetType("sceye_monitor.sceyeform, sceyemonitor")), Form)
        Ocx = CType(Form.Controls("ocx"), AxCam)
        Cam = CType(Ocx.Controls(0), Cam)
        Form.Show()
        CamHost.WaitFor(Function() StillConnected() = 1)
        CamHost.Pump(1500)
    End Sub

    ''' <summary>Closes the window and starts the program's form again, on what the first start saved.</summary>
    Public Sub Restart()
        Form.Close()
        CamHost.Pump(100)
        Start()
    End Sub

    Public Function StillConnected() As Integer
        Return CInt(CallByName(Form, "StillConnected", CallType.Method))
    End Function

    Public Sub Click(ByVal strButton As String)
        CType(Form.Controls(strButton), Button).PerformClick()
        CamHost.Pump(1200)
    End Sub

    Public Function MenuItem(ByVal strName As String) As ToolStripMenuItem
        Dim strip As ToolStrip = CType(Cam.Controls.Find("ToolStrip1", True)(0), ToolStrip)
        For Each it As ToolStripItem In strip.Items
            Dim dropDown As ToolStripDropDownItem = TryCast(it, ToolStripDropDownItem)
            If dropDown IsNot Nothing AndAlso dropDown.DropDownItems.ContainsKey(strName) Then Return CType(dropDown.DropDownItems(strName), ToolStripMenuItem)
        Next
        Return Nothing
    End Function

    ''' <summary>The camera's state as it holds it: colour, resolution, filter, auto-crop, brightness, contrast, laser, light.</summary>
    Public Function CameraState() As Integer()
        Dim v(7) As Integer, s1 As String = "", s2 As String = "", d1, d2 As Double
        Cam.GetInternalState(0, v(0), v(1), v(2), v(3), v(4), v(5), v(6), v(7), s1, s2, d1, d2)
        Return v
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Form.Dispose()
        CamHost.Pump(100)
        If m_strCreatedKey IsNot Nothing Then
            Registry.CurrentUser.DeleteSubKeyTree(m_strCreatedKey, False)
            Return
        End If
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(MenuKey, True)
            For Each strName As String In key.GetValueNames()
                key.DeleteValue(strName)
            Next
            For Each pair In m_Values
                key.SetValue(pair.Key, pair.Value.Item1, pair.Value.Item2)
            Next
        End Using
    End Sub
End Class
