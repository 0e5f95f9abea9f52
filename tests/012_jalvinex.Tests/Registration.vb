Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

''' <summary>The registration program (015) where an installed machine has it, and a watcher that ends it once its
''' window shows: the presenter waits until it has ended, so the test acts as the user who closes it.</summary>
Friend Module Registration
    ''' <summary>Points HKLM InstPath at a new folder holding 015 in RegisterApp (Run puts the value back).</summary>
    Sub Install()
        Dim folder = Path.Combine(Docs, "install")
        Directory.CreateDirectory(Path.Combine(folder, "RegisterApp"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SceyeRegisterApp.exe"), Path.Combine(folder, "RegisterApp", "SceyeRegisterApp.exe"), True)
        Registry.LocalMachine.CreateSubKey(InstallKey).SetValue("InstPath", folder)
    End Sub

    ''' <summary>Waits (in the background) for the registration program this process starts and ends it once its
    ''' window is shown. Gives its command line, marked "(no window)" if none showed, or Nothing if it did not start
    ''' within the time.</summary>
    Function CloseWhenShown(Optional seconds As Integer = 30) As Task(Of String)
        Dim parent = Process.GetCurrentProcess().Id.ToString()
        Return Task.Run(Function()
                            Dim until = DateTime.Now.AddSeconds(seconds)
                            Do While DateTime.Now < until
                                For Each dir_ In Directory.GetDirectories("/proc")
                                    Dim command = "", stat = ""
                                    Try
                                        command = File.ReadAllText(Path.Combine(dir_, "cmdline")).Replace(ChrW(0), " ").Trim()
                                        stat = File.ReadAllText(Path.Combine(dir_, "stat"))
                                    Catch ex As Exception
                                        Continue For
                                    End Try
                                    ' stat: "pid (name) state ppid ..."
                                    If Not command.Contains("SceyeRegisterApp.exe") OrElse stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)(1) <> parent Then Continue For
                                    Dim shown = False
                                    For i = 1 To 100
                                        shown = Tool("xwininfo", "-root -tree").Contains("""Time limit active""")
                                        If shown Then Exit For
                                        Thread.Sleep(100)
                                    Next
                                    Try
                                        Process.GetProcessById(CInt(Path.GetFileName(dir_))).Kill()
                                    Catch ex As Exception
                                    End Try
                                    Return If(shown, "", "(no window) ") & command
                                Next
                                Thread.Sleep(100)
                            Loop
                            Return Nothing
                        End Function)
    End Function
End Module
