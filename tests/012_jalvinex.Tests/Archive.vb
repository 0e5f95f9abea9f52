Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>The document server stand-in, started in this process on a free port of its own with a copy of its
''' data (user trainer/schulung, cabinet PRESENTER), and a copy of the program's presenter.ini pointing at it.</summary>
Friend NotInheritable Class Archive
    Implements IDisposable

    Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "jalvinex_archive_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Ini As String = Path.Combine(Data, "presenter.ini")
    Private ReadOnly server As DocuwareServer.DocumentServer

    Sub New()
        Dim from = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        For Each f In Directory.GetFiles(from, "*", SearchOption.AllDirectories)
            Dim target = Path.Combine(Data, f.Substring(from.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port = DirectCast(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        File.WriteAllLines(Ini, File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "presenter.ini")) _
            .Select(Function(l) If(l.StartsWith("<Hostname>;"), "<Hostname>;http://127.0.0.1:" & port & "/", l)))
        server = New DocuwareServer.DocumentServer(Data, port)
        server.Start()
    End Sub

    ''' <summary>The folders of the documents the server keeps.</summary>
    Function Documents() As String()
        Return Directory.GetDirectories(Path.Combine(Data, "Presenter", "PRESENTER"))
    End Function

    ''' <summary>Opens the transfer dialog on a page folder as the control centre's archive button does, but with this
    ''' server's ini; act is what the user does in it, then the dialog is closed. Rethrows what act threw.</summary>
    Sub Transfer(owner As Form, control As jalvinex.clsDocuwareControl, folder As String, act As Action(Of jalvinex.frmDocuwareTransfer))
        Dim failure As Exception = Nothing
        Dim dialog As New jalvinex.frmDocuwareTransfer(control)
        dialog.IniFilePath = Ini
        dialog.ImgFolder = folder
        dialog.StartPosition = FormStartPosition.CenterScreen
        Answer(Function(d) d Is dialog, Sub(d)
                                            Try
                                                act(dialog)
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                            dialog.Close()
                                        End Sub)
        dialog.ShowDialog(owner)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Presses Transfer and logs in with these values; gives the message shown on the way (answered with
    ''' OK), or Nothing.</summary>
    Shared Function Send(dialog As jalvinex.frmDocuwareTransfer, user As String, password As String) As String
        Dim shown As String = Nothing
        Using login = Answer(Function(l) TypeOf l Is jalvinex.LoginForm1, Sub(l)
                                                                              Part(Of TextBox)(l, "UsernameTextBox").Text = user
                                                                              Part(Of TextBox)(l, "PasswordTextBox").Text = password
                                                                              Part(Of Button)(l, "OK").PerformClick()
                                                                          End Sub),
              box = Answer(AddressOf IsMessageBox, Sub(b) shown = Confirm(b))
            Part(Of Button)(dialog, "Button_Transfer").PerformClick()
        End Using
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
        Directory.Delete(Data, True)
    End Sub
End Class
