Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

' One program at a time: the tests share the display, the registry and the camera's device state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts 011's Form2 as its start command does, on settings of the test's own: the keys it writes are put
''' back as they were on Dispose, the archive folder is a new temp folder and the camera stand-in sees the
''' document file Document (SC_CAMERA_IMAGE).
''' </summary>
Friend Class Host
    Implements IDisposable

    Public Const AppKey As String = "Software\Telratro\Sceye5\AlriRio"
    Public ReadOnly Archive As String = TempDir()
    Public ReadOnly Document As String = Path.Combine(TempDir(), "page.png")
    Public Form As AlriRio.Form2
    ''' <summary>The keys the program writes: its settings, its camera menu's, the language for TWAIN, the camera
    ''' menu's messages and the power frequency.</summary>
    Private ReadOnly m_Saved As RegistryCopy() = Array.ConvertAll({AppKey, "Software\Telratro\Sceye5\sceye_menu\AlriRio", "Software\Telratro\Sceye5\sceye_menu2\AlriRio", "Software\Telratro\sceye5\Twain\Language", "Software\Telratro\sceye5\sceye_messages", "Software\Telratro\sceye5\sceye_service\PowerFrequency"}, Function(p) New RegistryCopy(Registry.CurrentUser, p))
    Private ReadOnly m_bTempFolder As Boolean = Directory.Exists(Path.Combine(Path.GetTempPath(), "AlriRio"))

    ''' <summary>Seeds the settings (this version already started), calls seed with the settings key and seeds
    ''' the archive folder before the form is made; with bStart the form is shown and the camera's scan buttons are awaited.</summary>
    Public Sub New(Optional ByVal seed As Action(Of RegistryKey) = Nothing, Optional ByVal bStart As Boolean = True)
        Registry.CurrentUser.DeleteSubKeyTree(AppKey, False)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(AppKey)
            k.SetValue("CurrentVersion", GetType(AlriRio.Form2).Assembly.GetName().Version.ToString())
            If seed IsNot Nothing Then seed(k)
            k.CreateSubKey("ArchiveFolder").SetValue("Value", Archive)
            k.CreateSubKey("ArchiveFolder_Default").SetValue("Value", Archive)
        End Using
        PutDocument(Color.White)
        Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Document)
        If Not bStart Then Exit Sub
        Form = New AlriRio.Form2()
        Form.Show()
        WaitFor(Function() Part(Of Telerik.WinControls.UI.RadButtonElement)("RB_Snapshot").Enabled AndAlso SC_MVCAM1Lib.SC_MVCam1.CurrentPicture() IsNot Nothing, 15000)
    End Sub

    ''' <summary>Lays a new document under the camera: a 4 x 5.5 inch page of the colour.</summary>
    Public Sub PutDocument(ByVal colour As Color)
        Using bmp As New Bitmap(400, 550)
            bmp.SetResolution(100, 100)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(colour)
                g.FillRectangle(Brushes.Black, 40, 40, 320, 30)
            End Using
            bmp.Save(Document, Imaging.ImageFormat.Png)
        End Using
    End Sub

    Public ReadOnly Property Viewer() As VelmeVia.VelmeVia
        Get
            Return Part(Of VelmeVia.VelmeVia)("VelmeVia1")
        End Get
    End Property

    Public ReadOnly Property Cam() As sceye_menucam2.CamControl
        Get
            Return Part(Of sceye_menucam2.CamControl)("CamControl1")
        End Get
    End Property

    ''' <summary>A control, ribbon element or field of Form2, by its name in the code.</summary>
    Public Function Part(Of T)(ByVal strName As String) As T
        Dim f As FieldInfo = GetType(AlriRio.Form2).GetField("_" & strName, BindingFlags.Instance Or BindingFlags.NonPublic)
        If f Is Nothing Then f = GetType(AlriRio.Form2).GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic)
        Return CType(f.GetValue(Form), T)
    End Function

    ''' <summary>Calls a method of Form2 as its own code does.</summary>
    Public Function [Call](ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = GetType(AlriRio.Form2).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic).First(Function(x) x.Name = strName AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(Form, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A key pressed while the live picture has the focus: the camera control's KeyDown.</summary>
    Public Sub Press(ByVal keyData As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Cam, New Object() {New KeyEventArgs(keyData)})
        Pump(100)
    End Sub

    ''' <summary>The camera's own state: GetInternalState(iType) ints.</summary>
    Public Function CameraState(ByVal iType As Integer) As Integer()
        Dim v(7) As Integer, s1 As String = "", s2 As String = "", d1 As Double, d2 As Double
        Cam.GetInternalState(iType, v(0), v(1), v(2), v(3), v(4), v(5), v(6), v(7), s1, s2, d1, d2)
        Return v
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            [Call]("NewFile", True)
            Form.Close()
            Form.Dispose()
            Pump(300)
        End If
        Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Nothing)
        For Each copy As RegistryCopy In m_Saved
            copy.Restore()
        Next
        If Not m_bTempFolder Then Directory.Delete(Path.Combine(Path.GetTempPath(), "AlriRio"), True)
        Directory.Delete(Archive, True)
        Directory.Delete(Path.GetDirectoryName(Document), True)
    End Sub

    Public Shared Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "alririo_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Public Shared Sub Pump(ByVal ms As Integer)
        UiSteps.Pump(ms)
    End Sub

    ''' <summary>Waits for the condition; the test fails when it has not come true in time.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Assert.True(UiSteps.WaitFor(condition, ms), "timed out")
    End Sub

    ''' <summary>Once a form with the title appears (a modal dialog), acts on it as the user would.</summary>
    Public Shared Sub Answer(ByVal strTitle As String, ByVal act As Action(Of Form))
        UiSteps.Answer(strTitle, act)
    End Sub

    ''' <summary>Once a form the predicate picks appears, acts on it as the user would.</summary>
    Public Shared Sub Answer(ByVal pick As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        UiSteps.Answer(pick, act)
    End Sub

    ''' <summary>Clicks the dialog's button with the text (mnemonic marks aside).</summary>
    Public Shared Sub Click(ByVal dialog As Form, ByVal strText As String)
        Find(Of Button)(dialog, Function(b) b.Text.Replace("&", "").Replace("_", "") = strText).PerformClick()
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal predicate As Func(Of T, Boolean)) As T
        Return UiSteps.Find(parent, predicate)
    End Function

    ''' <summary>Takes pages with the ribbon's scan button until the viewer holds iPages more.</summary>
    Public Shared Sub Scan(ByVal h As Host, ByVal iPages As Integer)
        For i As Integer = 1 To iPages
            Dim n As Integer = h.Viewer.PageCount
            h.Part(Of Telerik.WinControls.UI.RadButtonElement)("RB_Snapshot").PerformClick()
            WaitFor(Function() h.Viewer.PageCount = n + 1)
        Next
    End Sub

    ''' <summary>An entry of the camera's menu (its ToolStrip1), by its name in 005.</summary>
    Public Function CamMenuItem(ByVal strName As String) As ToolStripItem
        Dim menu As ToolStrip = DirectCast(Cam.Controls.Find("ToolStrip1", True)(0), ToolStrip)
        Dim items As IEnumerable(Of ToolStripItem) = menu.Items.Cast(Of ToolStripItem)()
        Do
            Dim found As ToolStripItem = items.FirstOrDefault(Function(it) it.Name = strName)
            If found IsNot Nothing Then Return found
            items = items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(it) it.DropDownItems.Cast(Of ToolStripItem)()).ToList()
        Loop While items.Any()
        Return Nothing
    End Function

    ''' <summary>A message box (MsgBox, MessageBox.Show): Mono's MessageBoxForm.</summary>
    Public Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>The message a message box shows.</summary>
    Public Shared Function MessageText(ByVal f As Form) As String
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    ''' <summary>Mono's save dialog: a form of type DialogForm with a "Save" button.</summary>
    Public Shared Function IsSaveDialog(ByVal f As Form) As Boolean
        Return f.GetType().Name = "DialogForm" AndAlso Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = "Save") IsNot Nothing
    End Function

    ''' <summary>The number of pages of a PDF file (pdfinfo), 0 if it is none (yet).</summary>
    Public Shared Function PdfPages(ByVal strFile As String) As Integer
        Dim m As Match = Regex.Match(Tool("pdfinfo", """" & strFile & """"), "Pages:\s+(\d+)")
        Return If(m.Success, CInt(m.Groups(1).Value), 0)
    End Function

    ''' <summary>The number of pages of a TIFF file.</summary>
    Public Shared Function TiffPages(ByVal strFile As String) As Integer
        Using img As Image = Image.FromFile(strFile)
            Return img.GetFrameCount(Imaging.FrameDimension.Page)
        End Using
    End Function
End Class
