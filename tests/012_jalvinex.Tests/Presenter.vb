Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one UI thread with the presenter started as its start form does (the default Form1,
''' whose Load opens the control centre with the camera), the camera stand-in seeing a document of the test,
''' and acts for the user: ribbon buttons, keys, dialogs. What the program writes (registry, the page folder)
''' is put back as it was.
''' </summary>
Friend Module Presenter
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public Const PresenterKey As String = "Software\Telratro\Sceye5\sceye-presenter"
    Public Const InstallKey As String = "Software\Telratro\sceye5"
    Public ReadOnly DotNet30 As String = "Software\Microsoft\NET Framework Setup\NDP\v3.0\Setup"
    Public ReadOnly PageFolder As String = Path.Combine(Path.GetTempPath(), "sceye-presenter")
    Public ReadOnly Docs As String = Path.Combine(Path.GetTempPath(), "jalvinex_test_" & Guid.NewGuid().ToString("N"))

    ''' <summary>Starts the program, runs the body with its Form1, closes it; rethrows what the body threw.</summary>
    Sub Run(body As Action(Of jalvinex.Form1))
        OnUi(Sub()
                 Dim user = KeepKeys(Registry.CurrentUser, PresenterKey, "Software\Telratro\Sceye5\sceye_service\controlling", "Software\Telratro\Sceye5\sceye_menu2")
                 Dim machine = KeepKeys(Registry.LocalMachine, DotNet30, InstallKey)
                 Dim pagesAside = PageFolder & ".aside-" & Guid.NewGuid().ToString("N")
                 Dim camera = Environment.GetEnvironmentVariable("SC_CAMERA_IMAGE")
                 Try
                     If Directory.Exists(PageFolder) Then Directory.Move(PageFolder, pagesAside)
                     ' A Windows machine with .NET 3.0 holds this value; the start reads it (presenter.ini is present).
                     Registry.LocalMachine.CreateSubKey(DotNet30).SetValue("InstallSuccess", 1, RegistryValueKind.DWord)
                     ' No installed registration program: the start's licence reminder finds none to run (and wait for).
                     Using k = Registry.LocalMachine.OpenSubKey(InstallKey, True)
                         If k IsNot Nothing Then k.DeleteValue("InstPath", False)
                     End Using
                     ' A user of this version with the picture upright: no intro covers the view.
                     Using k = Registry.CurrentUser.CreateSubKey(PresenterKey)
                         k.SetValue("CurrentVersion", AppInfo("Version").ToString())
                         k.SetValue("Rotation", "0")
                     End Using
                     Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", MakeDocument("doc.png", New Rectangle(60, 80, 120, 160)))
                     body(Start())
                 Finally
                     [Stop]()
                     Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", camera)
                     If Directory.Exists(PageFolder) Then Directory.Delete(PageFolder, True)
                     If Directory.Exists(pagesAside) Then Directory.Move(pagesAside, PageFolder)
                     user()
                     machine()
                 End Try
             End Sub)
    End Sub

    ''' <summary>Runs the body on the tests' UI thread; rethrows what it threw.</summary>
    Sub OnUi(body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each a In Work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub) With {.IsBackground = True}
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        Assert.True(done.Wait(TimeSpan.FromMinutes(3)), "the program stopped answering (a dialog or a blocking call)")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Shows the program's default Form1 (its Load opens the control centre) and waits for the camera.</summary>
    Function Start() As jalvinex.Form1
        Dim forms = MyProject("Forms")
        Dim f = DirectCast(forms.GetType().GetProperty("Form1").GetValue(forms), jalvinex.Form1)
        f.Show()
        Assert.True(WaitFor(Function() Cam(f).GetConnectionStatus() = 3), "camera not connected")
        Pump(500)
        Return f
    End Function

    ''' <summary>Closes the program as its Close menu item does (Form1.Close).</summary>
    Sub [Stop]()
        Dim forms = MyProject("Forms")
        Dim f = DirectCast(forms.GetType().GetField("m_Form1", Flags).GetValue(forms), jalvinex.Form1)
        If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
        Pump(200)
    End Sub

    Private Function MyProject(name As String) As Object
        Return GetType(jalvinex.Form1).Assembly.GetType("jalvinex.My.MyProject").GetProperty(name, Flags).GetValue(Nothing)
    End Function

    ''' <summary>My.Application.Info of the program.</summary>
    Function AppInfo(name As String) As Object
        Dim info = MyProject("Application").GetType().GetProperty("Info").GetValue(MyProject("Application"))
        Return info.GetType().GetProperty(name).GetValue(info)
    End Function

    ''' <summary>A control, ribbon item, timer or field of a form of the program, by its name.</summary>
    Function Part(Of T)(owner As Object, name As String) As T
        Dim p = owner.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(owner), T)
        Return DirectCast(owner.GetType().GetField(name, Flags).GetValue(owner), T)
    End Function

    Function Viewer(f As jalvinex.Form1) As Atalasoft.Imaging.WinControls.BitmapViewer
        Return Part(Of Atalasoft.Imaging.WinControls.BitmapViewer)(f, "BitmapViewer1")
    End Function

    Function Cam(f As jalvinex.Form1) As sceye_menucam2.CamControl
        Return Part(Of sceye_menucam2.CamControl)(f.ScrCtrl, "CamControl1")
    End Function

    ''' <summary>A key released on the form (Form1 forwards every key to the control centre).</summary>
    Sub Key(f As Form, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(f, {New KeyEventArgs(k)})
        GetType(Control).GetMethod("OnKeyUp", Flags).Invoke(f, {New KeyEventArgs(k)})
        Pump(50)
    End Sub

    Function IsMessageBox(f As Form) As Boolean
        Return f.GetType().Name.Contains("MessageBox")
    End Function

    ''' <summary>The text of a message box, then presses its first button (OK) or the one named.</summary>
    Function Confirm(box As Form, Optional button As String = Nothing) As String
        Dim shown = box.GetType().GetField("msgbox_text", Flags)
        Dim text = If(shown IsNot Nothing, CStr(shown.GetValue(box)), String.Join("|", All(Of Control)(box).Select(Function(c) c.Text)))
        Dim ok = All(Of Button)(box).FirstOrDefault(Function(b) button Is Nothing OrElse b.Text.Replace("&", "") = button)
        If ok IsNot Nothing Then ok.PerformClick() Else box.Close()
        Return text
    End Function

    ''' <summary>The camera stand-in that is running.</summary>
    Function RunningCamera() As SC_MVCAM1Lib.SC_MVCam1
        Return DirectCast(GetType(SC_MVCAM1Lib.SC_MVCam1).GetField("active", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), SC_MVCAM1Lib.SC_MVCam1)
    End Function

    ''' <summary>A special feature the camera was given last (-1: never).</summary>
    Function Feature(camera As SC_MVCAM1Lib.SC_MVCam1, index As Integer) As Integer
        Dim features = Part(Of Dictionary(Of Integer, Integer))(camera, "features")
        Return If(features.ContainsKey(index), features(index), -1)
    End Function

    ''' <summary>A grey page (100 dpi, 6 x 8 inch, grey 150) with a darker square (grey 100): what the camera sees.</summary>
    Function MakeDocument(name As String, square As Rectangle) As String
        Directory.CreateDirectory(Docs)
        Dim file = Path.Combine(Docs, name)
        Using bmp As New Bitmap(600, 800)
            bmp.SetResolution(100, 100)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(150, 150, 150))
                Using dark As New SolidBrush(Color.FromArgb(100, 100, 100))
                    g.FillRectangle(dark, square)
                End Using
            End Using
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>Brightness (0..255) of the viewer's picture at a point given in fractions of its size.</summary>
    Function Shade(bmp As Bitmap, fx As Double, fy As Double) As Integer
        Return bmp.GetPixel(CInt(bmp.Width * fx), CInt(bmp.Height * fy)).G
    End Function

    ''' <summary>Keeps the values of registry keys (and which of them and their parents existed); the returned action
    ''' puts them back and removes the keys that weren't there and stayed empty.</summary>
    Private Function KeepKeys(hive As RegistryKey, ParamArray paths() As String) As Action
        Dim kept As New SortedDictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase)
        For Each p In paths
            Dim parts = p.Split("\"c)
            For i = 1 To parts.Length
                Dim sub_ = String.Join("\", parts, 0, i)
                If kept.ContainsKey(sub_) Then Continue For
                Using k = hive.OpenSubKey(sub_)
                    kept(sub_) = If(k Is Nothing, Nothing, k.GetValueNames().ToDictionary(Function(n) n, Function(n) k.GetValue(n)))
                End Using
            Next
        Next
        Return Sub()
                   For Each entry In kept.Reverse()
                       Using k = hive.OpenSubKey(entry.Key, True)
                           If k Is Nothing Then Continue For
                           For Each n In k.GetValueNames()
                               If entry.Value Is Nothing OrElse Not entry.Value.ContainsKey(n) Then k.DeleteValue(n)
                           Next
                           If entry.Value IsNot Nothing Then
                               For Each v In entry.Value
                                   k.SetValue(v.Key, v.Value)
                               Next
                           End If
                           If entry.Value IsNot Nothing OrElse k.SubKeyCount > 0 Then Continue For
                       End Using
                       hive.DeleteSubKey(entry.Key, False)
                   Next
               End Sub
    End Function
End Module
