Imports Microsoft.Win32
Imports sceye_menucam2

''' <summary>
''' A small form hosting CamControl as the capture programs do, under a registry profile of its own that Dispose
''' deletes again.
''' </summary>
Friend Class CamHost
    Implements IDisposable

    Public Const ProfileRoot As String = "Software\Telratro\Sceye5\sceye_menu2\"
    Public ReadOnly Form As New Form With {.Size = New Size(460, 600)}
    Public ReadOnly Cam As New CamControl With {.Dock = DockStyle.Fill}
    Public ReadOnly AppName As String
    ''' <summary>Every SettingsSelected2, its twelve values in the delegate's order.</summary>
    Public ReadOnly Selected As New List(Of Integer())

    Public Sub New(Optional ByVal strAppName As String = Nothing)
        AppName = If(strAppName, "Tests005_" & Guid.NewGuid().ToString("N"))
        AddHandler Cam.SettingsSelected2, Sub(a, b, c, d, e, f, g, h, i, j, k, l) Selected.Add(New Integer() {a, b, c, d, e, f, g, h, i, j, k, l})
        Form.Controls.Add(Cam)
        Form.Show()
        Pump(300)
    End Sub

    ''' <summary>Starts the camera as a host does, then waits until it is connected and the settings have settled.</summary>
    Public Sub Start()
        Cam.SetAppName(AppName)
        Cam.InitCameraExt("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        Cam.StartLive()
        WaitFor(Function() Cam.GetConnectionStatus() = 3)
        Pump(1500)
    End Sub

    Public Shared Sub Pump(ByVal ms As Integer)
        UiSteps.Pump(ms)
    End Sub

    ''' <summary>Waits for the condition; the test fails when it has not come true in time.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 5000)
        Assert.True(UiSteps.WaitFor(condition, ms), "timed out")
    End Sub

    Public Function Item(ByVal strName As String) As ToolStripItem
        Return Find(Child(Of ToolStrip)("ToolStrip1").Items, strName)
    End Function

    Private Shared Function Find(ByVal items As ToolStripItemCollection, ByVal strName As String) As ToolStripItem
        For Each it As ToolStripItem In items
            If it.Name = strName Then Return it
            Dim dropDown As ToolStripDropDownItem = TryCast(it, ToolStripDropDownItem)
            If dropDown IsNot Nothing AndAlso Find(dropDown.DropDownItems, strName) IsNot Nothing Then Return Find(dropDown.DropDownItems, strName)
        Next
        Return Nothing
    End Function

    Public Sub Click(ByVal ParamArray names() As String)
        For Each strName As String In names
            Item(strName).PerformClick()
        Next
    End Sub

    Public Function Child(Of T As Control)(ByVal strName As String) As T
        Return CType(Cam.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>The camera's own state: GetInternalState(iType) ints, read through CamControl.</summary>
    Public Function CameraState(ByVal iType As Integer) As Integer()
        Dim v(7) As Integer, s1 As String = "", s2 As String = "", d1 As Double, d2 As Double
        Cam.GetInternalState(iType, v(0), v(1), v(2), v(3), v(4), v(5), v(6), v(7), s1, s2, d1, d2)
        Return v
    End Function

    ''' <summary>All SettingsSelected2 so far in one: for each place the last value other than -1.</summary>
    Public Function SelectedMerged() As Integer()
        Dim merged As Integer() = Enumerable.Repeat(-1, 12).ToArray()
        For Each values As Integer() In Selected
            For i As Integer = 0 To 11
                If values(i) <> -1 Then merged(i) = values(i)
            Next
        Next
        Return merged
    End Function

    Public Function Profile() As RegistryKey
        Return Registry.CurrentUser.OpenSubKey(ProfileRoot & AppName)
    End Function

    ''' <summary>Ends the camera and closes the form, keeping the profile (a next start may read it).</summary>
    Public Sub Close()
        If Form.IsDisposed Then Return
        Cam.ExitControl()
        Form.Close()
        Form.Dispose()
        Pump(100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        Registry.CurrentUser.DeleteSubKeyTree(ProfileRoot & AppName, False)
    End Sub
End Class
