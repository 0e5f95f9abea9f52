Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports norteTor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one UI thread with the program started as its Sub Main starts it (Module1.StartApp: tray
''' icon, hotkeys, camera, Form1), the camera stand-in seeing a document of the test, and acts for the user. What
''' the program writes (its registry key, the camera menu's, the snapshot folder) is put back as it was.
''' </summary>
Friend Module Race
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public Const RaceKey As String = "Software\Telratro\sceye5\sceye-RACE"
    ' The camera menu keeps its settings here (the program names no application of its own); other programs' keys
    ' below it are left alone.
    Private Const MenuKey As String = "Software\Telratro\Sceye5\sceye_menu2"
    Public ReadOnly Snapshots As String = Path.Combine(Path.GetTempPath(), "sceye-RACE")
    Public ReadOnly Docs As String = Path.Combine(Path.GetTempPath(), "norteTor_test_" & Guid.NewGuid().ToString("N"))

    ''' <summary>Runs body on the UI thread with the registry key of the program kept; rethrows what it threw.</summary>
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
                     Dim race As New RegistryCopy(Registry.CurrentUser, RaceKey)
                     Dim restore As Action() = {AddressOf race.Restore, KeepValues(MenuKey)}
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         For Each r In restore
                             r()
                         Next
                     End Try
                     done.Set()
                 End Sub)
        Assert.True(done.Wait(TimeSpan.FromMinutes(3)), "the program stopped answering (a dialog or a blocking call)")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Starts the program (after prepare, if given), runs the body with its Form1, ends it by the tray's Exit.</summary>
    Sub Run(body As Action(Of Form1), Optional prepare As Action = Nothing)
        OnUi(Sub()
                 Dim aside = Snapshots & ".aside-" & Guid.NewGuid().ToString("N")
                 Dim camera = Environment.GetEnvironmentVariable("SC_CAMERA_IMAGE")
                 Dim f As Form1 = Nothing
                 Try
                     If Directory.Exists(Snapshots) Then Directory.Move(Snapshots, aside)
                     Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", MakeDocument())
                     ' A first start: no profiles, hotkeys or camera menu settings of earlier runs.
                     Registry.CurrentUser.DeleteSubKeyTree(RaceKey, False)
                     Using k = Registry.CurrentUser.CreateSubKey(MenuKey)
                         For Each n In k.GetValueNames()
                             k.DeleteValue(n)
                         Next
                     End Using
                     If prepare IsNot Nothing Then prepare()
                     f = Module1.StartApp()
                     Assert.True(WaitFor(Function() Cam(f).GetConnectionStatus() = 3), "camera not connected")
                     Pump(1000)
                     body(f)
                 Finally
                     Try
                         If f IsNot Nothing AndAlso Not f.IsDisposed Then
                             For Each open In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal).ToArray()
                                 open.Close()
                             Next
                             Field(Of NotifyIcon)("m_TrayIcon").ContextMenuStrip.Items(1).PerformClick()
                             Pump(200)
                         End If
                     Finally
                         Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", camera)
                         If Directory.Exists(Snapshots) Then Directory.Delete(Snapshots, True)
                         If Directory.Exists(aside) Then Directory.Move(aside, Snapshots)
                     End Try
                 End Try
             End Sub)
    End Sub

    ''' <summary>A control or field of a form or object of the program, by its name.</summary>
    Function Part(Of T)(owner As Object, name As String) As T
        Dim p = owner.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(owner), T)
        Return DirectCast(owner.GetType().GetField(name, Flags).GetValue(owner), T)
    End Function

    ''' <summary>A field of Module1.</summary>
    Function Field(Of T)(name As String) As T
        Dim p = GetType(Module1).GetProperty(name, Flags)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(Nothing), T)
        Return DirectCast(GetType(Module1).GetField(name, Flags).GetValue(Nothing), T)
    End Function

    Function Call_(owner As Object, name As String, ParamArray args() As Object) As Object
        Return owner.GetType().GetMethod(name, Flags).Invoke(owner, args)
    End Function

    Function Cam(f As Form1) As sceye_menucam2.CamControl
        Return Part(Of sceye_menucam2.CamControl)(f, "CamControl1")
    End Function

    Function TrayText() As String
        Return Field(Of NotifyIcon)("m_TrayIcon").Text
    End Function

    Function List(f As Form1) As ListView
        Return Part(Of ListView)(f, "ListView1")
    End Function

    ''' <summary>Selects one row as a click does and waits until the form has taken it (its 200 ms timer).</summary>
    Sub Row(f As Form1, index As Integer)
        For Each item As ListViewItem In List(f).Items
            item.Selected = item.Index = index
        Next
        Pump(50)
        Assert.True(WaitFor(Function() Not f.m_bLockSelectedIndex))
    End Sub

    Sub DoubleClick(f As Form1, index As Integer)
        For Each item As ListViewItem In List(f).Items
            item.Selected = item.Index = index
        Next
        Call_(List(f), "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>A key pressed on a control (Form1 itself sees every key first: KeyPreview).</summary>
    Sub Key(c As Control, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(c, {New KeyEventArgs(k)})
        GetType(Control).GetMethod("OnKeyUp", Flags).Invoke(c, {New KeyEventArgs(k)})
        Pump(50)
    End Sub

    Sub Click(f As Form1, name As String)
        Call_(Part(Of Object)(f, name), "PerformClick")
        Pump(100)
    End Sub

    ''' <summary>The profile menu's "Edit" for a row (a profile or a hotkey header).</summary>
    Sub Edit(f As Form1, index As Integer)
        Row(f, index)
        Click(f, "ProfilBearbeitenToolStripMenuItem")
    End Sub

    ''' <summary>An item of the camera menu, clicked.</summary>
    Sub CameraMenu(f As Form1, name As String)
        Dim strip = DirectCast(Cam(f).Controls.Find("ToolStrip1", True)(0), ToolStrip)
        Dim found = FindItem(strip.Items, name)
        found.PerformClick()
        Pump(100)
    End Sub

    Private Function FindItem(items As ToolStripItemCollection, name As String) As ToolStripItem
        For Each it As ToolStripItem In items
            If it.Name = name Then Return it
            Dim drop = TryCast(it, ToolStripDropDownItem)
            If drop IsNot Nothing AndAlso FindItem(drop.DropDownItems, name) IsNot Nothing Then Return FindItem(drop.DropDownItems, name)
        Next
        Return Nothing
    End Function

    ''' <summary>The global hotkey of a group pressed: the message Windows sends to the hotkey window.</summary>
    Sub PressHotKey(name As String)
        Dim names = Part(Of List(Of String))(Module1.HotKey, "m_lstNames")
        Dim m = Message.Create(Module1.HotKey.Handle, &H312, New IntPtr(names.IndexOf(name) + 1), IntPtr.Zero)
        GetType(clsHotKey).GetMethod("WndProc", Flags).Invoke(Module1.HotKey, {m})
        Pump(50)
    End Sub

    ''' <summary>Does what starts a snapshot and waits until it is delivered; the file it left in the snapshot folder.</summary>
    Function Snap(f As Form1, start As Action) As String
        Dim before = If(Directory.Exists(Snapshots), Directory.GetFiles(Snapshots), {})
        start()
        Assert.True(WaitFor(Function() TrayText().EndsWith("ready.") AndAlso Directory.Exists(Snapshots) AndAlso Directory.GetFiles(Snapshots).Except(before).Any()), "no snapshot delivered: " & TrayText())
        Pump(200)
        Assert.False(Field(Of Form)("m_frmTransfer").Visible)
        Return Directory.GetFiles(Snapshots).Except(before).Single()
    End Function

    ''' <summary>The camera's own state: GetInternalState(type) (type 0: colour mode, resolution, filter, auto-crop,
    ''' brightness, contrast, laser, light).</summary>
    Function CameraState(f As Form1, type As Integer) As Integer()
        Dim v(7) As Integer, s1 As String = "", s2 As String = "", d1 As Double, d2 As Double
        Cam(f).GetInternalState(type, v(0), v(1), v(2), v(3), v(4), v(5), v(6), v(7), s1, s2, d1, d2)
        Return v
    End Function

    Function RegValue(profile As Integer, name As String) As String
        Using k = Registry.CurrentUser.OpenSubKey(RaceKey & "\Profile_" & profile.ToString("00"))
            Return CStr(k?.GetValue(name))
        End Using
    End Function

    Function IsMessageBox(d As Form) As Boolean
        Return d.GetType().Name.Contains("MessageBox")
    End Function

    ''' <summary>The text of a message box, then its OK.</summary>
    Function Confirm(box As Form) As String
        Dim text = CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box))
        Press(box, "OK")
        Return text
    End Function

    Sub Press(dialog As Form, text As String)
        All(Of Button)(dialog).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>A white page (100 dpi, 6 x 8 inch) with a red square and grey lines: what the camera sees.</summary>
    Function MakeDocument() As String
        Directory.CreateDirectory(Docs)
        Dim file = Path.Combine(Docs, "doc.png")
        Using bmp As New Bitmap(600, 800)
            bmp.SetResolution(100, 100)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Red, 350, 500, 150, 150)
                For i = 0 To 5
                    g.FillRectangle(Brushes.DimGray, 60, 80 + 40 * i, 400, 16)
                Next
            End Using
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>An executable script in the test's folder that writes its first argument into its .out file.</summary>
    Function MakeScript(name As String) As String
        Directory.CreateDirectory(Docs)
        Dim file = Path.Combine(Docs, name)
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & file & ".out""" & vbLf)
        Tool("chmod", "+x """ & file & """")
        Return file
    End Function

    ''' <summary>Keeps the values of a key (not the keys below it); the returned action puts them back.</summary>
    Function KeepValues(path As String) As Action
        Dim kept As New List(Of Tuple(Of String, Object, RegistryValueKind))
        Using k = Registry.CurrentUser.OpenSubKey(path)
            If k IsNot Nothing Then kept.AddRange(k.GetValueNames().Select(Function(n) Tuple.Create(n, k.GetValue(n), k.GetValueKind(n))))
        End Using
        Return Sub()
                   Using k = Registry.CurrentUser.CreateSubKey(path)
                       For Each n In k.GetValueNames()
                           k.DeleteValue(n)
                       Next
                       For Each v In kept
                           k.SetValue(v.Item1, v.Item2, v.Item3)
                       Next
                   End Using
               End Sub
    End Function
End Module
