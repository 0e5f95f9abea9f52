''' <summary>
''' Stores short tip texts for one program in the current user's registry and fetches new ones from
''' a web service. Init builds a Tipps key for the program with two subkeys: New holds fetched tips
''' not yet shown, and History holds tips already handed out. In both subkeys each value name is a
''' tip ID and its data is the tip text. LoadTippsFromServer asks the service for IDs above the
''' highest ID found in either subkey and writes each fetched text into New. GetNextNewTipp hands
''' out an entry of New and can move it into History, so each tip stays in one of the keys and is
''' not fetched again. Every public method except the property setters and SetProgData uses the key
''' handles that Init opens, so they depend on Init having succeeded in the constructor.
''' </summary>
Public Class LandatorDBService_Manager
    ''' <summary>
    ''' A new proxy is created on every LoadTippsFromServer call and replaces the previous one.
    ''' </summary>
    Private TipService As LandatorDBService.Service
    ''' <summary>
    ''' Set only after all three keys are open, so a second Init call returns True at once, while a
    ''' failed one can be retried.
    ''' </summary>
    Private InitDone As Boolean = False

    ''' <summary>
    ''' Opened writable by Init and kept open for the object's lifetime; they stay Nothing if Init
    ''' fails before opening them.
    ''' </summary>
    Private RegKey_Tipps As Microsoft.Win32.RegistryKey
    Private RegKey_New As Microsoft.Win32.RegistryKey
    Private RegKey_History As Microsoft.Win32.RegistryKey

    Private m_strLanguage As String
    Private m_strProgramName As String
    ''' <summary>
    ''' 0, 1 or 2 from the program name; any other name leaves the Integer default of 0.
    ''' </summary>
    Private m_iAppID As Integer
    ''' <summary>
    ''' Serial number, camera type and version are sent along with every service call in
    ''' LoadTippsFromServer.
    ''' </summary>
    Private m_iSerialNumber As Integer
    Private m_iCamType As Integer
    Private m_strProgVersion As String

    Public WriteOnly Property SerialNumber() As Integer
        Set(ByVal value As Integer)
            m_iSerialNumber = value
        End Set
    End Property
    Public WriteOnly Property CamType() As Integer
        Set(ByVal value As Integer)
            m_iCamType = value
        End Set
    End Property
    Public WriteOnly Property ProgVersion() As String
        Set(ByVal value As String)
            m_strProgVersion = value
        End Set
    End Property

    ''' <summary>
    ''' The setters only store values, so calling this after construction affects only later
    ''' LoadTippsFromServer calls.
    ''' </summary>
    Public Sub SetProgData(ByVal iSerialNumber As Integer, ByVal iCamType As Integer)
        Me.CamType = iCamType
        Me.SerialNumber = iSerialNumber
    End Sub

    ''' <summary>
    ''' The name is compared in lower case for the ID, but Init receives it unchanged and uses it as
    ''' the subkey name. The Boolean from Init is not checked here.
    ''' </summary>
    Public Sub New(ByVal strProgramName As String, ByVal strLanguage As String)
        m_strLanguage = strLanguage.ToLower
        Dim strTemp As String = strProgramName.ToLower
        ' Example: "VelriVel" becomes "velrivel" and gives m_iAppID = 1.
        If strTemp = "landator-explorer" Then
            m_iAppID = 0
        ElseIf strTemp = "velrivel" Then
            m_iAppID = 1
        ElseIf strTemp = "landator-presenter" Then
            m_iAppID = 2
        End If
        Me.Init(strProgramName)
        Me.CamType = 0
        Me.SerialNumber = 0
        ' The version string comes from this application's own assembly version.
        Me.ProgVersion = My.Application.Info.Version.ToString
    End Sub

    Private Function Init(ByVal strProgramName As String) As Boolean
        If InitDone Then
            Return True
        End If
        ' Any exception while creating or opening keys ends in the final Return False with
        ' InitDone still False.
        Try
            'HKEY_CURRENT_USER\Software\Telratro\landator5\Tipps
            If RegKey_Tipps Is Nothing Then
                ' The chain is built one level at a time because CheckCreate opens its base key,
                ' which must already exist.
                If CheckCreate("Software", "Telratro") = False Then
                    Return False
                End If
                If CheckCreate("Software\Telratro", "landator5") = False Then
                    Return False
                End If
                If CheckCreate("Software\Telratro\landator5", "Tipps") = False Then
                    Return False
                End If
                If CheckCreate("Software\Telratro\landator5\Tipps\", strProgramName) = False Then
                    Return False
                End If
                If CheckCreate("Software\Telratro\landator5\Tipps\" & strProgramName, "New") = False Then
                    Return False
                End If
                If CheckCreate("Software\Telratro\landator5\Tipps\" & strProgramName, "History") = False Then
                    Return False
                End If
                'RegKey Tipps
                RegKey_Tipps = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\landator5\Tipps\" & strProgramName, True)
            End If

            'Test Iniwerte setzen
            Dim clsTest As New ClsRegistry
            clsTest.WriteStrValue("Software\Telratro\landator5\Tipps\" & strProgramName & "\New", "Init", "1", True)
            clsTest.WriteStrValue("Software\Telratro\landator5\Tipps\" & strProgramName & "\History", "Init", "1", True)
            clsTest.DeleteStrValue("Software\Telratro\landator5\Tipps\" & strProgramName & "\New", "Init", True)
            clsTest.DeleteStrValue("Software\Telratro\landator5\Tipps\" & strProgramName & "\History", "Init", True)

            ' Whether or not the creation branch ran, the Tipps handle is closed and reopened
            ' writable before New and History are opened from it.
            If RegKey_Tipps IsNot Nothing Then RegKey_Tipps.Close()
            RegKey_Tipps = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\landator5\Tipps\" & strProgramName, True)
            RegKey_New = RegKey_Tipps.OpenSubKey("New", True) 'Neue Tipps
            RegKey_History = RegKey_Tipps.OpenSubKey("History", True)
            InitDone = True
            Return True
        Catch ex As Exception
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Opens BaseFolder read-only to test for the child, and reopens it writable only when the
    ''' child must be created. A missing BaseFolder makes xBase Nothing, and the resulting exception
    ''' becomes False. Example: CheckCreate("Software", "X") creates HKCU\Software\X if absent and
    ''' returns True.
    ''' </summary>
    Private Function CheckCreate(ByVal BaseFolder As String, ByVal CheckCreateFolder As String) As Boolean
        Try
            Dim xBase As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(BaseFolder)
            Dim x As Microsoft.Win32.RegistryKey = xBase.OpenSubKey(CheckCreateFolder)
            xBase.Close()
            If x Is Nothing Then
                xBase = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(BaseFolder, True)
                x = xBase.CreateSubKey(CheckCreateFolder)
                xBase.Close()
                If x Is Nothing Then
                    Return False
                End If
            End If
            x.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A missing value reads as "yes", so the first call on a fresh key returns True and writes
    ''' "no". Every later call, and any stored value other than "yes", gives False.
    ''' </summary>
    Public Function Check4FirstStart() As Boolean
        Dim strValue As String = CType(RegKey_Tipps.GetValue("FirstStart", "yes"), String)
        If strValue = "yes" Then
            RegKey_Tipps.SetValue("FirstStart", "no")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns how many tips were written to New. An exception beeps and returns the count so far,
    ''' and tips already written stay in New. Example: a reply "12;13; ;" splits into "12", "13", "
    ''' " and "". The blank parts are skipped after Trim, so two texts are fetched and 2 is
    ''' returned.
    ''' </summary>
    Public Function LoadTippsFromServer() As Long
        Dim lNewTipps As Integer = 0
        Try
            TipService = New LandatorDBService.Service
            TipService.Credentials = New System.Net.NetworkCredential
            ' The service Timeout is in milliseconds, so each call may take up to 10 seconds.
            TipService.Timeout = 10000

            'Höchste uns bekannte TippID abrufen
            Dim HighestKnownTippID As Integer = Me.GetHighestKnownTippID
            'Nach neuen Tipps fragen
            Dim strNewTipps As String = TipService.GetNewTipIDsV2("4", HighestKnownTippID, m_strLanguage, m_iAppID, m_iSerialNumber, m_iCamType, m_strProgVersion)
            'Ergebnis splitten
            Dim arNewTipps() As String = strNewTipps.Split(";"c)
            For Each strTipID As String In arNewTipps
                strTipID = strTipID.Trim
                If strTipID.Length > 0 Then
                    'Neue Tipps in [New] hinzufügen:
                    Dim strText As String = TipService.GetTipTextV2(CType(strTipID, Integer), m_strLanguage, m_iAppID, m_iSerialNumber, m_iCamType, m_strProgVersion)
                    ' SetValue replaces an existing value of the same name, so a repeated ID
                    ' overwrites its text rather than adding a duplicate.
                    RegKey_New.SetValue(strTipID, strText)
                    lNewTipps += 1
                End If
            Next
        Catch ex As Exception
            Beep()
            'Keine neuen Tipps vorhanden
        End Try
        Return lNewTipps
    End Function

    ''' <summary>
    ''' Takes the maximum over the value names of both History and New, starting at 0, so empty keys
    ''' give 0. Example: History {3, 7} and New {9} give 9. A name that is not an integer string
    ''' throws, and LoadTippsFromServer turns that into zero new tips.
    ''' </summary>
    Private Function GetHighestKnownTippID() As Integer
        Dim lID As Integer = 0
        Dim iTempID As Integer = 0
        Dim arStrIDs() As String
        arStrIDs = RegKey_History.GetValueNames
        For Each strID As String In arStrIDs
            iTempID = CType(strID, Integer)
            If iTempID > lID Then lID = iTempID
        Next
        arStrIDs = RegKey_New.GetValueNames
        For Each strID As String In arStrIDs
            iTempID = CType(strID, Integer)
            If iTempID > lID Then lID = iTempID
        Next
        Return lID
    End Function

    ''' <summary>
    ''' Joins the History texts with CRLF in the order GetValueNames returns them; an empty History
    ''' gives "".
    ''' </summary>
    Public Function GetAllTippsFromHistory() As String
        Dim strTipps As String = ""
        Dim iNumTipps As Integer
        iNumTipps = RegKey_History.ValueCount
        Dim arWerte() As String = RegKey_History.GetValueNames()
        For iCount As Integer = 0 To iNumTipps - 1
            If strTipps.Length > 0 Then
                strTipps &= vbCrLf
            End If
            strTipps += RegKey_History.GetValue(arWerte(iCount))
        Next
        Return strTipps
    End Function

    ''' <summary>
    ''' The Catch also covers RegKey_New being Nothing after a failed Init, which then counts as
    ''' zero tips.
    ''' </summary>
    Public Function GetNumberOfNewTipps() As Long
        Try
            Dim intNumTipps As Integer = RegKey_New.ValueCount
            If intNumTipps > 0 Then
                Return intNumTipps
            Else
                Return 0
            End If
        Catch ex As Exception
            'Key not found
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when New is empty. It picks the first name in GetValueNames order, which is not
    ''' necessarily the lowest ID. When MoveTipp2History is False the tip stays in New, and the next
    ''' call returns it again.
    ''' </summary>
    Public Function GetNextNewTipp(ByVal MoveTipp2History As Boolean) As String
        If Me.GetNumberOfNewTipps = 0 Then Return ""
        Dim strResult As String
        Dim arValueNames() As String = RegKey_New.GetValueNames
        strResult = CType(RegKey_New.GetValue(arValueNames(0)), String)
        If MoveTipp2History Then
            ' The tip is written to History before it is deleted from New, so a failing delete
            ' leaves it in both keys rather than in neither.
            RegKey_History.SetValue(arValueNames(0), strResult)
            RegKey_New.DeleteValue(arValueNames(0))
        End If
        Return strResult
    End Function

End Class
