' Partial form code that keeps camera settings in the shared gSettings object and pushes them to
' CamControl1, and manages snapshot files and hint dialogs. Each CameraSet… helper stores one
' value in gSettings and then calls SyncSettingsToCamera, which re-sends the whole settings set,
' so gSettings is the one source the camera is synced from. The constructor must run first: it
' creates gSettings, gLanguage, the snapshot lock objects, the task list and the timer. The file
' helpers derive "_left"/"_right" and ".tif" variants of one snapshot name, then use them to wait
' for, probe and delete snapshot output.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    'Variablen und Klassenbezogenes deklarieren

    '-----------------------------------------------------------------------------------------------------------

    Private gPaths As New ClsGetPaths
    Private gIconList As New ImageList
    Private RescaledFont As New Font("Arial", 6.0F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Private NormalFont As New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    ''' <summary>
    ''' Shows one of four hint dialogs as a modal window, but only if the registry value for that
    ''' dialog under "AddDialogs" is 1 (the default when the value is missing). Any other dialog key
    ''' leaves iDialogArt at 0, so nothing is shown. The dialog's texts are looked up in gLanguage
    ''' with keys that start with the same string as strDialog.
    ''' </summary>
    Private Sub ShowHinweisDialog(ByVal strDialog As String)
        'ermitteln welches Dialog angezeigt werden soll
        Dim gReg As New ClsRegistry
        Dim iDialogArt As Integer = 0
        Select Case strDialog
            Case "HinweisDialog_AutoCrop"
                ' CInt throws if the stored registry string is not numeric, and this method does
                ' not catch that exception.
                iDialogArt = CInt(gReg.GetStrValue("AddDialogs", "auto-crop", "1", False))
            Case "HinweisDialog_Startup"
                iDialogArt = CInt(gReg.GetStrValue("AddDialogs", "Startup", "1", False))
            Case "HinweisDialog_JPGExport"
                iDialogArt = CInt(gReg.GetStrValue("AddDialogs", "jpg-export", "1", False))
            Case "HinweisDialog_Colormode"
                iDialogArt = CInt(gReg.GetStrValue("AddDialogs", "colormode", "1", False))
        End Select

        ' Only the value 1 shows the dialog; 0 or any other stored number keeps it hidden.
        If iDialogArt = "1" Then
            'erst schließen und Variable zurücksetzen
            If gHinweisDialog Is Nothing = False Then gHinweisDialog = Nothing
            ' A new dialog is built on every call, so no text or state carries over from an
            ' earlier showing.
            gHinweisDialog = New FrmHinweisDialog
            gHinweisDialog.StartPosition = FormStartPosition.CenterParent
            'erst Texte und Sprache ermitteln, dann anzeigen
            Dim MeinText As Text.StringBuilder = New Text.StringBuilder
            With gHinweisDialog
                Select Case strDialog
                    Case "HinweisDialog_AutoCrop"
                        .Text = gLanguage.GetText("HinweisDialog_AutoCrop_Titel_Text", "")
                        .Button1.Text = gLanguage.GetText("HinweisDialog_AutoCrop_Button1_Text", "")
                        .CheckBox1.Text = gLanguage.GetText("HinweisDialog_AutoCrop_CheckBox_Text", "")
                        .Label1.Text = gLanguage.GetText("HinweisDialog_AutoCrop_HinweisTextTitel_Text", "")
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_1_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_2_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_3_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_4_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_5_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_6_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_7_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_8_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_AutoCrop_HauptText_9_Text", ""))
                        .TextBox1.Text = MeinText.ToString.TrimEnd
                    Case "HinweisDialog_Startup"
                        .Text = gLanguage.GetText("HinweisDialog_Startup_Titel_Text", "")
                        .Button1.Text = gLanguage.GetText("HinweisDialog_Startup_Button1_Text", "")
                        .CheckBox1.Text = gLanguage.GetText("HinweisDialog_Startup_CheckBox_Text", "")
                        .Label1.Text = gLanguage.GetText("HinweisDialog_Startup_HinweisTextTitel_Text", "")
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_1_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_2_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_3_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_4_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_5_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_6_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_7_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_8_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Startup_HauptText_9_Text", ""))
                        .TextBox1.Text = MeinText.ToString.TrimEnd
                    Case "HinweisDialog_JPGExport"
                        .Text = gLanguage.GetText("HinweisDialog_JPGExport_Titel_Text", "")
                        .Button1.Text = gLanguage.GetText("HinweisDialog_JPGExport_Button1_Text", "")
                        .CheckBox1.Text = gLanguage.GetText("HinweisDialog_JPGExport_CheckBox_Text", "")
                        .Label1.Text = gLanguage.GetText("HinweisDialog_JPGExport_HinweisTextTitel_Text", "")
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_1_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_2_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_3_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_4_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_5_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_6_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_7_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_8_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_JPGExport_HauptText_9_Text", ""))
                        .TextBox1.Text = MeinText.ToString.TrimEnd
                    Case "HinweisDialog_Colormode"
                        .Text = gLanguage.GetText("HinweisDialog_Colormode_Titel_Text", "")
                        .Button1.Text = gLanguage.GetText("HinweisDialog_Colormode_Button1_Text", "")
                        .CheckBox1.Text = gLanguage.GetText("HinweisDialog_Colormode_CheckBox_Text", "")
                        .Label1.Text = gLanguage.GetText("HinweisDialog_Colormode_HinweisTextTitel_Text", "")
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_1_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_2_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_3_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_4_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_5_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_6_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_7_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_8_Text", ""))
                        MeinText.AppendLine(gLanguage.GetText("HinweisDialog_Colormode_HauptText_9_Text", ""))
                        .TextBox1.Text = MeinText.ToString.TrimEnd
                End Select
            End With
            ' The dialog receives the key it was opened for before it is shown.
            gHinweisDialog.m_strDialog = strDialog
            ' ShowDialog blocks until the user closes the dialog. The dialog is then disposed and
            ' the shared reference cleared, so the next call starts from Nothing. Me.Show brings
            ' the main form back afterwards.
            gHinweisDialog.ShowDialog()
            gHinweisDialog.Dispose()
            gHinweisDialog = Nothing
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' Both borders are excluded, and reversed borders are swapped first. For example, IsBetween(5,
    ''' 10, 0) tests 0..10 and returns True, while IsBetween(10, 0, 10) returns False.
    ''' </summary>
    Private Function IsBetween(ByVal value As Long, LowerBorder As Long, ByVal UpperBorder As Long) As Boolean
        Dim iTMP As Long
        If LowerBorder > UpperBorder Then
            iTMP = LowerBorder
            LowerBorder = UpperBorder
            UpperBorder = iTMP
        End If

        IsBetween = False
        If (value > LowerBorder) AndAlso (value < UpperBorder) Then IsBetween = True
    End Function

    ''' <summary>
    ''' Because IsBetween is exclusive and Rectangle.Right/Bottom lie one past the last pixel, only
    ''' interior points count. For Rect(0,0,10,10), X and Y must each be 1 to 9, so a point on the
    ''' left or top edge is outside.
    ''' </summary>
    Private Function IsInsideRectangle(pPoint As Point, Rect As Rectangle) As Boolean
        IsInsideRectangle = False
        If IsBetween(pPoint.X, Rect.Left, Rect.Right) = True Then
            If IsBetween(pPoint.Y, Rect.Top, Rect.Bottom) = True Then
                IsInsideRectangle = True
            End If
        End If
    End Function

    Public Sub New()

        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_MultiDetectFiles = New clsMultiDetectHandler
        '--------------------------------------------------------
        'Variablen initialisieren
        m_objSyncLock_Snapshot = New Object
        m_objSyncLock_SnapshotList = New Object
        ' The snapshot task list and its lock object exist before the timer is enabled.
        m_lstSnapshotTasks = New List(Of SnapshotTask)

        m_tmrSnapshotTasks = New Timer()
        ' The timer is enabled right away with a 250 ms interval.
        m_tmrSnapshotTasks.Interval = 250
        m_tmrSnapshotTasks.Enabled = True

        '--------------------------------------------------------
        m_bLockAutoSnapshotToggleStateChanged_Event = False

        g_bLockSnapshot = False

        Dim Mutexname As String

        ' GetTempFileName creates an empty file just to supply a unique name part for the mutex.
        ' The file is deleted straight away because only its name is needed.
        Dim strTempFile As String = My.Computer.FileSystem.GetTempFileName
        Mutexname = "AlriRio_" + GetFilenameOnly(strTempFile, True)
        System.IO.File.Delete(strTempFile)


        ' False means the mutex is created without this thread owning it. Snapshot code has to
        ' acquire it explicitly.
        m_mutex_Snapshot = New System.Threading.Mutex(False, Mutexname)

        m_bFormInitialized = False
        m_bLockSnapshotDuringFlash = False

        ' The flag is set during construction, and the constructor does not clear it again.
        g_bLockRibbonBarEvents = True


        m_IntroHelp = Nothing
        '-------------------------------------------------------------------------------------------

        gSettings = New ClsSettings

        ' Default values are written only when no registry settings exist. LoadSettingsFromReg
        ' runs either way, so gSettings always reflects the registry after this point.
        If gSettings.m_RegistrySettingsPresent = False Then
            gSettings.SetDefaultRegistrySettings()
        End If

        gSettings.LoadSettingsFromReg()
        WriteLogFile("Settings from Registry:" & gSettings.ToString)

        gLanguage = Nothing
        ' gLanguage must exist before ShowHinweisDialog or SetProgData_DBService run, because both
        ' read texts or data through it.
        gLanguage = New Telratro.ClsLanguage(gPaths.ProgramStartupPath)
        gLanguage.LoadLanguage(gSettings.Language)

        Dim ih As Int32 = 0
        Dim iv As Int32 = 0
        ' Both returned values must exceed a threshold for its branch to apply, and higher values
        ' give a smaller font and a taller quick-access toolbar. For example, ih=120 and iv=130
        ' fail the ">120" test and fall to the ">96" branch: 7 pt and height 24. If the call
        ' returns False, the designer font stays.
        If Win32Api.GetScreenResolution(ih, iv) Then
            If ih > 144 And iv > 144 Then
                Me.Font = New Font("Microsoft Sans Serif", 5.0)
                RibbonBar.Font = Me.Font
                RibbonBar.QuickAccessToolBarHeight = 30
            ElseIf ih > 120 And iv > 120 Then
                Me.Font = New Font("Microsoft Sans Serif", 6.0)
                RibbonBar.Font = Me.Font
                RibbonBar.QuickAccessToolBarHeight = 27
            ElseIf ih > 96 And iv > 96 Then
                Me.Font = New Font("Microsoft Sans Serif", 7.0)
                RibbonBar.Font = Me.Font
                RibbonBar.QuickAccessToolBarHeight = 24
            ElseIf ih > 75 And iv > 75 Then
                Me.Font = New Font("Microsoft Sans Serif", 8.0)
                RibbonBar.Font = Me.Font
                RibbonBar.QuickAccessToolBarHeight = 20
            Else
                Me.Font = New Font("Microsoft Sans Serif", 9.0)
                RibbonBar.Font = Me.Font
                RibbonBar.QuickAccessToolBarHeight = 20
            End If

        End If

        m_bLockNewObjectDetectedEvent = False
    End Sub

    ''' <summary>
    ''' Passes the camera's serial number and a code to gLanguage. The code is 101 when the serial
    ''' string starts with either listed prefix, otherwise 100. Nothing is sent when the string is
    ''' Nothing, blank after Trim, or gLanguage is not yet created.
    ''' </summary>
    Private Sub SetProgData_DBService()

        Dim SerialnumString As String
        SerialnumString = CamControl1.GetSerialNumberString

        If SerialnumString Is Nothing = False Then
            If SerialnumString.Trim.Length > 0 Then
                If gLanguage Is Nothing = False Then
                    If SerialnumString.StartsWith("SC_51X") Or SerialnumString.StartsWith("SC_52X") Then
                        gLanguage.SetProgData(CamControl1.GetSerialNum, 101)    '99=keine Lizenz, 100=Sceye, 101=Motocam
                    Else
                        gLanguage.SetProgData(CamControl1.GetSerialNum, 100)    '99=keine Lizenz, 100=Sceye, 101=Motocam
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Like the other single-value setters below, this syncs with SyncBrightness False, so the
    ''' brightness is not re-sent for an unrelated change.
    ''' </summary>
    Private Sub CameraSetColormode(ByVal Colormode As Long)

        gSettings.Colormode = Colormode

        SyncSettingsToCamera(False)

    End Sub

    Private Sub CameraSetResolution(ByVal Resolution As Integer)

        gSettings.SnapshotResolution = Resolution

        SyncSettingsToCamera(False)
    End Sub

    ''' <summary>
    ''' This is the only setter that re-sends brightness and asks SyncSettingsToCamera to reset the
    ''' selection, since a profile may replace every value. It does nothing when gSettings is
    ''' Nothing.
    ''' </summary>
    Private Sub CameraLoadFromProfile(ByVal iProfileIndex As Integer)
        If gSettings Is Nothing Then Exit Sub

        gSettings.LoadFromProfile(iProfileIndex)

        SyncSettingsToCamera(True, True)

    End Sub

    ''' <summary>
    ''' Values 1 to 27 and 65536 are stored. -1 and -2 step the current value through a recursive
    ''' call that is clamped to 1..27, and any other value changes nothing. SyncSettingsToCamera
    ''' runs at the end in every case, so a step syncs twice. From 5 with -2, the inner call stores
    ''' 4 and syncs, then the outer call syncs again; from 27 with -1, nothing changes but one sync
    ''' still happens.
    ''' </summary>
    Private Sub CameraSetBrightness(ByVal Brightness As Integer)
        Dim iBrightness As Integer = gSettings.Brightness

        Select Case Brightness
            'braucht man eigentlich nicht, da man den Regler anfässt und nicht die Zielgröße direkt eingibt
            Case 1 To 27
                gSettings.Brightness = Brightness
            Case 65536      'SceneDetect
                gSettings.Brightness = Brightness
            Case -1     'aktuelle Helligkeit + 1
                If iBrightness < 27 Then
                    CameraSetBrightness(iBrightness + 1)
                End If

            Case -2     'aktuelle Helligkeit - 1
                If iBrightness > 1 Then
                    CameraSetBrightness(iBrightness - 1)
                End If


        End Select

        SyncSettingsToCamera()

    End Sub


    Private Sub CameraSetFilter(ByVal Filter As Integer)

        gSettings.SnapshotFilter = Filter

        SyncSettingsToCamera(False)
    End Sub

    Private Sub CameraSetSelection(ByVal Selection As Rectangle)
        gSettings.Selection = Selection

        SyncSettingsToCamera(False)
    End Sub

    Private Sub CameraSetLaser(ByVal Laser As Boolean)
        gSettings.LaserSwitch = Laser

        SyncSettingsToCamera(False)
    End Sub

    Private Sub CameraSetLightProfile(ByVal LightProfile As Integer)
        gSettings.LightProfile = LightProfile

        SyncSettingsToCamera(False)
    End Sub

    Private Sub CameraSetCompression(ByVal Compression As Integer)

        gSettings.SnapshotCompression = Compression

        SyncSettingsToCamera(False)
    End Sub

    ''' <summary>
    ''' Pushes every gSettings value to the camera and sets the file save compression. Any exception
    ''' is caught and discarded, so a failure part way through leaves the remaining settings unsent
    ''' without notice.
    ''' </summary>
    Private Sub SyncSettingsToCamera(Optional ByVal SyncBrightness As Boolean = True,
                                     Optional ByVal bResetSelection As Boolean = False)

        Try

            With CamControl1
                If SyncBrightness Then .SetBrightness(gSettings.Brightness)
                .SetSaveDPI(gSettings.SnapshotResolution)   'really save resolution -> saved in .TIF
                .SetColorMode(gSettings.Colormode)
                .SetLightProfile(gSettings.LightProfile)
                .SetSaveColorMode(gSettings.SnapshotColormode)

                ' The value is packed as compression + 16 + 32 × filter. For example, compression
                ' 3 and filter 2 give 3 + 16 + 64 = 83. Compression values 1 to 10 stay below 16,
                ' so the three parts do not overlap.
                .SetSaveAddParam(gSettings.SnapshotCompression + 16 + 32 * gSettings.SnapshotFilter)

                Dim mySettings As New ClsRegistry
                ' AnimationTime is read from the registry with default "3". A non-numeric string
                ' keeps 3. IsNumeric accepts "2.5", which CInt rounds to 2. A number too large for
                ' Integer throws in CInt and falls back to 3.
                Dim strAnimationTime As String = mySettings.GetStrValue("", "AnimationTime", "3", False)

                Dim iTime As Integer = 3
                If IsNumeric(strAnimationTime) Then
                    Try
                        iTime = CInt(strAnimationTime)
                    Catch ex As Exception
                        iTime = 3
                    End Try
                End If

                .SetAnimation(iTime, 1)
                ' The selection is cleared only when the caller asks for it and the selection type
                ' is not 3.
                If (bResetSelection = True) And (Not gSettings.SelectionType = 3) Then
                    .SetSelection(0, 0, 0, 0)
                End If


                ' Type 1 turns auto-selection on, and types 2 and 0 turn it off. Type 3 or any
                ' other value leaves the auto-selection state as it was.
                If gSettings.SelectionType = 1 Then    'Autoselection

                    SwitchAutoSelection(True, False)

                ElseIf gSettings.SelectionType = 2 Or gSettings.SelectionType = 0 Then   'Selection = 0=> not initialized

                    SwitchAutoSelection(False, False)

                End If

                ' A manual rectangle is sent only for type 2 with positive width and height. The
                ' arguments go in the order left, right, top, bottom, not x, y, width, height.
                If gSettings.SelectionType = 2 And gSettings.Selection.Width > 0 And gSettings.Selection.Height > 0 Then

                    .SetSelection(gSettings.Selection.Left, gSettings.Selection.Right, gSettings.Selection.Top, gSettings.Selection.Bottom)

                End If

            End With


            ' Values 1 to 10 map to the same numeric enum value. Any other value, such as 0 or 11,
            ' falls back to 7.
            Select Case gSettings.SnapshotCompression  '1=200dpi,2=300dpi,3=RGB low,4=RGB high,5=GS low,6=GS high,7=Tif(uncompressed),8=PDF,9=Tif(A4)
                Case 1  '1=200dpi
                    VelmeVia1.FileSaveCompression = CType(1, VelmeVia.VelmeVia.SaveCompression)
                Case 2  '2=300dpi
                    VelmeVia1.FileSaveCompression = CType(2, VelmeVia.VelmeVia.SaveCompression)
                Case 3  '3=RGB low
                    VelmeVia1.FileSaveCompression = CType(3, VelmeVia.VelmeVia.SaveCompression)
                Case 4  '4=RGB high
                    VelmeVia1.FileSaveCompression = CType(4, VelmeVia.VelmeVia.SaveCompression)
                Case 5  '5=GS low
                    VelmeVia1.FileSaveCompression = CType(5, VelmeVia.VelmeVia.SaveCompression)
                Case 6  '6=GS high
                    VelmeVia1.FileSaveCompression = CType(6, VelmeVia.VelmeVia.SaveCompression)
                Case 7  '7=Tif
                    VelmeVia1.FileSaveCompression = CType(7, VelmeVia.VelmeVia.SaveCompression)
                Case 8  '8=PDF
                    VelmeVia1.FileSaveCompression = CType(8, VelmeVia.VelmeVia.SaveCompression)
                Case 9  '9=Tif
                    VelmeVia1.FileSaveCompression = CType(9, VelmeVia.VelmeVia.SaveCompression)
                Case 10
                    VelmeVia1.FileSaveCompression = CType(10, VelmeVia.VelmeVia.SaveCompression)

                Case Else
                    VelmeVia1.FileSaveCompression = CType(7, VelmeVia.VelmeVia.SaveCompression)
            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Splits the name at the last backslash and the last dot. "C:\t\a.jpg" becomes
    ''' "C:\t\a_left.jpg" and "C:\t\a_right.jpg". The name needs a backslash and a dot after it:
    ''' with no backslash, Substring(0, -1) throws, and a dot only in the folder part gives a
    ''' negative length, which also throws.
    ''' </summary>
    Private Sub GetTwoPagesFilenames(strFilename As String, ByRef strFilename_Left As String, ByRef strFilename_Right As String)

        Dim iFound As Int32
        iFound = strFilename.LastIndexOf("\")
        Dim strPath As String = strFilename.Substring(0, iFound)

        Dim iFoundExt As Int32
        iFoundExt = strFilename.LastIndexOf(".")

        Dim strExtension As String = strFilename.Substring(iFoundExt)
        Dim strNameOnly As String = strFilename.Substring(iFound + 1, iFoundExt - iFound - 1)

        strFilename_Left = strPath & "\" & strNameOnly & "_left" & strExtension
        strFilename_Right = strPath & "\" & strNameOnly & "_right" & strExtension

    End Sub

    ''' <summary>
    ''' Polls every 50 ms until the single file or both halves exist. It gives up after 51 rounds
    ''' (about 2.5 s) without telling the caller, and even a file that is already present costs one
    ''' 50 ms sleep.
    ''' </summary>
    Private Sub WaitForFileReady(strFilename As String)

        Dim bReady As Boolean = False
        Dim iCnt As Int32 = 0

        Dim strLeft As String = ""
        Dim strRight As String = ""

        GetTwoPagesFilenames(strFilename, strLeft, strRight)

        While bReady = False

            If System.IO.File.Exists(strFilename) = True Then
                bReady = True
            End If
            ' Both halves must exist; a single half alone keeps the loop waiting.
            If System.IO.File.Exists(strLeft) AndAlso System.IO.File.Exists(strRight) = True Then
                bReady = True
            End If

            iCnt = iCnt + 1

            System.Threading.Thread.Sleep(50)

            If iCnt > 50 Then
                bReady = True
            End If

        End While

    End Sub

    ''' <summary>
    ''' Deletes the file and its two halves only under the given extension. Unlike
    ''' CleanupBeforeSnapshot, it leaves the .tif variants in place and lets delete exceptions reach
    ''' the caller.
    ''' </summary>
    Private Sub CleanUpSnapshotTempFiles(strFilename As String)
        Dim strLeft As String = ""
        Dim strRight As String = ""

        GetTwoPagesFilenames(strFilename, strLeft, strRight)

        If System.IO.File.Exists(strFilename) = True Then
            System.IO.File.Delete(strFilename)
        End If

        If System.IO.File.Exists(strLeft) = True Then
            System.IO.File.Delete(strLeft)
        End If

        If System.IO.File.Exists(strRight) = True Then
            System.IO.File.Delete(strRight)
        End If
    End Sub

    ''' <summary>
    ''' The static flag stops a second call from running while one is already in progress.
    ''' The start-up tick makes m_IntroHelp (the constructor leaves it as Nothing); until then
    ''' there is no help to show.
    ''' </summary>
    Private Sub ShowHelp()
        Static bLock As Boolean

        If m_IntroHelp Is Nothing Then Exit Sub
        If bLock = True Then Exit Sub
        bLock = True

        ' The point is the centre of RadButtonElement1's bounding rectangle. Width / 2 is a Double
        ' that is converted back to Integer for the Point.
        Dim ptLocation As Point = RadButtonElement1.ControlBoundingRectangle.Location + New Point(RadButtonElement1.ControlBoundingRectangle.Width / 2, RadButtonElement1.ControlBoundingRectangle.Height / 2)
        Dim rectSplitter As Rectangle

        m_IntroHelp.BringToFront()
        m_IntroHelp.Visible = True

        ' The splitter area is moved 3 px right and 2 px down and shrunk by 6 × 2, which gives 3
        ' px margins at the sides and a flush bottom. A client size of 400×300 at (10,20) gives
        ' (13,22) with size 394×298.
        rectSplitter.Location = SplitContainer1.Location + New Size(3, 2)
        rectSplitter.Size = SplitContainer1.ClientRectangle.Size - New Size(6, 2)

        'location of live-video
        Dim MeinVideoURLs As ExplorerURLs = New ExplorerURLs("", "", "")
        ' Without urls.xml, the URLs stay as the empty strings passed to the constructor.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml") Then MeinVideoURLs.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")

        'skip video link
        m_IntroHelp.SetLinkLabel_Skip("skip intro", MeinVideoURLs.FirstStartURL, "")
        'rewind video link
        m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")

        m_IntroHelp.ToggleVisibility(ptLocation, rectSplitter, True)

        ' The first opening starts the web service. Later openings hide the skip link and navigate
        ' to the help URL.
        If m_IntroHelp.m_bOpened = False Then
            InitWebService()
        Else
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Navigate(MeinVideoURLs.HelpURL, "", True)
        End If

        bLock = False

    End Sub

    ''' <summary>
    ''' Tries all six name variants and ignores each failed delete separately, so one locked or
    ''' missing file does not stop the rest.
    ''' </summary>
    Private Sub CleanupBeforeSnapshot(strFilename As String)
        Dim mycol As Collection = GetPossibleFilenameCombinations(strFilename)
        For Each strTempfile As String In mycol
            Try
                System.IO.File.Delete(strTempfile)
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Returns True as soon as any of the six variants exists, and False only after checking all of
    ''' them.
    ''' </summary>
    Private Function MultipleFileExists(strFilename As String) As Boolean
        Dim mycol As Collection = GetPossibleFilenameCombinations(strFilename)
        MultipleFileExists = False
        For Each strTest As String In mycol
            If System.IO.File.Exists(strTest) = True Then
                MultipleFileExists = True
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns six entries in a fixed order: the name, its .tif form, the left half, its .tif form,
    ''' the right half, and its .tif form. Replace is case-sensitive and changes every ".jpg", so a
    ''' name that is already ".tif" or ".JPG" yields identical pairs; Collection.Add keeps these
    ''' duplicates.
    ''' </summary>
    Private Function GetPossibleFilenameCombinations(strFilename As String) As Collection
        Dim mycol As New Collection
        Dim strLeft As String = ""
        Dim strRight As String = ""

        GetTwoPagesFilenames(strFilename, strLeft, strRight)

        mycol.Add(strFilename)
        mycol.Add(strFilename.Replace(".jpg", ".tif"))

        mycol.Add(strLeft)
        mycol.Add(strLeft.Replace(".jpg", ".tif"))

        mycol.Add(strRight)
        mycol.Add(strRight.Replace(".jpg", ".tif"))

        Return mycol
    End Function

    Private Sub ProcessFile_Sub(strSnapshotFilename As String, strPreviewFilename As String, InsertPos As Long)
        Dim myFile As String
        ' The snapshot first goes through the multi-detect handler with the current snapshot
        ' colour mode, and the file it returns is what gets converted into the preview target.
        myFile = m_MultiDetectFiles.MoveJPGFileToTIFFileIfInBWMode(strSnapshotFilename, gSettings.SnapshotColormode)

        Call SaveJPGtoTIF_Atalasoft(myFile, strPreviewFilename, False, Nothing)

    End Sub

    ''' <summary>
    ''' Walks the 31 multi-detect slots 0 to 30 and processes only slots whose source file exists.
    ''' Empty or missing slots are skipped.
    ''' </summary>
    Private Sub ProcessFile(strSnapshotFilename As String, InsertPos As Long)
        Dim myItem As MultiDetectItem
        For iSlot As Int32 = 0 To 30
            myItem = New MultiDetectItem
            m_MultiDetectFiles.GetItem(iSlot, myItem)
            If System.IO.File.Exists(myItem.strSourceFilename) Then
                ProcessFile_Sub(myItem.strSourceFilename, myItem.strTargetFilename, InsertPos)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Scans strTempPath for "sceye_*.jpg" to find the next free four-digit snapshot number.
    ''' </summary>
    Private Function GetAppendFileIndex() As Int32
        Dim myDir As New System.IO.DirectoryInfo(strTempPath)

        Dim myFiles As System.IO.FileInfo()

        myFiles = myDir.GetFiles("sceye_*.jpg")
        Dim i As Int32 = myFiles.GetLength(0)

        If i > 0 Then
            Dim strTempName As String = myFiles(i - 1).Name
            strTempName = strTempName.Substring(0, strTempName.Length - 4)
            strTempName = strTempName.Substring(6)
            Dim mytemp As Int64
            Try
                ' A number too big for Integer makes CInt throw. That is caught and i keeps the
                ' file count; with 3 files, the search then starts at sceye_0003.jpg.
                mytemp = CLng(strTempName)
                i = CInt(mytemp) + 1
            Catch

            End Try


            ' From the last listed snapshot, this strips the extension ".jpg" and the prefix
            ' "sceye_", so "sceye_0012.jpg" gives 13. If the name is not numeric, i stays at the
            ' file count. The loop then moves on until the four-digit name is unused. An empty
            ' folder returns 0.
            Do Until System.IO.File.Exists(strTempPath & "\sceye_" & i.ToString("0000") & ".jpg") = False
                i = i + 1
            Loop
        End If

        GetAppendFileIndex = i

    End Function

End Class
