''' <summary>
''' Keeps a set of imaging and application settings in memory, checks each value in its property
''' setter, and stores them in the registry through ClsRegistry, either as main values or under
''' numbered "Profile_NN" keys. The constructor creates the Registry and Paths helpers and records
''' whether stored settings already exist. On a fresh registry, SetDefaultRegistrySettings seeds the
''' main values and seven profiles, so a later LoadSettingsFromReg reads those instead of its own
''' per-call fallbacks. Loads go through the validating setters, so bad stored values are clamped,
''' replaced or ignored. The setters of device-related values raise public dirty flags, and
''' GetSettings returns a copy made from the backing fields without raising them.
''' </summary>
Public Class ClsSettings

    ''' <summary>
    ''' Holds 0 through 27, or 65536 as the catch-all value that the Brightness setter substitutes
    ''' for anything else.
    ''' </summary>
    Private m_iBrightness As Integer
    Private m_iColormode As Integer
    Private m_bLaserSwitch As Boolean
    Private m_iSnapshotCompression As Integer
    Private m_iSnapshotColormode As Integer
    Private m_iSnapshotFilter As Integer
    Private m_iSnapshotResolution As Integer
    Private m_iLightProfile As Integer
    Private m_strArchiveFolder As String
    Private m_strDefaultArchiveFolder As String
    Private m_strProfileName As String
    Private m_strLanguage As String
    Private m_bAutoClose As Boolean
    Private m_bAutoCloseAfterPDF As Boolean
    Private m_iLogging As Integer
    Private m_iAnimationSpeed As Integer
    Private m_iSelectionType As Integer
    ''' <summary>
    ''' Kept as X, Y, Width and Height, but persisted as left, top, right and bottom edges, so save
    ''' and load convert between the two forms.
    ''' </summary>
    Private m_rSelection As Rectangle
    Private m_iSnapshotCompressionType As Integer
    Private m_iPreviewThumbMode As Integer
    Private m_iContrast As Integer

    Private m_bLEDSwitch As Boolean

    Private m_strDefaultRegPath As String

    ''' <summary>
    ''' Both helpers are created in New, and every load, save, profile and default-seeding call goes
    ''' through Registry.
    ''' </summary>
    Private Registry As ClsRegistry
    Private Paths As ClsGetPaths

    ''' <summary>
    ''' Set in New from whether an ArchiveFolder value is stored; SetDefaultRegistrySettings exits
    ''' when it is true and sets it once it has seeded defaults.
    ''' </summary>
    Public m_RegistrySettingsPresent As Boolean


    ''' <summary>
    ''' The setters of the matching properties raise these flags; nothing in this class lowers them,
    ''' so whoever reads them must also reset them.
    ''' </summary>
    Public m_bBrightnessDirty As Boolean
    Public m_bColormodeDirty As Boolean
    Public m_bLaserSwitchDirty As Boolean
    Public m_bLEDSwitchDirty As Boolean
    Public m_bSnapshotCompressionDirty As Boolean
    Public m_bSnapshotColormodeDirty As Boolean
    Public m_bSnapshotFilterDirty As Boolean
    Public m_bSnapshotResolutionDirty As Boolean
    Public m_bLightProfileDirty As Boolean
    Public m_bContrastDirty As Boolean

    Public Property Selection() As Rectangle
        Get
            Return Me.m_rSelection
        End Get
        Set(ByVal Value As Rectangle)
            'only valid settings, no disabling...
            If Value.Width > 0 And Value.Height > 0 Then
                Me.m_rSelection = Value
            End If
        End Set
    End Property

    Public Property SelectionType() As Integer
        Get
            Return m_iSelectionType
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 0–3 are dropped without error and the old value is kept.
            If Value >= 0 And Value <= 3 Then
                Me.m_iSelectionType = Value
            End If
        End Set
    End Property

    Public Property AnimationSpeed() As Integer
        Get
            Return Me.m_iAnimationSpeed
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values are ignored; LoadSettingsFromReg writes the field directly and
            ' so does not pass through this check.
            If Value >= 0 And Value <= 4 Then
                Me.m_iAnimationSpeed = Value
            End If
        End Set
    End Property

    Public Property Brightness() As Integer
        Get
            Return Me.m_iBrightness
        End Get
        Set(ByVal Value As Integer)
            ' Example: 12 is kept, 65536 is kept, and 30 or -1 become 65536. The dirty flag is
            ' raised in every case, even when the value is unchanged.
            If Value >= 0 And Value < 28 Then
                Me.m_iBrightness = Value
            ElseIf Value = 65536 Then
                Me.m_iBrightness = Value
            Else
                Me.m_iBrightness = 65536
            End If
            Me.m_bBrightnessDirty = True
        End Set
    End Property

    Public Property Colormode() As Integer
        Get
            Return Me.m_iColormode
        End Get
        Set(ByVal Value As Integer)
            ' Colormode and SnapshotColormode share one value: a valid 1, 2 or 3 sets both fields
            ' and both dirty flags, while any other value changes nothing and raises no flag.
            Select Case Value
                Case 1, 2, 3
                    Me.m_iColormode = Value
                    Me.m_iSnapshotColormode = Value
                    Me.m_bColormodeDirty = True
                    Me.m_bSnapshotColormodeDirty = True
            End Select
        End Set
    End Property

    Public Property LaserSwitch() As Boolean
        Get
            Return Me.m_bLaserSwitch
        End Get
        Set(ByVal Value As Boolean)
            ' The dirty flag is raised on every assignment, whether or not the value changed.
            Me.m_bLaserSwitch = Value
            Me.m_bLaserSwitchDirty = True
        End Set
    End Property

    Public Property LEDSwitch() As Boolean
        Get
            Return Me.m_bLEDSwitch
        End Get
        Set(ByVal Value As Boolean)
            Me.m_bLEDSwitch = Value
            Me.m_bLEDSwitchDirty = True
        End Set
    End Property

    Public Property AutoClose() As Boolean
        Get
            Return Me.m_bAutoClose
        End Get
        Set(ByVal Value As Boolean)
            Me.m_bAutoClose = Value
        End Set
    End Property

    Public Property AutoCloseAfterPDF() As Boolean
        Get
            Return Me.m_bAutoCloseAfterPDF
        End Get
        Set(ByVal Value As Boolean)
            Me.m_bAutoCloseAfterPDF = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike most setters here, a bad value is replaced rather than ignored.
    ''' </summary>
    Public Property SnapshotCompression() As Integer
        Get
            Return Me.m_iSnapshotCompression
        End Get
        Set(ByVal Value As Integer)
            ' Example: 4 is kept, and 12 or -1 become 7. The dirty flag is raised either way.
            Select Case Value
                Case 0 To 10
                    Me.m_iSnapshotCompression = Value
                Case Else
                    Me.m_iSnapshotCompression = 7
            End Select
            Me.m_bSnapshotCompressionDirty = True
        End Set
    End Property

    Public Property SnapshotColormode() As Integer
        Get
            ' Reads m_iColormode; because both setters keep the two colour-mode fields equal, this
            ' matches m_iSnapshotColormode.
            Return Me.m_iColormode
        End Get
        Set(ByVal Value As Integer)
            Select Case Value
                Case 1, 2, 3
                    Me.m_iColormode = Value
                    Me.m_iSnapshotColormode = Value
                    Me.m_bColormodeDirty = True
                    Me.m_bSnapshotColormodeDirty = True
            End Select
        End Set
    End Property

    Public Property SnapshotFilter() As Integer
        Get
            Return Me.m_iSnapshotFilter
        End Get
        Set(ByVal Value As Integer)
            Select Case Value
                ' Only 0, 1 and 2 are accepted; anything else leaves both the value and the dirty
                ' flag as they were.
                Case 0, 1, 2
                    Me.m_iSnapshotFilter = Value
                    Me.m_bSnapshotFilterDirty = True
            End Select
        End Set
    End Property

    Public Property SnapshotResolution() As Integer
        Get
            Return Me.m_iSnapshotResolution
        End Get
        Set(ByVal Value As Integer)
            Select Case Value
                ' Only these four exact values are accepted, so 250 or 0 are ignored and the
                ' previous resolution stays.
                Case 100, 200, 300, 400
                    Me.m_iSnapshotResolution = Value
                    Me.m_bSnapshotResolutionDirty = True
            End Select
        End Set
    End Property

    Public Property LightProfile() As Integer
        Get
            Return Me.m_iLightProfile
        End Get
        Set(ByVal Value As Integer)
            Select Case Value
                Case 0, 1 'Normal, Vertical
                    Me.m_iLightProfile = Value
                    Me.m_bLightProfileDirty = True
            End Select
        End Set
    End Property

    Public Property ArchiveFolder() As String
        Get
            Return Me.m_strArchiveFolder
        End Get
        Set(ByVal Value As String)
            ' The setter touches the file system: a folder that does not exist is created on
            ' assignment, including during LoadSettingsFromReg.
            If (System.IO.Directory.Exists(Value)) Then
                Me.m_strArchiveFolder = Value
            Else
                ' Any failure from CreateDirectory, for example an invalid or inaccessible path,
                ' is swallowed, and the second Exists check decides the outcome.
                Try
                    System.IO.Directory.CreateDirectory(Value)
                Catch ex As Exception
                End Try
                If (System.IO.Directory.Exists(Value)) Then
                    Me.m_strArchiveFolder = Value
                Else
                    ' A path that exists neither before nor after the create attempt is replaced
                    ' by Paths.EigeneDateien, so the field always ends up holding some folder
                    ' path.
                    Me.m_strArchiveFolder = Paths.EigeneDateien
                End If
            End If
        End Set
    End Property

    Public Property DefaultArchiveFolder() As String
        Get
            Return Me.m_strDefaultArchiveFolder
        End Get
        Set(ByVal Value As String)
            ' Same create-then-fallback sequence as ArchiveFolder, applied to the separate default
            ' folder value.
            If (System.IO.Directory.Exists(Value)) Then
                Me.m_strDefaultArchiveFolder = Value
            Else
                Try
                    System.IO.Directory.CreateDirectory(Value)
                Catch ex As Exception
                End Try
                If (System.IO.Directory.Exists(Value)) Then
                    Me.m_strDefaultArchiveFolder = Value
                Else
                    Me.m_strDefaultArchiveFolder = Paths.EigeneDateien
                End If
            End If
        End Set
    End Property

    Public Property ProfileName() As String
        Get
            Return Me.m_strProfileName
        End Get
        Set(ByVal Value As String)
            Me.m_strProfileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Language and Logging have no setters; their fields are filled only by LoadSettingsFromReg.
    ''' </summary>
    Public ReadOnly Property Language() As String
        Get
            Return Me.m_strLanguage
        End Get
    End Property

    Public ReadOnly Property Logging() As Integer
        Get
            Return Me.m_iLogging
        End Get
    End Property


    Public Property SnapshotCompressionType() As Integer
        Get
            Return Me.m_iSnapshotCompressionType
        End Get
        Set(ByVal Value As Integer)
            ' Anything other than 0 or 1 becomes 0 instead of being ignored.
            If Value = 0 Or Value = 1 Then
                Me.m_iSnapshotCompressionType = Value
            Else
                Me.m_iSnapshotCompressionType = 0
            End If
        End Set
    End Property

    Public Property PreviewThumbMode() As Integer
        Get
            Return Me.m_iPreviewThumbMode
        End Get
        Set(ByVal Value As Integer)
            ' Values other than 0 or 1 are ignored, so the previous mode stays.
            If Value = 0 Or Value = 1 Then
                Me.m_iPreviewThumbMode = Value
            End If
        End Set
    End Property

    Public Property Contrast() As Integer
        Get
            Return Me.m_iContrast
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values are ignored. The setter raises no dirty flag, although
            ' m_bContrastDirty exists.
            If Value >= 0 And Value <= 100 Then
                Me.m_iContrast = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Reads each main registry value with a string fallback, converts it to a number and assigns
    ''' it through the matching setter, so out-of-range stored values are clamped or ignored as each
    ''' setter decides. A stored value that is not numeric makes CLng or CInt throw, which ends the
    ''' load with the earlier properties already set.
    ''' </summary>
    Public Sub LoadSettingsFromReg()
        Dim strReg As String
        Dim iTemp As Integer

        strReg = Registry.GetStrValue("Brightness", "Value", "65536", False)
        ' Going through CLng first accepts any value that fits in a Long before narrowing; a value
        ' beyond the Integer range still throws an OverflowException in CInt.
        iTemp = CInt(CLng(strReg))
        Me.Brightness = iTemp

        strReg = Registry.GetStrValue("DPI", "Value", "300", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotResolution = iTemp

        strReg = Registry.GetStrValue("Compression", "Value", "7", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotCompression = iTemp


        strReg = Registry.GetStrValue("Colormode", "Value", "1", False)
        iTemp = CInt(CLng(strReg))
        ' Either setter alone would set both colour-mode fields; the second call repeats the same
        ' assignment.
        Me.SnapshotColormode = iTemp
        Me.Colormode = iTemp

        strReg = Registry.GetStrValue("LightProfile", "Value", "0", False)
        iTemp = CInt(CLng(strReg))
        Me.LightProfile = iTemp 'Normal, Vertical 

        strReg = Registry.GetStrValue("Filter", "Value", "0", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotFilter = iTemp

        strReg = Registry.GetStrValue("LaserSwitch", "Value", "1", False)
        iTemp = CInt(CLng(strReg))
        ' Any stored value other than 0 turns the laser on, so a corrupt value defaults to on.
        If iTemp = 1 Then
            Me.LaserSwitch = True
        ElseIf iTemp = 0 Then
            Me.LaserSwitch = False
        Else
            Me.LaserSwitch = True
        End If

        strReg = Registry.GetStrValue("LEDSwitch", "Value", "1", False)
        iTemp = CInt(CLng(strReg))
        If iTemp = 1 Then
            Me.LEDSwitch = True
        ElseIf iTemp = 0 Then
            Me.LEDSwitch = False
        Else
            Me.LEDSwitch = True
        End If

        strReg = Registry.GetStrValue("AutoClose", "Value", "0", False)
        iTemp = CInt(CLng(strReg))
        ' Here any value other than 1 means off, the opposite leaning to the switch values above.
        If iTemp = 1 Then
            Me.AutoClose = True
        ElseIf iTemp = 0 Then
            Me.AutoClose = False
        Else
            Me.AutoClose = False
        End If

        strReg = Registry.GetStrValue("AutoCloseAfterPDF", "Value", "0", False)
        iTemp = CInt(CLng(strReg))
        If iTemp = 1 Then
            Me.AutoCloseAfterPDF = True
        ElseIf iTemp = 0 Then
            Me.AutoCloseAfterPDF = False
        Else
            Me.AutoCloseAfterPDF = False
        End If

        strReg = Registry.GetStrValue("ArchiveFolder", "Value", "", False)
        ' With no stored folder, the ArchiveFolder setter's create-or-fallback logic decides which
        ' path is kept.
        Me.ArchiveFolder = strReg

        strReg = Registry.GetStrValue("ArchiveFolder_Default", "Value", "", False)
        Me.DefaultArchiveFolder = strReg

        strReg = Registry.GetStrValue("Language", "Value", "German", False)
        ' Stored as read, with no check against the language names written by
        ' SetDefaultRegistrySettings.
        m_strLanguage = strReg

        strReg = Registry.GetStrValue("Logging", "Value", "0", False)
        Me.m_iLogging = CInt(strReg)

        strReg = Registry.GetStrValue("AnimationSpeed", "Value", "3", False)
        ' Written straight to the field, so the AnimationSpeed range check does not apply to the
        ' loaded value.
        Me.m_iAnimationSpeed = CInt(strReg)

        strReg = Registry.GetStrValue("SelectionType", "Value", "0", False)
        Me.SelectionType = CInt(strReg)

        ' The edges are written straight into the rectangle without the Selection setter's size
        ' check. Example: left 10, top 20, right 110, bottom 70 gives X 10, Y 20, Width 100,
        ' Height 50. Right and bottom must be read after left and top, because width and height
        ' are computed from the X and Y already stored.
        strReg = Registry.GetStrValue("Selection", "left", "0", False)
        Me.m_rSelection.X = CInt(strReg)
        strReg = Registry.GetStrValue("Selection", "top", "0", False)
        Me.m_rSelection.Y = CInt(strReg)
        strReg = Registry.GetStrValue("Selection", "right", "0", False)
        Me.m_rSelection.Width = CInt(strReg) - Me.m_rSelection.X
        strReg = Registry.GetStrValue("Selection", "bottom", "0", False)
        Me.m_rSelection.Height = CInt(strReg) - Me.m_rSelection.Y


        strReg = Registry.GetStrValue("CompressionType", "Value", "0", False)
        Me.SnapshotCompressionType = CInt(strReg)

        strReg = Registry.GetStrValue("PreviewThumbMode", "Value", "1", False)
        Me.PreviewThumbMode = CInt(CLng(strReg))

        strReg = Registry.GetStrValue("Contrast", "Value", "50", False)
        Me.Contrast = CInt(CLng(strReg))

    End Sub
    ''' <summary>
    ''' Writes the main values back in the same keys that LoadSettingsFromReg reads. Language and
    ''' Logging are not written, because this class only reads them.
    ''' </summary>
    Public Sub SaveSettingToReg()
        Registry.WriteStrValue("Brightness", "Value", CStr(Me.Brightness), False)
        Registry.WriteStrValue("DPI", "Value", CStr(Me.SnapshotResolution), False)
        Registry.WriteStrValue("Compression", "Value", CStr(Me.SnapshotCompression), False)
        Registry.WriteStrValue("Colormode", "Value", CStr(Me.Colormode), False)
        Registry.WriteStrValue("LightProfile", "Value", CStr(Me.LightProfile), False)
        Registry.WriteStrValue("Filter", "Value", CStr(Me.SnapshotFilter), False)
        Registry.WriteStrValue("ArchiveFolder", "Value", Me.ArchiveFolder, False)
        Registry.WriteStrValue("ArchiveFolder_Default", "Value", Me.DefaultArchiveFolder, False)
        Registry.WriteStrValue("AnimationSpeed", "Value", CStr(Me.AnimationSpeed), False)
        Registry.WriteStrValue("CompressionType", "Value", CStr(Me.SnapshotCompressionType), False)
        ' Booleans are stored as "1" or "0" so that the numeric parsing in the load methods can
        ' read them back.
        If Me.LaserSwitch Then
            Registry.WriteStrValue("LaserSwitch", "Value", "1", False)
        Else
            Registry.WriteStrValue("LaserSwitch", "Value", "0", False)
        End If
        If Me.LEDSwitch Then
            Registry.WriteStrValue("LEDSwitch", "Value", "1", False)
        Else
            Registry.WriteStrValue("LEDSwitch", "Value", "0", False)
        End If
        If Me.AutoClose Then
            Registry.WriteStrValue("AutoClose", "Value", "1", False)
        Else
            Registry.WriteStrValue("AutoClose", "Value", "0", False)
        End If
        If Me.AutoCloseAfterPDF Then
            Registry.WriteStrValue("AutoCloseAfterPDF", "Value", "1", False)
        Else
            Registry.WriteStrValue("AutoCloseAfterPDF", "Value", "0", False)
        End If

        Registry.WriteStrValue("SelectionType", "Value", CStr(Me.SelectionType), False)
        ' Rectangle.Right and Bottom are X+Width and Y+Height, so X 10 with Width 100 is stored as
        ' right 110, which the load turns back into Width 100.
        Registry.WriteStrValue("Selection", "left", CStr(Me.Selection.Left), False)
        Registry.WriteStrValue("Selection", "top", CStr(Me.Selection.Top), False)
        Registry.WriteStrValue("Selection", "right", CStr(Me.Selection.Right), False)
        Registry.WriteStrValue("Selection", "bottom", CStr(Me.Selection.Bottom), False)

        Registry.WriteStrValue("PreviewThumbMode", "Value", CStr(Me.PreviewThumbMode), False)
        Registry.WriteStrValue("Contrast", "Value", CStr(Me.Contrast), False)

    End Sub

    ''' <summary>
    ''' Loads only the device-related values from one profile key, again through the validating
    ''' setters; properties the profile does not hold, such as the archive folders or Contrast, keep
    ''' their current values.
    ''' </summary>
    Public Sub LoadFromProfile(ByVal ProfileIndex As Integer)

        ' The "0#" format pads to at least two digits: index 3 gives "Profile_03", and index 12
        ' gives "Profile_12".
        Dim strProfile As String = "Profile_" + ProfileIndex.ToString("0#")
        Dim strReg As String
        Dim iTemp As Integer

        strReg = Registry.GetStrValue(strProfile, "Brightness", "65536", False)
        iTemp = CInt(CLng(strReg))
        Me.Brightness = iTemp

        strReg = Registry.GetStrValue(strProfile, "Colormode", "1", False)
        iTemp = CInt(CLng(strReg))
        Me.Colormode = iTemp

        strReg = Registry.GetStrValue(strProfile, "Compression", "7", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotCompression = iTemp

        strReg = Registry.GetStrValue(strProfile, "Filter", "0", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotFilter = iTemp


        strReg = Registry.GetStrValue(strProfile, "DPI", "300", False)
        iTemp = CInt(CLng(strReg))
        Me.SnapshotResolution = iTemp

        strReg = Registry.GetStrValue(strProfile, "LaserSwitch", "1", False)
        iTemp = CInt(CLng(strReg))
        ' Only an exact 1 turns the switch on; any other stored value means off.
        If iTemp = 1 Then
            Me.LaserSwitch = True
        Else
            Me.LaserSwitch = False
        End If

        strReg = Registry.GetStrValue(strProfile, "LEDSwitch", "1", False)
        iTemp = CInt(CLng(strReg))
        If iTemp = 1 Then
            Me.LEDSwitch = True
        Else
            Me.LEDSwitch = False
        End If


        strReg = Registry.GetStrValue(strProfile, "LightProfile", "0", False)
        iTemp = CInt(CLng(strReg))
        Me.LightProfile = iTemp 'Normal, Vertical 

        ' The fallback of -1 marks a profile with no stored selection type; the check below then
        ' leaves the current SelectionType unchanged.
        strReg = Registry.GetStrValue(strProfile, "SelectionType", "-1", False)
        iTemp = CInt(CLng(strReg))
        If iTemp >= 0 Then
            Me.SelectionType = iTemp
        End If


        ' A profile without a stored name takes its key name, for example "Profile_03".
        strReg = Registry.GetStrValue(strProfile, "#ProfileName", strProfile, False)
        Me.ProfileName = strReg

    End Sub

    ''' <summary>
    ''' Writes the current device-related values into a profile key. Passing -1 asks Registry for
    ''' the next free index, so the call appends a new profile; any other index overwrites that
    ''' profile's values.
    ''' </summary>
    Public Sub SaveToProfile(ByVal ProfileIndex As Integer)


        Dim iProfileIndex As Integer

        If ProfileIndex = -1 Then
            iProfileIndex = Registry.GetNextFreeProfileIndex()
        Else
            iProfileIndex = ProfileIndex
        End If

        Dim strProfile As String = "Profile_" + iProfileIndex.ToString("0#")
        Registry.WriteStrValue(strProfile, "Brightness", CStr(Me.Brightness), False)
        Registry.WriteStrValue(strProfile, "DPI", CStr(Me.SnapshotResolution), False)
        Registry.WriteStrValue(strProfile, "Compression", CStr(Me.SnapshotCompression), False)
        Registry.WriteStrValue(strProfile, "Colormode", CStr(Me.Colormode), False)
        Registry.WriteStrValue(strProfile, "LightProfile", CStr(Me.LightProfile), False)
        Registry.WriteStrValue(strProfile, "Filter", CStr(Me.SnapshotFilter), False)
        If Me.LaserSwitch Then
            Registry.WriteStrValue(strProfile, "LaserSwitch", "1", False)
        Else
            Registry.WriteStrValue(strProfile, "LaserSwitch", "0", False)
        End If
        If Me.LEDSwitch Then
            Registry.WriteStrValue(strProfile, "LEDSwitch", "1", False)
        Else
            Registry.WriteStrValue(strProfile, "LEDSwitch", "0", False)
        End If

        Registry.WriteStrValue(strProfile, "SelectionType", CStr(Me.SelectionType), False)
        ' Profiles store the selection as prefixed value names such as "Selection_left" inside the
        ' profile key, rather than under a separate Selection key.
        Registry.WriteStrValue(strProfile, "Selection_left", CStr(Me.Selection.Left), False)
        Registry.WriteStrValue(strProfile, "Selection_top", CStr(Me.Selection.Top), False)
        Registry.WriteStrValue(strProfile, "Selection_right", CStr(Me.Selection.Right), False)
        Registry.WriteStrValue(strProfile, "Selection_bottom", CStr(Me.Selection.Bottom), False)

        ' An empty name is replaced by the key name, and that name is also kept in ProfileName on
        ' this object.
        If Me.ProfileName.Length = 0 Then
            Me.ProfileName = strProfile
        End If
        Registry.WriteStrValue(strProfile, "#ProfileName", Me.ProfileName, False)

    End Sub

    Public Overrides Function ToString() As String
        Return Me.GetSettingsString()
    End Function

    ''' <summary>
    ''' Builds a new instance and copies backing fields directly, so no setter runs and no dirty
    ''' flag is raised on the copy. Creating the instance runs New, which reads the registry and may
    ''' rewrite two profile values. Fields not assigned here keep whatever that constructor left.
    ''' </summary>
    Public Function GetSettings() As ClsSettings
        Dim pTemp As New ClsSettings

        pTemp.m_iBrightness = Me.m_iBrightness
        pTemp.m_iColormode = Me.m_iColormode

        pTemp.m_bLaserSwitch = Me.m_bLaserSwitch
        pTemp.m_bLEDSwitch = Me.m_bLEDSwitch

        pTemp.m_iSnapshotCompression = Me.m_iSnapshotCompression
        pTemp.m_iSnapshotColormode = Me.m_iSnapshotColormode
        pTemp.m_iSnapshotFilter = Me.m_iSnapshotFilter
        pTemp.m_iSnapshotResolution = Me.m_iSnapshotResolution 'in DPI
        pTemp.m_iLightProfile = Me.m_iLightProfile 'normal, vertical
        pTemp.m_strArchiveFolder = Me.m_strArchiveFolder
        pTemp.m_strProfileName = Me.m_strProfileName

        pTemp.m_strDefaultRegPath = Me.m_strDefaultRegPath

        pTemp.m_rSelection = Me.m_rSelection
        pTemp.m_bAutoClose = Me.m_bAutoClose
        pTemp.m_bAutoCloseAfterPDF = Me.m_bAutoCloseAfterPDF

        pTemp.m_strDefaultArchiveFolder = Me.m_strDefaultArchiveFolder

        pTemp.m_iSelectionType = Me.m_iSelectionType
        pTemp.m_iPreviewThumbMode = Me.m_iPreviewThumbMode

        Return pTemp

    End Function

    ''' <summary>
    ''' Produces one "Name : value" line per setting, each ending in vbNewLine. Booleans print as
    ''' True or False through CStr.
    ''' </summary>
    Private Function GetSettingsString() As String
        Dim strTemp As String = ""
        strTemp += "Brightness      : " + CStr(Me.Brightness)
        strTemp += vbNewLine
        strTemp += "LaserSwitch     : " + CStr(Me.LaserSwitch)
        strTemp += vbNewLine
        strTemp += "DPI             : " + CStr(Me.SnapshotResolution)
        strTemp += vbNewLine
        strTemp += "Compression     : " + CStr(Me.SnapshotCompression)
        strTemp += vbNewLine
        strTemp += "Colormode       : " + CStr(Me.SnapshotColormode)
        strTemp += vbNewLine
        strTemp += "LightProfile    : " + CStr(Me.LightProfile)
        strTemp += vbNewLine
        strTemp += "Filter          : " + CStr(Me.SnapshotFilter)
        strTemp += vbNewLine
        strTemp += "ArchiveFolder   : " + Me.ArchiveFolder
        strTemp += vbNewLine
        strTemp += "ProfileName     : " + Me.ProfileName
        strTemp += vbNewLine
        strTemp += "SelectionType   : " + CStr(Me.SelectionType)
        strTemp += vbNewLine
        Return strTemp
    End Function

    ''' <summary>
    ''' Writes only the "#ProfileName" value and leaves the profile's other values and its key name
    ''' unchanged. The key is addressed with a leading backslash, the same form
    ''' SetDefaultRegistrySettings uses for profile keys.
    ''' </summary>
    Public Sub RenameProfile(ByVal iIndex As Integer, ByVal strNewName As String)
        Dim strProfileName As String = GetProfileNameFromIndex(iIndex)
        Registry.WriteStrValue("\" + strProfileName, "#ProfileName", strNewName, False)
    End Sub

    Public Sub SetDefaultRegistrySettings()
        ' Returns at once when stored settings were found in New, or when this method has already
        ' run on this instance, so existing user values are never overwritten.
        If m_RegistrySettingsPresent Then Exit Sub
        Dim strLng As String
        Dim strVal As String
        With Me.Registry
            ' The language is seeded only when none is stored. The installed language code is read
            ' with a fallback of "1031" and mapped to a language name, and any unmapped code
            ' becomes English.
            If .GetStrValue("Language", "Value", "", False) = "" Then
                strLng = Registry.GetStrValue("HKLM\Software\Telratro\Sceye5", "Installlanguage", "1031", True)
                Select Case strLng
                    Case "1031" : strVal = "German"
                    Case "1033" : strVal = "English"
                    Case "1036" : strVal = "French"
                    Case "1030" : strVal = "Danish"
                    Case "1029" : strVal = "Czech"
                    Case "1032" : strVal = "Greek"
                    Case "1034" : strVal = "Spanish"
                    Case "1035" : strVal = "Finish"
                    Case "1038" : strVal = "Hungarian"
                    Case "1040" : strVal = "Italian"
                    Case "1043" : strVal = "Dutch"
                    Case "1044" : strVal = "Norwegian"
                    Case "1045" : strVal = "Polish"
                    Case "1049" : strVal = "Russian"
                    Case "1053" : strVal = "Swedish"
                    Case "1055" : strVal = "Turkish"
                    Case "2070" : strVal = "Portuguese"
                    Case "1051" : strVal = "Slovak"
                    Case "1060" : strVal = "Slovenian"
                    Case Else : strVal = "English"
                End Select


                ' The chosen name is written to two places: the main Language value and a second
                ' language key.
                .WriteStrValue("Language", "Value", strVal, False)
                .WriteStrValue("Software\Telratro\sceye5\Twain\Language", "Value", strVal, True)

            End If

            'ArchiveFolder:
            .WriteStrValue("ArchiveFolder", "Value", Me.Paths.PersonalFolder + "sceye", False)
            ' All remaining main values are written unconditionally, so a first run always starts
            ' from these defaults.
            .WriteStrValue("ArchiveFolder_Default", "Value", Me.Paths.PersonalFolder + "sceye", False)
            .WriteStrValue("Brightness", "Value", "65536", False)
            .WriteStrValue("Colormode", "Value", "3", False)
            .WriteStrValue("Compression", "Value", "7", False)
            .WriteStrValue("DPI", "Value", "300", False)
            .WriteStrValue("Contrast", "Value", "20", False)
            .WriteStrValue("Filter", "Value", "2", False)
            .WriteStrValue("LaserSwitch", "Value", "1", False)
            .WriteStrValue("LEDSwitch", "Value", "1", False)
            .WriteStrValue("AutoClose", "Value", "1", False)
            .WriteStrValue("AutoCloseAfterPDF", "Value", "0", False)
            .WriteStrValue("Logging", "Value", "0", False)
            .WriteStrValue("AnimationSpeed", "Value", "3", False)
            .WriteStrValue("SelectionType", "Value", "0", False)
            .WriteStrValue("Selection", "Left", "0", False)
            .WriteStrValue("Selection", "Top", "0", False)
            .WriteStrValue("Selection", "Bottom", "0", False)
            .WriteStrValue("Selection", "Right", "0", False)
            .WriteStrValue("CompressionType", "Value", "0", False)
            ' Seeds seven default profiles, Profile_01 to Profile_07. New later checks the stored
            ' Compression of Profile_03 and Profile_06 against the 7 and 4 written here.
            .WriteStrValue("\Profile_01", "Filter", "2", False)
            .WriteStrValue("\Profile_01", "Brightness", "65536", False)
            .WriteStrValue("\Profile_01", "Compression", "7", False)
            .WriteStrValue("\Profile_01", "#ProfileName", "normal profile - color", False)
            .WriteStrValue("\Profile_01", "Colormode", "1", False)
            .WriteStrValue("\Profile_01", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_01", "DPI", "300", False)
            .WriteStrValue("\Profile_02", "Filter", "2", False)
            .WriteStrValue("\Profile_02", "Brightness", "65536", False)
            .WriteStrValue("\Profile_02", "Compression", "7", False)
            .WriteStrValue("\Profile_02", "#ProfileName", "normal profile - greyscale", False)
            .WriteStrValue("\Profile_02", "Colormode", "2", False)
            .WriteStrValue("\Profile_02", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_02", "DPI", "300", False)
            .WriteStrValue("\Profile_03", "Filter", "2", False)
            .WriteStrValue("\Profile_03", "Brightness", "65536", False)
            .WriteStrValue("\Profile_03", "Compression", "7", False)
            .WriteStrValue("\Profile_03", "#ProfileName", "normal profile - black&white", False)
            .WriteStrValue("\Profile_03", "Colormode", "3", False)
            .WriteStrValue("\Profile_03", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_03", "DPI", "300", False)
            .WriteStrValue("\Profile_04", "Filter", "2", False)
            .WriteStrValue("\Profile_04", "Brightness", "65536", False)
            .WriteStrValue("\Profile_04", "Compression", "4", False)
            .WriteStrValue("\Profile_04", "#ProfileName", "email profile - color", False)
            .WriteStrValue("\Profile_04", "Colormode", "1", False)
            .WriteStrValue("\Profile_04", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_04", "DPI", "200", False)
            .WriteStrValue("\Profile_05", "Filter", "2", False)
            .WriteStrValue("\Profile_05", "Brightness", "65536", False)
            .WriteStrValue("\Profile_05", "Compression", "4", False)
            .WriteStrValue("\Profile_05", "#ProfileName", "email profile - greyscale", False)
            .WriteStrValue("\Profile_05", "Colormode", "2", False)
            .WriteStrValue("\Profile_05", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_05", "DPI", "200", False)
            .WriteStrValue("\Profile_06", "Filter", "2", False)
            .WriteStrValue("\Profile_06", "Brightness", "65536", False)
            .WriteStrValue("\Profile_06", "Compression", "4", False)
            .WriteStrValue("\Profile_06", "#ProfileName", "email profile - black&white", False)
            .WriteStrValue("\Profile_06", "Colormode", "3", False)
            .WriteStrValue("\Profile_06", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_06", "DPI", "300", False)
            .WriteStrValue("\Profile_07", "Filter", "1", False)
            .WriteStrValue("\Profile_07", "Brightness", "65536", False)
            .WriteStrValue("\Profile_07", "Compression", "5", False)
            .WriteStrValue("\Profile_07", "#ProfileName", "image profile", False)
            .WriteStrValue("\Profile_07", "Colormode", "1", False)
            .WriteStrValue("\Profile_07", "DynWhiteBalance", "1", False)
            .WriteStrValue("\Profile_07", "DPI", "300", False)

            .WriteStrValue("PreviewThumbMode", "Value", "1", False)
        End With
        ' Setting the flag makes a repeated call on this instance a no-op.
        m_RegistrySettingsPresent = True
    End Sub

    Private Function GetProfileNameFromIndex(ByVal iIndex As Integer) As String
        ' "D2" pads the same way as the "0#" format used in the profile load and save methods, so
        ' 5 gives "Profile_05".
        Return "Profile_" & String.Format("{0:D2}", iIndex)
    End Function

    ''' <summary>
    ''' Removes one profile key and then renames every higher-numbered profile down by one, so
    ''' profile indexes stay contiguous.
    ''' </summary>
    Public Sub DeleteProfile(ByVal iProfileIndex As Integer)
        Dim i As Integer
        Dim iEndProfile As Integer
        Dim strKeyName As String

        strKeyName = GetProfileNameFromIndex(iProfileIndex)
        Registry.DeleteRegistryFolder(strKeyName)

        iProfileIndex += 1
        ' The last existing index is taken as one below the next free index that Registry reports
        ' after the delete.
        iEndProfile = Registry.GetNextFreeProfileIndex - 1

        'delete profile 1
        'rename profile 2 to 1
        If iProfileIndex > iEndProfile Then
            ' Deleting the highest profile leaves nothing to shift. Example: with profiles 1–5,
            ' deleting 5 makes the start 6, which is past the end of 5.
            Exit Sub
        End If
        ' Example: with profiles 1–5 and profile 2 deleted, if the next free index is 6 the loop
        ' runs for 3, 4 and 5 and renames 3→2, 4→3 and 5→4. Renaming in ascending order is
        ' required, because each target name has just been freed by the previous step.
        For i = iProfileIndex To iEndProfile


            strKeyName = GetProfileNameFromIndex(i)


            Registry.RenameSubKey(strKeyName, GetProfileNameFromIndex(iProfileIndex - 1))

            iProfileIndex += 1

            strKeyName = GetProfileNameFromIndex(iProfileIndex)

        Next
    End Sub

    Public Sub New()
        Registry = New ClsRegistry
        Paths = New ClsGetPaths

        ' The "-1" fallback can only come back when no ArchiveFolder value is stored, which marks
        ' a registry that SetDefaultRegistrySettings has not yet seeded.
        If Registry.GetStrValue("ArchiveFolder", "Value", "-1", False) = "-1" Then
            m_RegistrySettingsPresent = False
        Else
            m_RegistrySettingsPresent = True
            'ensure version <= 5.7.0 is correctly updated
            If Registry.GetStrValue("\Profile_03", "Compression", "-1", False) <> "7" Then
                Registry.WriteStrValue("\Profile_03", "Compression", "7", False)
            End If

            If Registry.GetStrValue("\Profile_06", "Compression", "-1", False) <> "4" Then
                Registry.WriteStrValue("\Profile_06", "Compression", "4", False)
            End If
        End If


    End Sub

End Class
