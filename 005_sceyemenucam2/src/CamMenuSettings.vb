' Holds one application profile of camera menu settings, validates values in their property
' setters and records which settings changed in a dirty list. A setter adds a Setting entry only
' when the value really differs, so callers can use HasPendingChanges, the IsSettingDirty_
' functions or GetChangesAndClearDirtyList to see just the changes and then clear them. Each
' profile has its own registry key under the current user. Setting AppName reopens m_RegAccess on
' that key, and SaveToReg and LoadFromReg write and read the values there as strings. Heller and
' Dunkler step Brightness, first raising GetCurrentBrightness when it holds the automatic value
' 65536.
Imports Microsoft.Win32

Friend Class CamMenuSettings
    'represents all Menu settings which need to be stored per application
    'to do that collect all settings here so that they only need to be loaded/saved once when switching applications

    'Fields
    Private m_iColormode As Integer
    Private m_iResolution As Integer
    Private m_iLight As Integer
    Private m_iLaser As Integer
    Private m_iFilter As Integer
    Private m_iBrightness As Integer
    Private m_iAutocrop As Integer
        Private m_iWhiteBalance As Integer
    Private m_iOrientation As Integer
    Private m_iContrast As Integer
    Private m_iCompression As Integer
    Private m_iBookmode As Integer
    Private m_iBookmode_CutOff As Integer

    ''' <summary>
    ''' The region is kept as left/top plus width/height, not as edges. SetBookmodeRegion converts
    ''' the right and bottom edges it receives into a size.
    ''' </summary>
    Private m_iBookmode_Left As Integer
    Private m_iBookmode_Top As Integer
    Private m_iBookmode_Width As Integer
    Private m_iBookmode_Height As Integer

    Private m_iSound As Integer

    ''' <summary>
    ''' Writable key of the current profile. SetRegPath replaces it on each AppName change, and
    ''' SaveToReg and LoadFromReg open it if it is still Nothing.
    ''' </summary>
    Private m_RegAccess As RegistryKey
    Private m_strAppName As String
    ''' <summary>
    ''' Parent key of all profiles. It must be set before the first AppName assignment, because
    ''' SetRegPath builds the profile path from it.
    ''' </summary>
    Private m_strDefaultRegPath As String

    ''' <summary>
    ''' Each Setting appears at most once because SetDirty checks Contains first. The list is
    ''' emptied by ClearDirtyList, by GetChangesAndClearDirtyList and at the end of the constructor.
    ''' </summary>
    Private m_colDirtyList As New List(Of Setting)

    'Enumerations
    'ATTENTION: only add at the end of this list if you have to add new items on the end since the int values are saved in the registry and you will run into errors if you do it anywhere else
    Private Enum Setting
        Colormode = 0
        Resolution = 1
        Light = 2
        Laser = 3
        Filter = 4
        Brightness = 5
        Autocrop = 6
            WhiteBalance = 7
        Orientation = 8
        Contrast = 9
        Compression = 10
        Sound = 11
        AppName = 12
        Bookmode = 13
        Bookmode_Cutoff = 14
        Bookmode_Region = 15
    End Enum

    'The menu states, with the values that go to the camera and into the registry
    Public Enum COLORMODE_STATES
        COLORMODE_COLOR = 1
        COLORMODE_GREYSCALE = 2
        COLORMODE_BLACKWHITE = 3
    End Enum

    ''' <summary>
    ''' These are exactly the values the Resolution setter accepts, just as the Colormode setter
    ''' accepts only COLORMODE_STATES. LoadFromReg falls back to 3 when nothing is stored.
    ''' </summary>
    Public Enum RESOLUTION_STATES
        DPI100 = 1
        DPI200 = 2
        DPI300 = 3
        DPI400 = 4
    End Enum

    Public Enum FILTER_STATES
        FILTER_OFF = 0
        FILTER_ON = 2
    End Enum

    ''' <summary>
    ''' The AutoCrop setter accepts 0 through 4, but SaveToReg stores any value above 0 as 1. A
    ''' saved profile therefore reloads as AUTOCROP_ON_ROUND_CORNERS or AUTOCROP_OFF.
    ''' </summary>
    Public Enum AUTOCROP_STATES
        AUTOCROP_OFF = 0
        AUTOCROP_ON_ROUND_CORNERS = 1
        AUTOCROP_ON_RECTANGLES = 2
        AUTOCROP_ON_INTELLIGENT = 3
    End Enum

    Public Enum LASER_STATES
        LASER_OFF = 0
        LASER_ON = 1
    End Enum

    Public Enum LIGHT_STATES
        LIGHT_OFF = 0
        LIGHT_ON = 1
    End Enum

    ''' <summary>
    ''' The only named level is the automatic one. Otherwise the Brightness setter takes manual
    ''' levels 1 through 27, and Heller and Dunkler fetch the real level before stepping away from
    ''' this value.
    ''' </summary>
    Public Enum BRIGHTNESS_STATES
        BRIGHTNESS_AUTO = 65536
    End Enum

    Public Enum ORIENTATION_STATES
        PORTRAIT = 0
        ROTATE90 = 1
        ROTATE270 = 3
    End Enum

    Public Enum BOOKMODE_STATES
        BOOKMODE_OFF = 0
        BOOKMODE_ON = 1
    End Enum

    Public Enum SOUND_STATES
        SOUND_OFF = 0
        SOUND_ON = 1
    End Enum

    ''' <summary>
    ''' LoadFromReg uses WHITEBALANCE_ON_HISO when no value is stored. The WhiteBalance setter
    ''' itself accepts any integer.
    ''' </summary>
    Public Enum WHITEBALANCE_STATES
        WHITEBALANCE_OFF = 0
        WHITEBALANCE_ON_HISO = 2
    End Enum


    Private Sub SetDirty(ByVal aSetting As Setting)

        'adds to dirty list only if the item is not already marked as dirty
        If Not m_colDirtyList.Contains(aSetting) Then
            m_colDirtyList.Add(aSetting)
        End If

    End Sub

    ''' <summary>
    ''' Copies through the target's public setters, so the target applies its own validation. A
    ''' value it rejects, such as Contrast -1 from a fresh source, leaves the target's old value in
    ''' place. Setting AppName on the target also reopens its registry key. Because those setters
    ''' mark the target dirty, the target's list is cleared afterwards and refilled from this
    ''' object's list, so the target reports the same pending changes as the source.
    ''' </summary>
    Public Sub CloneTo(ByRef aCamMenuSettings As CamMenuSettings)

        'fill aCamMenuSettings with the content of self
        With aCamMenuSettings
            .AppName = Me.AppName
            .AutoCrop = Me.AutoCrop
            .Bookmode = Me.Bookmode
            .Bookmode_Cutoff = Me.Bookmode_Cutoff
            .Brightness = Me.Brightness
                .Colormode = Me.Colormode
            .Compression = Me.Compression
            .Contrast = Me.Contrast
            .Filter = Me.Filter
            .Laser = Me.Laser
            .Light = Me.Light
            .Orientation = Me.Orientation
            .Resolution = Me.Resolution
            .Sound = Me.Sound
            .WhiteBalance = Me.WhiteBalance

                Dim aBookmodeRect As New System.Drawing.Rectangle
                ' GetBookmodeRegion yields position and size, and passing Right and Bottom lets
                ' SetBookmodeRegion rebuild the same size. For example, left 50 with width 900
                ' gives right 950, and 950 - 50 = 900.
                Me.GetBookmodeRegion(aBookmodeRect)

                .SetBookmodeRegion(aBookmodeRect.Left, aBookmodeRect.Top, aBookmodeRect.Right, aBookmodeRect.Bottom)

            'transfer the list, clearing it first.
            .m_colDirtyList.Clear()
            If HasPendingChanges() Then
                Dim aSetting As Setting

                    For Each aSetting In m_colDirtyList
                        .m_colDirtyList.Add(aSetting)
                    Next

            End If
        End With

    End Sub 'CloneTo


    ''' <summary>This method gets all changes caused by the use of this objects public method Heller and Dunkler. After calling this function, you can check in parameters (offset 1+) if a change of that parameter occured. Others were untouched and thus you needn't apply changes to them.</summary>
    ''' <remarks>Doesn't change the settings property itself. Treats the object as read-only. Empties the m_colDirtyList after execution.</remarks>
    Public Sub GetChangesAndClearDirtyList(ByRef _colormode As Integer, ByRef _resolution As Integer, ByRef _light As Integer, ByRef _laser As Integer, ByRef _filter As Integer, ByRef _brightness As Integer, ByRef _autocrop As Integer, ByRef _whitebalance As Integer, ByRef _orientation As Integer, ByRef _contrast As Integer, ByRef _compression As Integer, ByRef _sound As Integer)

        'Treating this objects properties as read only, replacing every value in _Colormode... basically equal to the values of THIS

        Dim aItem As Setting
        ' Only outputs whose Setting is dirty are overwritten, and the caller's other arguments
        ' keep what it passed in. For example, after a single Heller call just _brightness
        ' changes. AppName, Bookmode, Bookmode_Cutoff and Bookmode_Region entries match no case
        ' and are skipped, but they are still cleared below.
        For Each aItem In m_colDirtyList
            Select Case aItem
                Case Setting.Colormode
                    _colormode = Me.Colormode
                Case Setting.Resolution
                    _resolution = Me.Resolution
                Case Setting.Light
                    _light = Me.Light
                Case Setting.Laser
                    _laser = Me.Laser
                Case Setting.Filter
                    _filter = Me.Filter
                Case Setting.Brightness
                    _brightness = Me.Brightness
                Case Setting.Autocrop
                    _autocrop = Me.AutoCrop
                    Case Setting.WhiteBalance
                        _whitebalance = Me.WhiteBalance
                Case Setting.Orientation
                    _orientation = Me.Orientation
                Case Setting.Contrast
                    _contrast = Me.Contrast
                Case Setting.Compression
                    _compression = Me.Compression
                Case Setting.Sound
                    _sound = Me.Sound
            End Select
        Next
        ' After this, a second call returns no changes until some setter changes a value again.
        m_colDirtyList.Clear()
    End Sub 'GetChangesAndClearDirtyList
    ''' <summary>
    ''' Raised by Heller and Dunkler when Brightness is 65536. A handler writes the camera's current
    ''' manual level into iBrightness so the step starts from it. With no handler, the value stays
    ''' 65536.
    ''' </summary>
    Public Event GetCurrentBrightness(ByRef iBrightness As Integer)

    Public Sub ClearDirtyList()

        m_colDirtyList.Clear()

    End Sub

    Private Function IsSettingDirty(ByVal aSetting As Setting) As Boolean
        Dim bIsDirty As Boolean = False
        If m_colDirtyList.Contains(aSetting) Then
            bIsDirty = True
        End If
        Return bIsDirty
    End Function


#Region "Properties"
    ''' <summary>
    ''' Fills the caller's Rectangle from the stored position and size, with no validation and no
    ''' dirty-list effect.
    ''' </summary>
    Public Sub GetBookmodeRegion(ByRef aRegion As Rectangle)
        With aRegion
            .Location = New Point(Me.m_iBookmode_Left, m_iBookmode_Top)
            .Width = Me.m_iBookmode_Width
            .Height = Me.m_iBookmode_Height
        End With
    End Sub

    ''' <summary>
    ''' Takes edges but stores a size: width = iRight - iLeft and height = iBottom - iTop, so (50,
    ''' 50, 950, 950) gives 900 by 900. Each field is compared separately, and any change marks the
    ''' single Bookmode_Region entry dirty.
    ''' </summary>
    Public Sub SetBookmodeRegion(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iRight As Integer, ByVal iBottom As Integer)
        If m_iBookmode_Left <> iLeft Then
            m_iBookmode_Left = iLeft
            SetDirty(Setting.Bookmode_Region)
        End If
        If m_iBookmode_Top <> iTop Then
            m_iBookmode_Top = iTop
            SetDirty(Setting.Bookmode_Region)
        End If
        If m_iBookmode_Width <> iRight - iLeft Then
            m_iBookmode_Width = iRight - iLeft
            SetDirty(Setting.Bookmode_Region)
        End If
        If m_iBookmode_Height <> iBottom - iTop Then
            m_iBookmode_Height = iBottom - iTop
            SetDirty(Setting.Bookmode_Region)
        End If
    End Sub

    ''' <summary>
    ''' These checks only read the dirty list and leave it unchanged, unlike
    ''' GetChangesAndClearDirtyList. Bookmode_Cutoff changes are visible only through
    ''' IsSettingDirty_CutOff.
    ''' </summary>
    Public Function IsSettingDirty_Contrast() As Boolean
        Return IsSettingDirty(Setting.Contrast)
    End Function
    Public Function IsSettingDirty_CutOff() As Boolean
        Return IsSettingDirty(Setting.Bookmode_Cutoff)
    End Function

    Public Function IsSettingDirty_Brightness() As Boolean
        Return IsSettingDirty(Setting.Brightness)
    End Function

    Public Function IsSettingDirty_Laser() As Boolean
        Return IsSettingDirty(Setting.Laser)
    End Function

    Public Function IsSettingDirty_Light() As Boolean
        Return IsSettingDirty(Setting.Light)
    End Function

    Public Function IsSettingDirty_Colormode() As Boolean
        Return IsSettingDirty(Setting.Colormode)
    End Function

    Public Function IsSettingDirty_Resolution() As Boolean
        Return IsSettingDirty(Setting.Resolution)
    End Function

    Public Function IsSettingDirty_Filter() As Boolean
        Return IsSettingDirty(Setting.Filter)
    End Function

    Public Function IsSettingDirty_AutoCrop() As Boolean
        Return IsSettingDirty(Setting.Autocrop)
    End Function
    Public Function IsSettingDirty_WhiteBalance() As Boolean
        Return IsSettingDirty(Setting.WhiteBalance)
    End Function

    Public Function IsSettingDirty_Orientation() As Boolean
        Return IsSettingDirty(Setting.Orientation)
    End Function

    Public Function IsSettingDirty_Compression() As Boolean
        Return IsSettingDirty(Setting.Compression)
    End Function

    Public Function IsSettingDirty_Sound() As Boolean
        Return IsSettingDirty(Setting.Sound)
    End Function

    Public Function IsSettingDirty_Bookmode() As Boolean
        Return IsSettingDirty(Setting.Bookmode)
    End Function

    Public Sub New()
        'initialise defaults to -1
        m_iColormode = -1
        m_iResolution = -1
        m_iLight = -1
        m_iLaser = -1
        ' From here some defaults go through setters instead of fields. The Brightness setter
        ' rejects -1, so m_iBrightness keeps its initial 0.
        Filter = -1
        Brightness = -1
        Orientation = -1
        m_iAutocrop = -1
        WhiteBalance = -1
        m_iContrast = -1
        Sound = -1
        Compression = -1
        Bookmode_Cutoff = 50 '  define a reasonable default
        ' Becomes a 900 by 900 region at 50, 50, because the setter turns the edges into a size.
        SetBookmodeRegion(50, 50, 950, 950) 'define a useful default


        'registry settings for camera menu
        'create the registry paths if it has not yet been created..

        'If the registry path was not found, create it.
        EnsureRegKey("Software\Telratro")

        EnsureRegKey("Software\Telratro\Sceye5")

        EnsureRegKey("Software\Telratro\Sceye5\sceye_menu2")

        ' Must be assigned before AppName below, whose setter calls SetRegPath with this path.
        m_strDefaultRegPath = "Software\Telratro\Sceye5\sceye_menu2"

        'set the default application profile settings.
        m_strAppName = "Default"
        ' m_strAppName was just set to a different value, so this assignment counts as a change.
        ' It runs SetRegPath, which opens m_RegAccess.
        AppName = ""
        ' Drops the dirty entries the default assignments above created, so a new object reports
        ' no pending changes.
        m_colDirtyList.Clear()
    End Sub

    ''' <summary>
    ''' Like most setters here, it stores the value and marks it dirty only when the value differs.
    ''' This one has no range check.
    ''' </summary>
    Public Property Bookmode_Cutoff() As Integer
        Get
            Return m_iBookmode_CutOff
        End Get
        Set(ByVal value As Integer)
            If Me.Bookmode_Cutoff <> value Then
                m_iBookmode_CutOff = value
                SetDirty(Setting.Bookmode_Cutoff)
            End If

        End Set
    End Property

    Public Property Bookmode() As Integer
        Get
            Return m_iBookmode
        End Get
        Set(ByVal value As Integer)
            If Me.Bookmode <> value Then
                m_iBookmode = value
                SetDirty(Setting.Bookmode)
            End If
        End Set
    End Property

    Public Property Compression() As Integer
        Get
            Return m_iCompression
        End Get
        Set(ByVal value As Integer)
            If Me.Compression <> value Then
                m_iCompression = value
                SetDirty(Setting.Compression)
            End If
        End Set
    End Property

    Public Property Sound() As Integer
        Get
            Return m_iSound
        End Get
        Set(ByVal value As Integer)
            If Me.Sound <> value Then
                m_iSound = value
                SetDirty(Setting.Sound)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Changing the name switches profiles: SetRegPath closes the old key and opens, creating if
    ''' needed, a subkey of the new name. Later SaveToReg and LoadFromReg calls then act on that
    ''' profile. Assigning the same name does nothing.
    ''' </summary>
    Public Property AppName() As String
        Get
            Return m_strAppName
        End Get
        Set(ByVal value As String)
            If Me.AppName <> value Then
                m_strAppName = value
                SetRegPath()
                SetDirty(Setting.AppName)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Accepts 0 to 100 inclusive. Any other value is ignored without error and the old value
    ''' stays.
    ''' </summary>
    Public Property Contrast() As Integer
        Get
            Return m_iContrast
        End Get
        Set(ByVal value As Integer)
            If value <> Contrast Then
                If value >= 0 And value <= 100 Then
                    m_iContrast = value
                    SetDirty(Setting.Contrast)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts 0 through 4, and other values are silently ignored.
    ''' </summary>
    Public Property AutoCrop() As Integer
        Get
            Return m_iAutocrop
        End Get
        Set(ByVal value As Integer)
            If Me.AutoCrop <> value Then
                If value = 0 Or value = 1 Or value = 2 Or value = 3 Or value = 4 Then
                    m_iAutocrop = value
                        SetDirty(Setting.Autocrop)
                End If
            End If
        End Set
    End Property

        Public Property WhiteBalance() As Integer
            Get
                Return m_iWhiteBalance
            End Get
            Set(ByVal value As Integer)
                If Me.WhiteBalance <> value Then
                    m_iWhiteBalance = value
                    SetDirty(Setting.WhiteBalance)

                End If
            End Set
        End Property

    Public Property Orientation() As Integer
        Get
            Return m_iOrientation
        End Get
        Set(ByVal value As Integer)
            If Me.Orientation <> value Then
                m_iOrientation = value
                SetDirty(Setting.Orientation)
            End If
        End Set
    End Property

    Public Property Colormode() As Integer
        Get
            Return m_iColormode
        End Get
        Set(ByVal value As Integer)
            ' Only 1, 2 or 3 are stored, and other values leave the current mode unchanged.
            If Not Me.Colormode = value Then
                If value = 1 Or value = 2 Or value = 3 Then
                    m_iColormode = value
                    SetDirty(Setting.Colormode)
                End If
            End If
        End Set
    End Property

    Public Property Resolution() As Integer
        Get
            Return m_iResolution
        End Get
        Set(ByVal value As Integer)

            ' Only 1 through 4 are stored, and other values are ignored.
            If Not Me.Resolution = value Then
                If value = 1 Or value = 2 Or value = 3 Or value = 4 Then
                    m_iResolution = value
                    SetDirty(Setting.Resolution)
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Accepts manual levels 1 to 27 or the automatic 65536. Zero, negatives, 28 and other values
    ''' above are ignored.
    ''' </summary>
    Public Property Brightness() As Integer
        Get
            Return m_iBrightness
        End Get
        Set(ByVal value As Integer)

            If Not Me.Brightness = value Then
                If (value > 0 And value < 28) Or value = 65536 Then 'das defaultmässige 65536, falls miteingestellt. Au weia
                    m_iBrightness = value
                    SetDirty(Setting.Brightness)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' No validation: any differing value is stored and marked dirty.
    ''' </summary>
    Public Property Filter() As Integer
        Get
            Return m_iFilter
        End Get
        Set(ByVal value As Integer)

            If Not Me.Filter = value Then
                m_iFilter = value
                SetDirty(Setting.Filter)
            End If

        End Set
    End Property

    Public Property Laser() As Integer
        Get
            Return m_iLaser
        End Get
        Set(ByVal value As Integer)

            If Not Me.Laser = value Then
                ' Only 0 or 1 is stored, and other values are ignored.
                If value = 0 Or value = 1 Then
                    m_iLaser = value
                    SetDirty(Setting.Laser)
                End If
            End If
        End Set
    End Property

    Public Property Light() As Integer
        Get
            Return m_iLight
        End Get
        Set(ByVal value As Integer)

            If Not Me.Light = value Then
                ' Only 0 or 1 is stored, and other values are ignored.
                If value = 0 Or value = 1 Then
                    m_iLight = value
                    SetDirty(Setting.Light)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Steps Brightness up by one: 10 becomes 11, 26 becomes 27, and 27 stays because the check
    ''' below fails. From 65536 the level is first fetched through GetCurrentBrightness; a handler
    ''' returning 5 leads to 6. With no handler, 65536 fails the check and nothing is stepped.
    ''' </summary>
    Public Sub Heller()
        'Aktuelle Helligkeit holen
        Dim iBrightness As Integer

            iBrightness = Me.Brightness

        If iBrightness = 65536 Then 'Das Default-Level für den DirectStream kann bei Aufruf des Menüs beliebig sein. 
            'Event Auslösen, damit im DirectStream der aktuell gesetzte Wert abgeholt wird.
            RaiseEvent GetCurrentBrightness(iBrightness)
        End If

        'Je hell, desto größer (29 = dunkelste, 1 = hellste)
        If iBrightness < 27 Then
           
                Me.Brightness = iBrightness + 1

            SetDirty(Setting.Brightness)
        End If

    End Sub 'Heller


    ''' <summary>
    ''' Steps Brightness down by one: 2 becomes 1, and 1 stays because the check below fails. A
    ''' level fetched through GetCurrentBrightness is stored only if the result lies in the setter's
    ''' range of 1 to 27.
    ''' </summary>
    Public Sub Dunkler()
        'Aktuelle Helligkeit holen
        Dim iBrightness As Integer
        

            iBrightness = Me.Brightness
        If iBrightness = 65536 Then 'Das Default-Level für den DirectStream kann bei Aufruf des Menüs beliebig sein. 
            'Event Auslösen, damit im DirectStream der aktuell gesetzte Wert abgeholt wird.
            RaiseEvent GetCurrentBrightness(iBrightness)
        End If


        'Je dunkler, desto kleiner (29 = dunkelste, 1 = hellste)
        If iBrightness > 1 Then
           
                Me.Brightness = iBrightness - 1

            SetDirty(Setting.Brightness)
        End If
    End Sub 'Dunkler

    ''' <summary>
    ''' True when any setting changed since the last clear. This includes AppName and book mode
    ''' entries that GetChangesAndClearDirtyList does not report.
    ''' </summary>
    Public Function HasPendingChanges() As Boolean
        Dim bRes As Boolean = False

        If m_colDirtyList.Count > 0 Then
            'if any items on the list, return True
            bRes = True
        End If 'If m_colDirtyList.Count > 0 Then
        Return bRes
    End Function

    ''' <summary>
    ''' Creates the given key below the current user if it is missing, closing every key opened.
    ''' </summary>
    Private Sub EnsureRegKey(ByVal strPath As String)
        ' The key is opened read-only just to test whether it exists, and CreateSubKey adds it
        ' along with any missing parent keys. The handle is closed either way, because callers
        ' open their own keys afterwards.
        Dim aKey As RegistryKey = Registry.CurrentUser.OpenSubKey(strPath)
        If aKey Is Nothing Then aKey = Registry.CurrentUser.CreateSubKey(strPath)
        If aKey IsNot Nothing Then aKey.Close()
    End Sub

    Private Sub SetRegPath()
        'Set registry path if the registry path was not found, create it.

        'If the registry path was not found, create it.
        EnsureRegKey(m_strDefaultRegPath & "\" & m_strAppName)

        ' Closes the previous profile's handle before the profile key is reopened with write
        ' access, so repeated AppName changes do not leave keys open.
        If Not m_RegAccess Is Nothing Then
            m_RegAccess.Close()
            m_RegAccess = Nothing
        End If
        'open again the given space to change
        'Bite read more about it here:
        '<a href="http://msdn.microsoft.com/en-us/library/microsoft.win32.registry.aspx">http://msdn.microsoft.com/en-us/library/microsoft.win32.registry.aspx</a> 
        m_RegAccess = Registry.CurrentUser.OpenSubKey(m_strDefaultRegPath & "\" & m_strAppName, True)
    End Sub

    ''' <summary>
    ''' Opens the profile key if needed, then writes each value as a string named after the setting,
    ''' including -1 for settings never loaded. AutoCrop is reduced to 0 or 1, so 3
    ''' (AUTOCROP_ON_INTELLIGENT) is saved as 1. The result is True once every write finishes, and a
    ''' failing write throws instead of returning False.
    ''' </summary>
    Public Function SaveToReg() As Boolean
        Dim bRes As Boolean = False

        If m_RegAccess Is Nothing Then
            SetRegPath()
        End If

        m_RegAccess.SetValue("Colormode", CStr(Me.Colormode), RegistryValueKind.String)
        m_RegAccess.SetValue("Resolution", CStr(Me.Resolution), RegistryValueKind.String)
        m_RegAccess.SetValue("Filter", CStr(Me.Filter), RegistryValueKind.String)
        m_RegAccess.SetValue("Laser", CStr(Me.Laser), RegistryValueKind.String)
        m_RegAccess.SetValue("Light", CStr(Me.Light), RegistryValueKind.String)
        If Me.AutoCrop > 0 Then
            m_RegAccess.SetValue("Autocrop", "1", RegistryValueKind.String)
        Else
            m_RegAccess.SetValue("Autocrop", "0", RegistryValueKind.String)
        End If
        m_RegAccess.SetValue("Brightness", CStr(Me.Brightness), RegistryValueKind.String)
        m_RegAccess.SetValue("Contrast", CStr(Me.Contrast), RegistryValueKind.String)
        m_RegAccess.SetValue("Orientation", CStr(Me.Orientation), RegistryValueKind.String)
        m_RegAccess.SetValue("Sound", CStr(Me.Sound), RegistryValueKind.String)
        m_RegAccess.SetValue("Compression", CStr(Me.Compression), RegistryValueKind.String)
        m_RegAccess.SetValue("Bookmode_CutOff", CStr(Me.Bookmode_Cutoff), RegistryValueKind.String)

        ' The region is saved as position and size, matching the fields, not the edges that
        ' SetBookmodeRegion takes.
        m_RegAccess.SetValue("Bookmode_left", CStr(Me.m_iBookmode_Left), RegistryValueKind.String)
        m_RegAccess.SetValue("Bookmode_top", CStr(Me.m_iBookmode_Top), RegistryValueKind.String)
        m_RegAccess.SetValue("Bookmode_width", CStr(Me.m_iBookmode_Width), RegistryValueKind.String)
        m_RegAccess.SetValue("Bookmode_height", CStr(Me.m_iBookmode_Height), RegistryValueKind.String)

        m_RegAccess.SetValue("WhiteBalance", CStr(Me.m_iWhiteBalance), RegistryValueKind.String)

        bRes = True
        SaveToReg = bRes
    End Function

    ''' <summary>
    ''' Reads each value back through the setters, so unchanged values stay clean and only real
    ''' differences enter the dirty list. A value a setter rejects leaves the current value in
    ''' place. Missing values fall back to the given defaults, such as 65536 (BRIGHTNESS_AUTO) for
    ''' Brightness and 3 (DPI300) for Resolution. CInt throws if a stored string is not numeric.
    ''' </summary>
    Public Function LoadFromReg() As Boolean
        Dim bRes As Boolean = False

        If m_RegAccess Is Nothing Then
            SetRegPath()
        End If
        Me.Colormode = CInt(m_RegAccess.GetValue("Colormode", "1"))
        Me.Resolution = CInt(m_RegAccess.GetValue("Resolution", "3"))
        Me.Filter = CInt(m_RegAccess.GetValue("Filter", "0"))
        Me.Laser = CInt(m_RegAccess.GetValue("Laser", "1"))
        Me.Light = CInt(m_RegAccess.GetValue("Light", "1"))
        Me.AutoCrop = CInt(m_RegAccess.GetValue("Autocrop", "0"))
        Me.Brightness = CInt(m_RegAccess.GetValue("Brightness", "65536"))
        Me.Contrast = CInt(m_RegAccess.GetValue("Contrast", "20"))
        Me.Orientation = CInt(m_RegAccess.GetValue("Orientation", "0"))
        Me.Sound = CInt(m_RegAccess.GetValue("Sound", "1"))
        Me.Compression = CInt(m_RegAccess.GetValue("Compression", "7"))
            Me.WhiteBalance = CInt(m_RegAccess.GetValue("WhiteBalance", "2"))


        ' Book mode values are not read from the registry. Bookmode_Cutoff goes through its setter
        ' and may be marked dirty, while the region is written straight to the fields and marks
        ' nothing. The result is the same 50, 50, 900 by 900 region the constructor sets.
        Me.Bookmode_Cutoff = 50
        m_iBookmode_Left = 50
        m_iBookmode_Top = 50
        m_iBookmode_Width = 900
        m_iBookmode_Height = 900

        bRes = True
        LoadFromReg = bRes
    End Function

#End Region

End Class
