' Runs an external registration tool and then checks whether it left a well-formed user licence in
' the registry. The constructor reads the install folder once from the local-machine registry.
' RunApp picks the tool from the first of two folders where it exists, starts it with the caller's
' arguments and blocks until it exits. It then reads the licence value from the current-user key
' named after the application. RunApp returns True only when that value passes CheckULicFormat, so
' a missing tool or a badly formed value gives False.
Imports System.Configuration.Assemblies
Imports System.Reflection.Assembly
Imports System.IO
Imports Microsoft.Win32
Imports System.CodeDom

Public Class clsSceyeRegisterAppWrapper
	Private m_strAppPath As String
	Private m_strSecondaryAppPath As String
	Private m_strAppName As String
	''' <summary>
	''' Returns an empty string when the key is absent or has no InstPath value.
	''' </summary>
	Private Function GetRegInstPath() As String
		Dim rtnValue As String = ""

		Dim regkey As Microsoft.Win32.RegistryKey
		regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Telratro\sceye5", False)
		If Not IsNothing(regkey) Then
			Dim strPath As String = CStr(regkey.GetValue("InstPath", ""))
			rtnValue = strPath
			regkey.Close()
		End If

		Return rtnValue
	End Function

	''' <summary>
	''' Both folders end in a separator so the tool's file name can be appended directly.
	''' </summary>
	Public Sub New(ByVal strAppName As String)
		Dim strPath As String = GetRegInstPath()
		' With an empty install path, Path.Combine returns just the folder name, so both folders
		' become relative to the current directory.
		Me.m_strAppPath = Path.Combine(strPath, "components") & Path.DirectorySeparatorChar
		Me.m_strSecondaryAppPath = Path.Combine(strPath, "RegisterApp") & Path.DirectorySeparatorChar
		Me.m_strAppName = strAppName
	End Sub

	Public Function RunApp(ByVal strParameter As String) As Boolean
		' strAppPath is now given to the constructor - with default value
		' fail if File not found
		Dim rtnValue As Boolean = False
		' The components folder wins when both copies exist, and the working directory follows
		' whichever file is chosen.
		Dim strRegisterAppFilename As String = Me.m_strAppPath & "SceyeRegisterApp.exe"

        Dim strSecondaryAppFilename As String = Me.m_strSecondaryAppPath & "SceyeRegisterApp.exe"

		Dim strWorkingDirectory As String = Me.m_strAppPath
		Dim strSecondaryWorkDirectory As String = Me.m_strSecondaryAppPath

		Dim myProcessStartInfo As New System.Diagnostics.ProcessStartInfo
		myProcessStartInfo.Arguments = strParameter


		Dim blnAppStarts As Boolean = False
		If File.Exists(strRegisterAppFilename) Then
			myProcessStartInfo.FileName = strRegisterAppFilename
			myProcessStartInfo.WorkingDirectory = strWorkingDirectory
			blnAppStarts = True
		ElseIf File.Exists(strSecondaryAppFilename) Then
			myProcessStartInfo.FileName = strSecondaryAppFilename
			myProcessStartInfo.WorkingDirectory = strSecondaryWorkDirectory
			blnAppStarts = True
		End If

		myProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
		myProcessStartInfo.UseShellExecute = False

		If blnAppStarts Then
			Dim myProcess As System.Diagnostics.Process
			myProcess = Nothing
			myProcess = System.Diagnostics.Process.Start(myProcessStartInfo)

			Dim bAppClosed As Boolean

			bAppClosed = False
			' Polls every 100 ms instead of waiting on an event, which blocks the calling thread
			' for as long as the tool runs. The exit code is never checked.
			Do While Not bAppClosed
				If myProcess.HasExited Then
					bAppClosed = True
				Else
					System.Threading.Thread.Sleep(100)
				End If
			Loop

			Dim strUserLic As String
			strUserLic = ReadULicFromRegistry()

			If CheckULicFormat(strUserLic) Then
				rtnValue = True
			End If

		End If
		Return rtnValue
	End Function

	Private Function ReadULicFromRegistry() As String
		Dim rtnValue As String = ""

		Dim regkey As Microsoft.Win32.RegistryKey
        ' A missing key or value yields an empty string, which CheckULicFormat rejects.
        regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\" & Me.m_strAppName, False)
		If Not IsNothing(regkey) Then
			Dim strULic As String = CStr(regkey.GetValue("UserLic", "", Microsoft.Win32.RegistryValueOptions.None))
			If Not strULic Is Nothing Then
				rtnValue = strULic
			End If
		End If

		Return rtnValue
	End Function

    Private Function CheckULicFormat(ByVal strULic As String) As Boolean
        Dim rtnValue As Boolean = False
        If strULic.Length > 0 Then
            strULic = strULic.ToUpper
            If strULic.Length = 13 Then

                ' For example, "ulic1234-5678" is uppercased and has 13 characters. Removing
                ' "ULIC" leaves "1234-5678", which splits into two numeric parts, so it passes. A
                ' second dash would give three parts and fail.
                If strULic.StartsWith("ULIC") Then
                    Dim strA As String
                    strA = strULic.Replace("ULIC", "")
                    If strA.Contains("-") Then
                        Dim Arr() As String = strA.Split("-")
                        If Arr.GetLength(0) = 2 Then
                            If IsNumeric(Arr(0)) And IsNumeric(Arr(1)) Then
                                rtnValue = True
                            End If
                        End If
                    End If
                End If


            End If
        End If
        Return rtnValue
    End Function


End Class
