Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports Microsoft.Win32

' One program window at a time: the tests share the display, the registry and the camera's device state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts VelriVel's Form1 in the test process as the program does (its command line, then the form shown) with the
''' camera stand-in seeing a document, and acts for the user. The program's registry keys (HKCU Software\Telratro) and
''' its working folders in the temp folder are put back as they were on Dispose.
''' </summary>
Friend Class Velri
    Implements IDisposable

    Public Shared ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), "sceye-belegerfassung")
    Private Shared ReadOnly Folders As String() = {WorkFolder, Path.Combine(Path.GetTempPath(), "sceye-OCR")}
    Private Const RegRoot As String = "Software\Telratro\sceye5"
    Private Const AppKey As String = RegRoot & "\velrivel"
    ''' <summary>The keys the program writes (its own, the camera menu's profile of it, the messages for the camera control,
    ''' the TWAIN hand-over) and the language the tests choose; other programs' keys stay untouched.</summary>
    Private Shared ReadOnly GuardedKeys As String() = {AppKey, RegRoot & "\sceye_menu\VelriVel", RegRoot & "\sceye_menu2\VelriVel",
                                                RegRoot & "\sceye_messages", RegRoot & "\Twain\AutoFeed", RegRoot & "\alririo\Language"}
    Private ReadOnly m_Existing As New List(Of String)

    Public Form As VelriVel.Form1
    Public ReadOnly Document As String
    Private ReadOnly m_Registry As New List(Of Tuple(Of String, String, Object, RegistryValueKind))
    Private ReadOnly m_strSaved As String = "_tests010_" & Guid.NewGuid().ToString("N")
    Private m_iDocument As Integer

    ''' <summary>Guards registry and folders, seeds what a returning user has (the intro seen, the language, values
    ''' given as "name=value"), then Start unless bStart is False.</summary>
    Public Sub New(Optional ByVal values As String() = Nothing, Optional ByVal bStart As Boolean = True)
        For Each strKey As String In GuardedKeys
            For Each strAncestor As String In Ancestors(strKey)
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(strAncestor)
                    If k IsNot Nothing AndAlso Not m_Existing.Contains(strAncestor) Then m_Existing.Add(strAncestor)
                End Using
            Next
            SaveRegistry(strKey)
            Registry.CurrentUser.DeleteSubKeyTree(strKey, False)
        Next
        For Each strFolder As String In Folders
            If Directory.Exists(strFolder) Then Directory.Move(strFolder, strFolder & m_strSaved)
        Next
        Directory.CreateDirectory(Path.Combine(WorkFolder, "thumbs"))
        Dim myApp As Object = App()
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(AppKey)
            k.SetValue("CurrentVersion", myApp.Info.Version.ToString())
            For Each strValue As String In If(values, New String() {})
                k.SetValue(strValue.Split("="c)(0), strValue.Split("="c)(1))
            Next
        End Using
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(RegRoot & "\alririo\Language")
            k.SetValue("Value", "English")
        End Using
        Document = Path.Combine(WorkFolder & m_strSaved & "_doc", "document.png")
        Directory.CreateDirectory(Path.GetDirectoryName(Document))
        NewDocument()
        If bStart Then Start()
    End Sub

    ''' <summary>VelriVel's My.Application (one per thread), its information about the program taken from VelriVel.exe
    ''' as when the program is the process (here the test host is).</summary>
    Public Shared Function App() As Object
        Dim myApp As Object = Type.GetType("VelriVel.My.MyProject, VelriVel").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim info As FieldInfo = GetType(ApplicationServices.ApplicationBase).GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Single(Function(f) f.FieldType Is GetType(ApplicationServices.AssemblyInfo))
        If info.GetValue(myApp) Is Nothing Then info.SetValue(myApp, New ApplicationServices.AssemblyInfo(GetType(VelriVel.Form1).Assembly))
        Return myApp
    End Function

    ''' <summary>Starts the program with the command line given: Form1 made and shown, camera connected (capture
    ''' offered unless the intro of a first start is open).</summary>
    Public Sub Start(ByVal ParamArray args As String())
        App().GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App(), New ReadOnlyCollection(Of String)(args))
        Form = New VelriVel.Form1()
        Form.Show()
        WaitFor(Function() Cam.GetConnectionStatus() = 3 AndAlso (Element(Of Telerik.WinControls.UI.RadButtonElement)("RButton_Scan").Enabled OrElse Member(Of VelriVel.ctrlIntroHelp)("m_IntroHelp").m_bOpened))
        Pump(1500)
    End Sub

    ''' <summary>Puts another document under the camera (a page with the text, at 150 dpi).</summary>
    Public Sub NewDocument(Optional ByVal strText As String = Nothing)
        m_iDocument += 1
        Using bmp As New Bitmap(1240, 1754), g As Graphics = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, 48)
            g.Clear(Color.White)
            g.DrawString(If(strText, "Document " & m_iDocument), f, Brushes.Black, 100, 150)
            bmp.SetResolution(150, 150)
            bmp.Save(Document, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Document)
    End Sub

    Public ReadOnly Property Cam As sceye_menucam2.CamControl
        Get
            Return Member(Of sceye_menucam2.CamControl)("CamControl1")
        End Get
    End Property

    ''' <summary>A control, ribbon element or field of Form1 by its name.</summary>
    Public Function Member(Of T)(ByVal strName As String) As T
        Dim p As PropertyInfo = GetType(VelriVel.Form1).GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
        If p IsNot Nothing Then Return CType(p.GetValue(Form), T)
        Return CType(GetType(VelriVel.Form1).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), T)
    End Function

    Public Function Element(Of T As Telerik.WinControls.RadElement)(ByVal strName As String) As T
        Return Member(Of T)(strName)
    End Function

    ''' <summary>Calls a private method of Form1.</summary>
    Public Function Invoke(ByVal strName As String, ByVal ParamArray args As Object()) As Object
        Return GetType(VelriVel.Form1).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, args)
    End Function

    ''' <summary>Releases a key on the form (Form1 acts on KeyUp), with the modifiers held.</summary>
    Public Sub Key(ByVal keyData As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, New Object() {New KeyEventArgs(keyData)})
        Pump(300)
    End Sub

    ''' <summary>The captions of the page thumbnails.</summary>
    Public Function Thumbs() As String()
        Return Member(Of Atalasoft.Imaging.WinControls.ThumbnailView)("FileThumb").Items.Cast(Of Atalasoft.Imaging.WinControls.Thumbnail)().Select(Function(t) t.Text).ToArray()
    End Function

    ''' <summary>The page files in the working folder.</summary>
    Public Shared Function Pages() As String()
        Return Directory.GetFiles(WorkFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>The picture the open preview window shows, or Nothing.</summary>
    Public Function PreviewImage() As Atalasoft.Imaging.AtalaImage
        Dim p As VelriVel.FrmPreview = Application.OpenForms.OfType(Of VelriVel.FrmPreview)().FirstOrDefault(Function(f) f.Visible)
        If p Is Nothing Then Return Nothing
        Return CType(GetType(VelriVel.FrmPreview).GetProperty("ImageViewer1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), Atalasoft.Imaging.WinControls.ImageViewer).Image
    End Function

    ''' <summary>The camera's own state: GetInternalState(iType) ints (005's CamHost reads it the same way).</summary>
    Public Function CameraState(ByVal iType As Integer) As Integer()
        Dim v(7) As Integer, s1 As String = "", s2 As String = "", d1 As Double, d2 As Double
        Cam.GetInternalState(iType, v(0), v(1), v(2), v(3), v(4), v(5), v(6), v(7), s1, s2, d1, d2)
        Return v
    End Function

    Public Shared Function Setting(ByVal strName As String) As String
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(AppKey)
            Return CStr(k.GetValue(strName, Nothing))
        End Using
    End Function

    Public Shared Sub Pump(ByVal ms As Integer)
        UiSteps.Pump(ms)
    End Sub

    ''' <summary>Waits for the condition; the test fails when it has not come true in time.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Assert.True(UiSteps.WaitFor(condition, ms), "timed out")
    End Sub

    ''' <summary>Once a visible form with the title appears (a modal dialog or message box), acts on it as the user
    ''' would.</summary>
    Public Shared Sub Answer(ByVal strTitle As String, ByVal act As Action(Of Form))
        UiSteps.Answer(strTitle, act)
    End Sub

    ''' <summary>Presses the (first) button of a message box.</summary>
    Public Shared Sub Press(ByVal f As Form)
        f.Controls.OfType(Of Button)().First().PerformClick()
    End Sub

    ''' <summary>Presses the button of the dialog that has the text (Mono's message boxes: "Yes", "No").</summary>
    Public Shared Sub Press(ByVal f As Control, ByVal strText As String)
        Dim b As Button = FindButton(f, strText)
        If b Is Nothing Then Throw New InvalidOperationException("no button " & strText & " in " & f.Text)
        b.PerformClick()
    End Sub

    Private Shared Function FindButton(ByVal parent As Control, ByVal strText As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = strText Then Return CType(c, Button)
            Dim b As Button = FindButton(c, strText)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Picks the folder in Mono's folder browser (its tree opened down to the folder) and presses OK.</summary>
    Public Shared Sub ChooseFolder(ByVal f As Form, ByVal strFolder As String)
        Dim tree As TreeView = f.Controls.OfType(Of TreeView)().Single()
        tree.SelectedNode = FolderNode(tree.Nodes, strFolder, 0)
        Press(f, "OK")
    End Sub

    Private Shared Function FolderNode(ByVal nodes As TreeNodeCollection, ByVal strFolder As String, ByVal iDepth As Integer) As TreeNode
        For Each n As TreeNode In nodes
            Dim strPath As String = CStr(n.GetType().GetProperty("RealPath").GetValue(n))
            If strPath = strFolder Then Return n
            If iDepth < 2 OrElse strPath = "/" OrElse strFolder.StartsWith(strPath & "/") Then
                n.Expand()
                Dim found As TreeNode = FolderNode(n.Nodes, strFolder, iDepth + 1)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>A new empty folder of the test (removed with the test's other files).</summary>
    Public Function NewFolder(ByVal strName As String) As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(Document), strName)).FullName
    End Function

    ''' <summary>Puts a document of the given number of pages (and its thumbnail) into the working folder, as a capture
    ''' leaves it there.</summary>
    Public Shared Sub AddPage(ByVal strName As String, Optional ByVal iPages As Integer = 1)
        Dim tf As New Atalasoft.Imaging.Codec.Tiff.TiffFile()
        For i As Integer = 1 To iPages
            Using bmp As New Bitmap(300, 420), g As Graphics = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, 20), ms As New MemoryStream()
                g.Clear(Color.White)
                g.DrawString(strName & " " & i, f, Brushes.Black, 20, 20)
                bmp.Save(ms, Imaging.ImageFormat.Png)
                ms.Position = 0
                tf.Images.Add(New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(New Atalasoft.Imaging.AtalaImage(ms), New Atalasoft.Imaging.Codec.TiffEncoder()))
            End Using
        Next
        tf.Save(Path.Combine(WorkFolder, strName))
        File.Copy(Path.Combine(WorkFolder, strName), Path.Combine(WorkFolder, "thumbs", strName))
    End Sub

    ''' <summary>The number of pages of a TIFF file.</summary>
    Public Shared Function PageCount(ByVal strFile As String) As Integer
        Using s As FileStream = File.OpenRead(strFile)
            Return Atalasoft.Imaging.Codec.Tiff.TiffFile.GetPageCount(s)
        End Using
    End Function

    ''' <summary>
    ''' The installation's folder (HKLM Software\Telratro\sceye5 InstPath) pointed at a folder of the test while it
    ''' lives; the value found before is put back on Dispose.
    ''' </summary>
    Public Class InstallPath
        Implements IDisposable
        Private Const Key As String = "Software\Telratro\sceye5"
        Private ReadOnly m_objOld As Object

        Public Sub New(ByVal strFolder As String)
            Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Key)
                m_objOld = k.GetValue("InstPath")
                k.SetValue("InstPath", strFolder)
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Key)
                If m_objOld Is Nothing Then k.DeleteValue("InstPath", False) Else k.SetValue("InstPath", m_objOld)
            End Using
        End Sub
    End Class

    ''' <summary>Stores the transfer targets ("name>format>folder") as the target selection keeps them.</summary>
    Public Shared Sub SetTargets(ByVal ParamArray targets As String())
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(AppKey & "\Speicherziele")
            For i As Integer = 0 To targets.Length - 1
                k.SetValue(CStr(i), targets(i))
            Next
        End Using
    End Sub

    Private Sub SaveRegistry(ByVal strKey As String)
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(strKey)
            If k Is Nothing Then Return
            m_Registry.Add(Tuple.Create(strKey, CStr(Nothing), CObj(Nothing), RegistryValueKind.Unknown))
            For Each strName As String In k.GetValueNames()
                m_Registry.Add(Tuple.Create(strKey, strName, k.GetValue(strName), k.GetValueKind(strName)))
            Next
            For Each strSub As String In k.GetSubKeyNames()
                SaveRegistry(strKey & "\" & strSub)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            Form.Close()
            Form.Dispose()
            Pump(200)
        End If
        App().GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App(), New ReadOnlyCollection(Of String)(New String() {}))
        Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Nothing)
        Directory.Delete(Path.GetDirectoryName(Document), True)
        For Each strFolder As String In Folders
            If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
            If Directory.Exists(strFolder & m_strSaved) Then Directory.Move(strFolder & m_strSaved, strFolder)
        Next
        For Each strKey As String In GuardedKeys
            Registry.CurrentUser.DeleteSubKeyTree(strKey, False)
        Next
        For Each v In m_Registry
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(v.Item1)
                If v.Item2 IsNot Nothing Then k.SetValue(v.Item2, v.Item3, v.Item4)
            End Using
        Next
        For Each strKey As String In GuardedKeys
            For Each strAncestor As String In Ancestors(strKey).Reverse()
                If m_Existing.Contains(strAncestor) Then Continue For
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(strAncestor)
                    If k Is Nothing OrElse k.SubKeyCount > 0 OrElse k.ValueCount > 0 Then Continue For
                End Using
                Registry.CurrentUser.DeleteSubKey(strAncestor, False)
            Next
        Next
    End Sub

    ''' <summary>The key's parents from Software\Telratro down (the key itself left out).</summary>
    Private Shared Function Ancestors(ByVal strKey As String) As String()
        Dim parts As String() = strKey.Split("\"c)
        Return Enumerable.Range(2, parts.Length - 2).Select(Function(n) String.Join("\", parts.Take(n))).ToArray()
    End Function
End Class
