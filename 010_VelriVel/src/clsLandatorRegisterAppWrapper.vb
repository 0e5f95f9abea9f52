''' <summary>
''' Runs an external registration program and judges success by a user licence value it expects in
''' the registry afterwards. The constructor reads the install path from the local machine key and
''' derives two candidate folders for the program. RunApp starts the program from the first folder
''' that contains it, waits for it to exit, reads UserLic from the per-user key named by the
''' application name, and checks that value's shape. The result is True only when the program was
''' found and the value has the expected form.
''' </summary>
Public Class clsLandatorRegisterAppWrapper
    ''' <summary>
    ''' Both folder paths end in a separator, so the program's file name can be appended directly.
    ''' </summary>
    Private m_strAppPath As String
    Private m_strSecondaryAppPath As String
    Private m_strAppName As String

    'RegInstPath abrufen: HKEY_LOCAL_MACHINE\Software\Telratro\sceye5, InstPath
    Private Function GetRegInstPath() As String
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strResult As String = ""
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Telratro\sceye5", False)
        If regKey IsNot Nothing Then
            Dim strTemp As String = CType(regKey.GetValue("InstPath", ""), String)
            strResult = strTemp
            regKey.Close()
        End If
        Return strResult
    End Function

    Public Sub New(ByVal strAppName As String)
        'Eigenen Apppath ermitteln
        Dim strLandatorInstPath As String = GetRegInstPath()
        'RegistrierungsApp App Path (joined with the system's separator: a program is started by the path as
        ' written, which Mono does not map from "\" as it does for files)
        m_strAppPath = System.IO.Path.Combine(strLandatorInstPath, "components") & System.IO.Path.DirectorySeparatorChar
        m_strSecondaryAppPath = System.IO.Path.Combine(strLandatorInstPath, "RegisterApp") & System.IO.Path.DirectorySeparatorChar
        'Eigenen Appname ermitteln
        m_strAppName = strAppName
    End Sub

    ''' <summary>
    ''' The exit code is not examined: success depends only on the UserLic value read afterwards, so
    ''' a well-formed value already present before the run also counts. If neither folder holds the
    ''' program, nothing is started and False is returned.
    ''' </summary>
    Public Function RunApp(ByVal strParameter As String) As Boolean
        Dim bSuccess As Boolean = False

        Dim strExePath As String
        Dim strExeSecondaryPath As String

        strExePath = m_strAppPath & "SceyeRegisterApp.exe"
        strExeSecondaryPath = m_strSecondaryAppPath & "SceyeRegisterApp.exe"

        Dim myProcessStartInfo As System.Diagnostics.ProcessStartInfo
        Dim strWorkingDir As String
        Dim strSecondaryWorkingDir As String
        strWorkingDir = m_strAppPath
        strSecondaryWorkingDir = m_strSecondaryAppPath

        myProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
        myProcessStartInfo.Arguments = strParameter

        Dim blFileExists As Boolean = False
        ' The components folder takes precedence; RegisterApp is tried only when the first path
        ' has no such file.
        If System.IO.File.Exists(strExePath) Then
            myProcessStartInfo.FileName = strExePath
            myProcessStartInfo.WorkingDirectory = strWorkingDir
            blFileExists = True
        Else
            If System.IO.File.Exists(strExeSecondaryPath) Then
                myProcessStartInfo.FileName = strExeSecondaryPath
                myProcessStartInfo.WorkingDirectory = strSecondaryWorkingDir
                blFileExists = True
            End If
        End If
        myProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
        myProcessStartInfo.UseShellExecute = False

        If blFileExists Then
            Dim myProcess As System.Diagnostics.Process = Nothing
            myProcess = System.Diagnostics.Process.Start(myProcessStartInfo)
            Dim bSuccess1 As Boolean = False
            ' Polls every 100 ms and blocks the calling thread until the program exits, however
            ' long it runs.
            While bSuccess1 = False
                If myProcess.HasExited Then
                    bSuccess1 = True
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            End While
            Dim strULic As String = ReadULicFromRegistry()
            If CheckULicFormat(strULic) Then
                bSuccess = True
            End If
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Reads UserLic under the per-user key named by m_strAppName; a missing key or value gives "".
    ''' </summary>
    Private Function ReadULicFromRegistry() As String
        'ULic aus der Registry lesen
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strResult As String = ""
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\" & m_strAppName, False)
        If regKey IsNot Nothing Then
            Dim obULic As Object = regKey.GetValue("UserLic", "", Microsoft.Win32.RegistryValueOptions.None)
            If obULic IsNot Nothing Then
                Dim strTmpValue As String = CStr(obULic)
                strResult = strTmpValue
            End If
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Example: "ulic1234-5678" becomes "ULIC1234-5678", which has 13 characters and starts with
    ''' ULIC. Removing "ULIC" leaves "1234-5678", which splits into two numeric parts, so the result
    ''' is True. An empty string, any other length or a second dash gives False.
    ''' </summary>
    Private Function CheckULicFormat(ByVal strULic As String) As Boolean
        Dim bStatus As Boolean = False
        If strULic.Length > 0 Then
            strULic = strULic.ToUpper
            If strULic.Length = 13 Then
                If strULic.StartsWith("ULIC") Then
                    Dim strWorkULic As String = strULic.Replace("ULIC", "")
                    If strWorkULic.Contains("-") Then
                        Dim arULic() As String = strWorkULic.Split("-"c)
                        If arULic.GetLength(0) = 2 Then
                            If IsNumeric(arULic(0)) And IsNumeric(arULic(1)) Then
                                bStatus = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return bStatus
    End Function
End Class
