Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one UI thread, with VelmeVia docked on a shown form, and acts for the user:
''' presses menu items and answers the dialogs the viewer opens.
''' </summary>
Friend Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>Runs the body with a fresh viewer on a shown form; rethrows what it throws.</summary>
    Sub WithViewer(body As Action(Of VelmeVia.VelmeVia), Optional setup As Action(Of VelmeVia.VelmeVia) = Nothing)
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
                         Using f As New Form With {.Size = New Size(900, 700), .Text = "VelmeVia"}
                             Dim v As New VelmeVia.VelmeVia With {.Dock = DockStyle.Fill}
                             f.Controls.Add(v)
                             If setup IsNot Nothing Then setup(v)
                             f.Show()
                             Pump(200)
                             body(v)
                         End Using
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The viewer inside VelmeVia.</summary>
    Function Mpv(v As VelmeVia.VelmeVia) As VelmeVia.Multipage_Viewer
        Return DirectCast(v.Controls(0), VelmeVia.Multipage_Viewer)
    End Function

    ''' <summary>A control, menu item or timer of the viewer, by its designer name.</summary>
    Function Part(Of T)(v As VelmeVia.VelmeVia, name As String) As T
        Dim fld = GetType(VelmeVia.Multipage_Viewer).GetField("_" & name, BindingFlags.Instance Or BindingFlags.NonPublic)
        Return DirectCast(fld.GetValue(Mpv(v)), T)
    End Function

    ''' <summary>Loads a new document of the pages 1..count and returns its file name.</summary>
    Function Load(v As VelmeVia.VelmeVia, count As Integer, Optional text As String = "") As String
        Dim file = MakeTiff(Path.Combine(TempDir(), "doc.tif"), count, text)
        Assert.True(v.LoadFile(file))
        Pump(100)
        Return file
    End Function

    ''' <summary>Opens the current page in the image viewer (zoom in) and returns the viewer.</summary>
    Function OpenViewer(v As VelmeVia.VelmeVia) As Atalasoft.Imaging.WinControls.WorkspaceViewer
        Dim wv = Part(Of Atalasoft.Imaging.WinControls.WorkspaceViewer)(v, "WorkspaceViewer1")
        v.SendKeyCommand(VelmeVia.VelmeVia.KeyCommand.key_ViewerZoomIn)
        Assert.True(WaitFor(Function() wv.Visible AndAlso wv.Image IsNot Nothing))
        Return wv
    End Function

    ''' <summary>The size of page index of the document, read from its page file.</summary>
    Function PageSize(v As VelmeVia.VelmeVia, index As Integer) As Size
        Using img As New Atalasoft.Imaging.AtalaImage(Mpv(v).DC_GetPageFilename(index))
            Return img.Size
        End Using
    End Function

    Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "velmevia_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
