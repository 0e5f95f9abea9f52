''' <summary>
''' Locates an ini file next to the running application, holds a username and password set by the
''' caller, and checks the registry for a successful .NET Framework 3.0 installation. The
''' constructor only records the file name. Until CheckIniFilePresent runs, IniFilePresent reports
''' False and IniPathAndFilename reports an empty string.
''' </summary>
Public Class clsDocuwareControl


    'the name of the path of the ini file
    Dim m_strIniPath As String = ""

    'whether the folder of the ini file exists
    Dim m_bIniFilePresent As Boolean = False

    ''' <summary>
    ''' Holds the file name only; CheckIniFilePresent joins it to the application directory.
    ''' </summary>
    Dim m_strIniFilename As String


    Dim m_strUsername As String
    Dim m_strPassword As String


    Public ReadOnly Property IniPathAndFilename() As String
        Get
            Return m_strIniPath
        End Get
    End Property

    Public ReadOnly Property IniFilePresent() As Boolean
        Get
            Return m_bIniFilePresent
        End Get
    End Property

    ''' <summary>
    ''' Sets the flag and the full path only when the file exists. A later call made after the file
    ''' is gone leaves the earlier result in place.
    ''' </summary>
    Sub CheckIniFilePresent()
        Dim strApplicationPath As String = My.Application.Info.DirectoryPath
        Dim strIniPath_new As String = strApplicationPath + "\" + m_strIniFilename
        If (System.IO.File.Exists(strIniPath_new)) Then
            m_bIniFilePresent = True
            m_strIniPath = strIniPath_new
        End If
    End Sub

    Sub New()
        Me.New("presenter.ini")
    End Sub

    Sub New(ByVal strIniFilename As String)
        m_strIniFilename = strIniFilename
        m_strUsername = ""
        m_strPassword = ""
    End Sub

    Public Property Username() As String
        Get
            Return m_strUsername
        End Get
        Set(ByVal value As String)
            m_strUsername = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_strPassword
        End Get
        Set(ByVal value As String)
            m_strPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when InstallSuccess under the v3.0 setup key converts to 1. A missing or
    ''' unreadable key, or a non-numeric value, gives False. When the value is absent, the "0"
    ''' default converts to 0, which also gives False.
    ''' </summary>
    Public Function DotNet30Present() As Boolean
        Dim dotNetSetupKey As Microsoft.Win32.RegistryKey
        Dim bDotNet30Present As Boolean = False
        dotNetSetupKey = Nothing

        Try
            dotNetSetupKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey( _
                    "Software\Microsoft\NET Framework Setup\NDP\v3.0\Setup", False)
        Catch ex As Exception
            dotNetSetupKey = Nothing
        End Try

        If dotNetSetupKey Is Nothing Then

            Return bDotNet30Present
        End If

        Dim value As Object = Nothing

        Try
            ' Will return nothing with failing Code.
            value = dotNetSetupKey.GetValue("InstallSuccess", "0")
        Catch ex As Exception
            value = Nothing
        End Try
        dotNetSetupKey.Close()

        If value Is Nothing Then
            Return bDotNet30Present
        End If

        Dim num As Integer

        Try
            num = CInt(value)
            If num = 1 Then
                bDotNet30Present = True

            End If
        Catch ex As Exception
        End Try

        Return bDotNet30Present
    End Function

End Class
