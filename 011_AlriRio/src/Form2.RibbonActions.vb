' Implements the main form's ribbon commands, dialogs, timers and file-list events, routing most
' of them through one numbered dispatcher, RibbonAction. Ribbon click handlers pass a fixed index,
' and the file list passes a folder path with index 38, so the index-to-behaviour mapping in
' RibbonAction is what ties a button to its effect. Several timers are one-shot: each tick handler
' disables its own timer first, and hover or scan events replace a timer instead of reusing it.
' Form-wide state such as gSettings, gLanguage, the camera control and the preview window is
' shared by all of these members.
Imports System.IO
Imports LogicNP.FileViewControl
Imports FolderView_Example
Imports Telerik.WinControls

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Central dispatcher for ribbon and file-list commands. iElement picks the action and aOptions
    ''' is read only by index 38, where it carries a folder path. Indexes with no matching case, or
    ''' with an empty case, do nothing beyond the two log lines.
    ''' </summary>
    Private Sub RibbonAction(ByVal iElement As Integer, Optional ByVal aOptions As Object = Nothing)
        WriteLogFile("RibbonAction start " & iElement)
        Select Case iElement
            ' Manual snapshot. It is skipped while m_bLockSnapshotDuringFlash is set, and it
            ' switches the auto-snapshot toggle off before queuing the task.
            Case 0 ' snap
                If Not m_bLockSnapshotDuringFlash Then
                    RTB_AutoSnapshot.ToggleState = Enumerations.ToggleState.Off
                    AddSnapshotTask()
                End If
            Case 1 ' autodetection cam
            Case 2 ' enable autodetection
                ' The argument to SetAutoDetection follows the auto-snapshot toggle: 2 when it is
                ' on, 1 otherwise.
                If RTB_AutoSnapshot.ToggleState = Enumerations.ToggleState.On Then
                    CamControl1.SetAutoDetection(2)
                Else
                    CamControl1.SetAutoDetection(1)
                End If
            Case 3 ' save
                UserActionSave()
            Case 4 ' Save as
                UserActionSaveAs()
            Case 5 ' autosave
                UserActionAutoSave()
            Case 6 ' close document
                NewFile(False)
            Case 7 ' PDF
                UserActionPDF(False)
            Case 8 ' jpg
                UserActionJPG()
            Case 9 ' email
                UserActionEmail()
            Case 10 ' print
                UserActionPrint()
            Case 11 ' SceyeviewerEnterprise
            Case 12 ' cut
                Clipboard_Cut(True)
            Case 13 ' copy
                Clipboard_Copy()
            Case 14 ' paste
                Clipboard_Paste()
            Case 15
            Case 16
            Case 17
            Case 18
            Case 19 ' disable timelapse
                ' Stops any pending scan-button timer, disables time scanning and drops the timer.
                ' The camera-dependent ribbon buttons are then disabled even when no timer
                ' existed.
                If Not Timer_EnableScanButton Is Nothing Then
                    Timer_EnableScanButton.Enabled = False
                    RTB_TimeScan.Enabled = False
                    DisableTimeScan()
                    Timer_EnableScanButton = Nothing
                End If
                RibbonBarSwitchCamStatus(False)
            Case 20
                ' An existing timer is stopped and released before a fresh 2000 ms timer is
                ' created, so a repeated call restarts the delay instead of stacking timers.
                If Not Timer_EnableScanButton Is Nothing Then
                    Timer_EnableScanButton.Enabled = False
                    RTB_TimeScan.Enabled = True
                    Timer_EnableScanButton = Nothing
                End If
                Timer_EnableScanButton = New Timer
                Timer_EnableScanButton.Interval = 2000
                Timer_EnableScanButton.Enabled = True
            Case 21
            Case 22 ' 100 dpi
                UserActionSetDPI(100)
            Case 23 ' 200 dpi
                UserActionSetDPI(200)
            Case 24 ' 300 dpi
                UserActionSetDPI(300)
            Case 25 ' unsharp
                UserActionSetFilter(0)
            Case 26 ' sharp
                UserActionSetFilter(2)
            Case 27 ' no filter
                UserActionSetFilter(1)
            Case 28 ' autocontrast 
                UserActionSetBrightness(65536)
            Case 29 ' darker
                UserActionSetBrightness(-1)
            Case 30 ' lighter
                UserActionSetBrightness(-2)
            Case 31 ' load DefaultProfile1
                CameraLoadFromProfile(1)
            Case 32
                CameraLoadFromProfile(2)
            Case 33
                CameraLoadFromProfile(3)
            Case 34 ' set archive folder
                ' Only an existing folder selected in the tree becomes the archive folder. It is
                ' stored in gSettings before SetArchiveFolder is called with True, while index 35
                ' reuses the stored folder with False.
                If System.IO.Directory.Exists(FolderView1.SelectedNode.Path) Then
                    gSettings.ArchiveFolder = FolderView1.SelectedNode.Path
                    SetArchiveFolder(gSettings.ArchiveFolder, True)
                End If
            Case 35 ' goto archive
                If System.IO.Directory.Exists(gSettings.ArchiveFolder) Then
                    SetArchiveFolder(gSettings.ArchiveFolder, False)
                End If
            Case 36 ' Folderview in/out
                ' Indexes 36 and 37 hide and show the folder tree panel, and are not a single
                ' toggle.
                SplitContainer2.Panel1Collapsed = True
            Case 37 ' Folderview in/out
                SplitContainer2.Panel1Collapsed = False
            Case 38 ' open registerd lib, from outlook macro
                ' aOptions must be a String that does not start with ":". If it is Nothing,
                ' ToString throws and the catch leaves the parameter Nothing. A non-string makes
                ' DirectCast throw, with the same result.
                Dim strAdditionalParameter As String = Nothing
                Try
                    If Not aOptions.ToString.StartsWith(":") Then
                        strAdditionalParameter = DirectCast(aOptions, String)
                    End If
                Catch ex As Exception
                    strAdditionalParameter = Nothing
                End Try

                If Not strAdditionalParameter Is Nothing Then
                    Dim dir As System.IO.DirectoryInfo = Nothing
                    Try
                        ' The path is kept only if its attributes include Directory. Any exception
                        ' while building or reading it leaves dir Nothing, which ends this case
                        ' silently.
                        dir = New System.IO.DirectoryInfo(strAdditionalParameter)
                        If ((dir.Attributes And System.IO.FileAttributes.Directory) = System.IO.FileAttributes.Directory) Then
                        Else
                            dir = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                    ' The path must pass the archive folder check. For example "C:\" is rejected and
                    ' "C:\Scans" is accepted.
                    If Not dir Is Nothing AndAlso IsArchiveFolderPath(strAdditionalParameter) Then
                        ' After switching the archive folder, the tree tries to select the
                        ' requested path. If that throws, the error is shown and the default
                        ' archive folder is selected instead, which shows its own error if it also
                        ' fails.
                        SetArchiveFolder(strAdditionalParameter, False)
                        Dim bOK As Boolean = False
                        Try
                            FolderView1.SelectNode(strAdditionalParameter, True, True)
                            bOK = True
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                        End Try
                        If (Not bOK) Then
                            Try
                                FolderView1.SelectNode(gSettings.DefaultArchiveFolder, True, True)
                                bOK = True
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                            End Try
                        End If
                    End If
                End If
            Case 39 ' refresh folderview
                FileAndFolderRefresh(False)
            Case 40
            Case 44
                ShowSoftwareSettings()
            Case 45
                ShowAboutDialog()
            Case 46
                ' Indexes 46 and 47 open a web page through the shell, appending whatever
                ' GetAdditionalURLInfos(False) returns to the base address.
                Process.Start("http://www.vendor.example/default.aspx" & GetAdditionalURLInfos(False))
            Case 47
                Process.Start("http://www.partner.example/oms/default.aspx?service_id=1" & GetAdditionalURLInfos(False) & "&group_id=137")
            Case 48 ' close app
                Me.Close()
            Case 49
                CameraLoadFromProfile(4)
            Case 50
                CameraLoadFromProfile(5)
            Case 51
                CameraLoadFromProfile(6)
            Case 52
                CameraLoadFromProfile(7)
            Case 53 ' PDF with Options
                UserActionPDF(True)
        End Select
        WriteLogFile("RibbonAction finished " & iElement)
    End Sub



    ''' <summary>
    ''' Any settings form still held is closed before a new one is built, so at most one is
    ''' referenced. It is shown modally, and gFrmSoftwareSettings is cleared only after ShowDialog
    ''' returns.
    ''' </summary>
    Private Sub ShowSoftwareSettings()
        If Not gFrmSoftwareSettings Is Nothing Then
            gFrmSoftwareSettings.Close()
            gFrmSoftwareSettings = Nothing
        End If
        gFrmSoftwareSettings = ShowFrmSoftwareSettings()
        gFrmSoftwareSettings.ShowDialog()
        ' When the settings form reports a zoomed state, the lens zoom is reset to 0 on the
        ' camera.
        If gFrmSoftwareSettings.b_ZoomedState Then
            CamControl1.SetLensZoom(0)
        End If
        gFrmSoftwareSettings = Nothing
        Me.Show()
    End Sub

    ''' <summary>
    ''' Builds the modal About dialog with localized captions, the build version and linker time,
    ''' camera details, OS name and memory figures, then shows it and brings the main form back to
    ''' the front.
    ''' </summary>
    Private Sub ShowAboutDialog()
        Dim frm As New FrmAbout()
        With frm
            .GroupBox1.Text = gLanguage.GetText("AboutDialog_SoftwareVersion_Text", "")
            .GroupBox2.Text = gLanguage.GetText("AboutDialog_HardwareSerialNumber_Text", "")
            .GroupBox3.Text = gLanguage.GetText("AboutDialog_OperatingSystem_Text", "")
            .GroupBox4.Text = gLanguage.GetText("AboutDialog_Memory_Text", "")
            ' The build timestamp read from the executable's PE header is appended in parentheses
            ' after the product version.
            .Label1.Text = Application.ProductVersion & " (" & RetrieveLinkerTimestamp(Application.ExecutablePath) & ")"
            Dim iProductId As Integer = 0
            Dim iSerialNumber As Integer = 0
            Dim iFirmwareRevision As Integer = 0
            CamControl1.GetCameraDetails(iProductId, iFirmwareRevision, iSerialNumber)

            Dim strCamFirmwareRev As String = ""
            Dim strFirmware As String = iFirmwareRevision
            If iFirmwareRevision >= 1000 And iFirmwareRevision <= 9999 Then
                strFirmware = strFirmware.Substring(0, 1) & "." & strFirmware.Substring(1, 1) & "." & strFirmware.Substring(2, 1) & "." & strFirmware.Substring(3, 1)
            End If

            .m_iSerialNumber = iSerialNumber
            ' When the camera reports no product id, the label shows "0" and no firmware text.
            If (iProductId <> 0) Then
                strCamFirmwareRev = iSerialNumber & ", Firmware: " & strFirmware
            Else
                strCamFirmwareRev = 0
            End If
            .Label2.Text = strCamFirmwareRev
            .Label3.Text = GetOSVersion()
            ' Byte counts are divided by 1024 squared and rounded by CInt. For example, 8589934592
            ' total bytes shows as 8192 MB.
            .Label4.Text = gLanguage.GetText("AboutDialog_TotalMemory_Text", "") & " " & CInt(My.Computer.Info.TotalPhysicalMemory / 1024 ^ 2) & " MB; " & gLanguage.GetText("AboutDialog_AvailableMemory_Text", "") & " " & CInt(My.Computer.Info.AvailablePhysicalMemory / 1024 ^ 2) & " MB"

            .Button1.Text = gLanguage.GetText("AboutDialog_OKButton_Text", "")
            .Text = gLanguage.GetText("AboutDialog_Title_Text", "")
        End With

        frm.m_strSelectedLanguage = gLanguage.GetCurrentLanguageName
        frm.m_strSerialNumberString = CamControl1.GetSerialNumberString
        frm.ShowDialog()
        frm.Close()
        frm = Nothing
        Me.Show()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Reads the first 2048 bytes of the file. The 32-bit value at offset 60 gives the PE header
    ''' position, and the linker timestamp is the 32-bit value 8 bytes after it. The PE header must
    ''' lie within those 2048 bytes for both BitConverter reads to succeed.
    ''' </summary>
    Private Function RetrieveLinkerTimestamp(ByVal filePath As String) As DateTime
        Const PeHeaderOffset As Integer = 60
        Const LinkerTimestampOffset As Integer = 8

        Dim b(2047) As Byte
        Dim s As System.IO.Stream = Nothing

        Try
            s = New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            s.Read(b, 0, 2048)
        Finally
            If Not (s Is Nothing) Then
                s.Close()
            End If
        End Try
        Dim i As Integer = BitConverter.ToInt32(b, PeHeaderOffset)
        Dim SecondsSince1970 As Integer = BitConverter.ToInt32(b, i + LinkerTimestampOffset)
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        ' The timestamp counts seconds from 1970-01-01. Only the whole-hour part of the local UTC
        ' offset is added, so half-hour zones lose their minutes.
        dt = dt.AddSeconds(SecondsSince1970)
        dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)
        Return dt
    End Function

    ''' <summary>
    ''' Queries WMI for the operating system's caption and service pack text. It returns "" when WMI
    ''' cannot be reached, and because On Error Resume Next is active, later failures also leave
    ''' whatever value was last set.
    ''' </summary>
    Private Function GetOSVersion() As String
        Dim objWMIService As Object
        Dim objItems As Object
        Dim objItem As Object
        GetOSVersion = ""
        On Error Resume Next
        objWMIService = GetObject("WinMgmts:")
        If Err.Number <> 0 Then
            Err.Clear()
            objWMIService = Nothing
            Exit Function
        End If
        objWMIService = GetObject("WinMgmts:/root/cimv2")
        objItems = objWMIService.ExecQuery("SELECT * FROM Win32_OperatingSystem")
        ' Only items whose OSType equals 18 set the result, and if several match, the last one
        ' wins.
        For Each objItem In objItems
            If objItem.OSType = 18 Then GetOSVersion = objItem.Caption & " " & objItem.CSDVersion
        Next
        objItem = Nothing
        objItems = Nothing
        objWMIService = Nothing
    End Function

    ''' <summary>
    ''' Converts the camera's edge coordinates to a Rectangle. For example, left 10, right 110, top
    ''' 20 and bottom 70 give Rectangle(10, 20, 100, 50).
    ''' </summary>
    Private Function CameraGetSelectionRectangle() As Rectangle
        Dim iBottom As Integer, iLeft As Integer, iRight As Integer, iTop As Integer
        CamControl1.GetSelection(0, iLeft, iRight, iTop, iBottom)
        Return New Rectangle(iLeft, iTop, iRight - iLeft, iBottom - iTop)
    End Function

    ''' <summary>
    ''' Enables or disables the scan button, auto-crop and every colour-profile button together. The
    ''' snapshot button is left untouched while the flash lock is set.
    ''' </summary>
    Private Sub RibbonBarSwitchCamStatus(ByVal bOn As Boolean)
        VelmeVia1.ScanButtonEnabled = bOn
        If Not bOn Then
        End If
        If Not m_bLockSnapshotDuringFlash Then RB_Snapshot.Enabled = bOn
        RTB_Autocrop.Enabled = bOn
        Profile_Color_normal.Enabled = bOn
        Profile_Grey_Normal.Enabled = bOn
        Profile_BW_normal.Enabled = bOn
        Profile_Color_small.Enabled = bOn
        Profile_Grey_Small.Enabled = bOn
        Profile_BW_small.Enabled = bOn
        Profile_Color_Image.Enabled = bOn
    End Sub

    ''' <summary>
    ''' This and the following three wrappers are no-ops until gSettings exists, so ribbon clicks
    ''' during start-up cannot reach the camera setters.
    ''' </summary>
    Private Sub UserActionSetDPI(ByVal iDPI As Integer)
        If gSettings Is Nothing Then Exit Sub
        CameraSetResolution(iDPI)
    End Sub

    Private Sub UserActionSetFilter(ByVal iFilter As Integer)
        If gSettings Is Nothing Then Exit Sub
        CameraSetFilter(iFilter)
    End Sub

    Private Sub UserActionSetColormode(ByVal iColormode As Integer)
        If gSettings Is Nothing Then Exit Sub
        CameraSetColormode(iColormode)
    End Sub

    Private Sub UserActionSetBrightness(ByVal iBrightness As Integer)
        If gSettings Is Nothing Then Exit Sub
        CameraSetBrightness(iBrightness)
    End Sub

    Private Sub Form2_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

    End Sub

    ''' <summary>
    ''' Ignored until g_bFormLoaded is set. Minimising stops the live camera view, and any other
    ''' state restarts it once the camera is initialized, with camera exceptions swallowed either
    ''' way.
    ''' </summary>
    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not g_bFormLoaded Then Exit Sub
        SetFormMaxSize()
        If Me.WindowState = FormWindowState.Minimized Then
            Try : CamControl1.StopLive() : Catch : End Try
        Else
            If Me.bSceyeInitialized Then
                Try : CamControl1.StartLive() : Catch ex As Exception : End Try
            End If
        End If
        Me.PositionElements(True)
        ' An open intro overlay is kept covering SplitContainer1 after each resize.
        If Not Me.m_IntroHelp Is Nothing Then
            If m_IntroHelp.m_bOpened Then
                m_IntroHelp.Location = SplitContainer1.Location
                m_IntroHelp.Size = SplitContainer1.Size
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticking a hint dialog's checkbox stores "0" under AddDialogs for that dialog's key.
    ''' Unticking does nothing, and dialog names other than the four listed are ignored.
    ''' </summary>
    Private Sub gHinweisDialog_CheckBoxClicked(ByVal bChecked As Boolean, ByVal strDialog As String) Handles gHinweisDialog.CheckBoxClicked
        If bChecked Then
            Dim firstregistry As New ClsRegistry
            If strDialog = "HinweisDialog_AutoCrop" Then
                firstregistry.WriteStrValue("AddDialogs", "auto-crop", "0", False)
            ElseIf strDialog = "HinweisDialog_Startup" Then
                firstregistry.WriteStrValue("AddDialogs", "Startup", "0", False)
            ElseIf strDialog = "HinweisDialog_JPGExport" Then
                firstregistry.WriteStrValue("AddDialogs", "jpg-export", "0", False)
            ElseIf strDialog = "HinweisDialog_Colormode" Then
                firstregistry.WriteStrValue("AddDialogs", "colormode", "0", False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One-shot start-up step: the timer is disabled and released first, so the handler runs only
    ''' once.
    ''' </summary>
    Private Sub gStartupDialog_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gStartupDialog.Tick
        gStartupDialog.Enabled = False
        gStartupDialog = Nothing
        ' Setting TopMost on and then off raises the form above other windows without leaving it
        ' pinned on top.
        Me.TopMost = True
        Me.TopMost = False
        Me.TopLevel = True

        If Not Me.m_IntroHelp Is Nothing Then
            m_IntroHelp.Dispose()
            m_IntroHelp = Nothing
        End If

        Dim urls As New AlriRio.ExplorerURLs("", "", "")
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml") Then
            urls.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")
        End If
        ' The intro control is recreated hidden at 10 by 10 pixels. It is only sized to cover
        ' SplitContainer1 and shown on first start, or later by the resize handler once it has
        ' been opened.
        m_IntroHelp = New ctrlIntroHelp("Explorer", gLanguage.GetCurrentLanguageName, urls.FirstStartURL, urls.SecondaryURL, urls.HelpURL)
        m_IntroHelp.Width = 10
        m_IntroHelp.Height = 10
        m_IntroHelp.Visible = False
        m_IntroHelp.Parent = Me

        ' On first start the demo TIFF is opened if present and messages are pumped for about one
        ' second (10 steps of 100 ms) before the intro video is shown and other buttons are
        ' switched off. Otherwise the web service is initialized instead.
        If CheckFirstStart(True) Then
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\DemoDocument.tiff") Then
                UserActionFileListOpen(My.Application.Info.DirectoryPath & "\DemoDocument.tiff")
            End If

            ' workarround for bug in FolderView
            Dim n As Integer = 1
            For n = 1 To 10
                Threading.Thread.Sleep(100)
                Application.DoEvents()
            Next

            ToggleButtons(False)
            Me.m_IntroHelp.m_bFirstStart = True
            m_IntroHelp.Location = SplitContainer1.Location
            m_IntroHelp.Size = SplitContainer1.ClientRectangle.Size
            m_IntroHelp.BringToFront()
            m_IntroHelp.SetLinkLabel_Skip("skip intro", urls.FirstStartURL, "")

            m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")
            m_IntroHelp.LinkLabel_PlayAgain.Visible = True
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Navigate(urls.FirstStartURL, "", True)
            m_IntroHelp.Visible = True
            m_IntroHelp.m_bOpened = True
        Else
            m_IntroHelp.m_bFirstStart = False
            InitWebService()
        End If
    End Sub

    ''' <summary>
    ''' Opens a file through the shell, so documents start in their associated program. It returns
    ''' False when a SystemException is thrown or when Process.Start reports that no new process was
    ''' started.
    ''' </summary>
    Function StartShell(ByVal Filename As String) As Boolean
        Dim procinfo As New ProcessStartInfo()
        Dim proc As New Process()
        Dim Result As Boolean
        procinfo.FileName = Filename
        procinfo.UseShellExecute = True
        procinfo.CreateNoWindow = False
        procinfo.WindowStyle = ProcessWindowStyle.Normal
        Try
            proc.StartInfo = procinfo
            Result = proc.Start()
        Catch ex As SystemException
            Result = False
        End Try
        Return Result
    End Function

    Private Sub Preview_Info(ByVal strMessage As String) Handles Preview.Info
        WriteLogFile("Preview: " & strMessage)
    End Sub

    ''' <summary>
    ''' One-shot update check driven by the CheckForUpdates registry value, which defaults to "1"
    ''' when missing. "1" checks silently and "0" never checks. "-1" asks the user: Yes stores "1"
    ''' and checks, No stores "0", and Cancel leaves "-1" so the question returns next time.
    ''' </summary>
    Private Sub Timer_CheckForUpdates_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_CheckForUpdates.Tick
        Timer_CheckForUpdates.Enabled = False
        Dim reg As New ClsRegistry
        Dim strValue As String = reg.GetStrValue("CheckForUpdates", "Value", "1", False)
        Select Case strValue
            Case "-1" ' not read
                Select Case MsgBox(gLanguage.GetText("App_CheckForUpdates_Text", ""), MsgBoxStyle.YesNoCancel, gLanguage.GetText("App_CheckForUpdates_Title", ""))
                    Case MsgBoxResult.Yes ' check for updates
                        reg.WriteStrValue("CheckForUpdates", "Value", "1", False)
                        UserActionCheckForUpdates()
                    Case MsgBoxResult.No ' not to ask again
                        reg.WriteStrValue("CheckForUpdates", "Value", "0", False)
                        reg = Nothing
                        Exit Sub
                    Case MsgBoxResult.Cancel ' ... not again, ask again next time ...
                        reg = Nothing
                        Exit Sub
                End Select
            Case "0"
                reg = Nothing
                Exit Sub
            Case "1"
                UserActionCheckForUpdates()
        End Select
        reg = Nothing
    End Sub

    ''' <summary>
    ''' Runs updater.exe from the folder above the program startup path with the given switch and an
    ''' update list address. Shell waits up to 10000 ms for it, so the UI is blocked for at most
    ''' that long.
    ''' </summary>
    Private Sub UserActionCheckForUpdates(Optional ByVal strUpdateParam As String = "/silent")
        If System.IO.File.Exists(gPaths.ProgramStartupPath & "\..\updater.exe") Then
            Shell(gPaths.ProgramStartupPath & "\..\updater.exe " & strUpdateParam & " -url http://203.0.113.10/oms/updates/updates_4.ini", AppWinStyle.NormalFocus, True, 10000)
        End If
    End Sub

    ''' <summary>
    ''' Fires 250 ms after a TIFF hover (see FileView1_GetInfoTip) and disables itself. Any existing
    ''' preview is closed before a new one is created. The new preview is filled and shown only for
    ''' files with the TIFF extension.
    ''' </summary>
    Private Sub Timer_MouseOverFileItem_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_MouseOverFileItem.Tick
        Timer_MouseOverFileItem.Enabled = False
        If Not Preview Is Nothing Then
            Preview.Close()
            Preview = Nothing
        End If
        Preview = New Form4
        Preview.Label1.Text = g_FileInfoHoverItem.Name
        With g_FileInfoHoverItem
            Dim iPageCount As Integer
            Dim strFullName As String = .FullName
            If strFullName.ToLower.EndsWith(AlternativeFileExtension(".tiff")) Then
                iPageCount = GetPageCountFromTiffFile(.FullName)
                Preview.Label2.Text = .LastWriteTime.ToString
                If iPageCount = 1 Then
                    Preview.Label3.Text = iPageCount & " " & gLanguage.GetText("Info_Seite_Text", "")
                Else
                    Preview.Label3.Text = iPageCount & " " & gLanguage.GetText("Info_Seiten_Text", "")
                End If
                ' "###,###" groups digits with the culture's separator, so 1234567 bytes shows as
                ' "1,234,567 byte".
                Preview.Label4.Text = .Length.ToString("###,###") & " byte"
                Preview.Label2.TextAlign = ContentAlignment.MiddleCenter
                Preview.Label3.TextAlign = ContentAlignment.MiddleCenter
                Preview.Label4.TextAlign = ContentAlignment.MiddleCenter

                Preview.StartPosition = FormStartPosition.Manual
                Preview.Opacity = 0.85
                Preview.Text = ""
                With Preview
                    Dim s As System.Drawing.Size
                    ' Minimum and maximum sizes are first cleared to 0 so the new Size is not
                    ' clamped by the previous window's bounds. They are then locked to the chosen
                    ' size so the preview cannot be resized.
                    s.Width = 0 : s.Height = 0
                    .MinimumSize = s
                    s.Width = 0 : s.Height = 0
                    .MaximumSize = s
                    ' In thumbnail mode 0 the height grows with the page count: 170 for one page,
                    ' 270 for two, and 375 for three or more, all 110 wide. Any other mode uses a
                    ' fixed 200 by 300 window showing only the first page.
                    If gSettings.PreviewThumbMode = 0 Then
                        Select Case iPageCount
                            Case 1
                                s.Width = 110 : s.Height = 170
                                .Size = s
                            Case 2
                                s.Width = 110 : s.Height = 270
                                .Size = s
                            Case 3
                                s.Width = 110 : s.Height = 375
                                .Size = s
                            Case Else
                                s.Width = 110 : s.Height = 375
                                .Size = s
                        End Select
                        Preview.Panel1.Width = 100
                    Else
                        s.Width = 200 : s.Height = 300
                        .Size = s
                    End If
                    .MinimumSize = Preview.Size
                    .MaximumSize = Preview.Size
                    ' In the upper half of the main form the preview opens 5 pixels below and
                    ' right of the cursor. Otherwise it opens above the cursor, for example 175
                    ' pixels up for a 170-pixel-high preview.
                    If Control.MousePosition.Y < Me.Top + Me.Height / 2 Then
                        .Location = Control.MousePosition + New Point(5, 5)
                    Else
                        .Location = Control.MousePosition + New Point(5, -(Preview.Height + 5))
                    End If
                    .ControlBox = False
                    .ShowInTaskbar = False
                    If gSettings.PreviewThumbMode = 1 Then
                        Preview.gbThumbPreviewMode = True
                        Preview.FillThumbs(strFullName, 1)
                    Else
                        Preview.FillThumbs(strFullName, iPageCount)
                    End If
                    .Show(Me)
                End With

            End If
        End With
    End Sub
#Region " RibbonBar Actions "
    ''' <summary>
    ''' Each ribbon click handler in this region only forwards its fixed index to RibbonAction.
    ''' </summary>
    Private Sub RB_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Save.Click
        RibbonAction(3)
    End Sub

    Private Sub RB_Saveas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Saveas.Click
        RibbonAction(4)
    End Sub

    Private Sub RB_Autosave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Autosave.Click
        RibbonAction(5)
    End Sub

    Private Sub RB_CloseDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_CloseDoc.Click
        RibbonAction(6)
    End Sub

    Private Sub RB_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PDF.Click
        RibbonAction(7)
    End Sub

    Private Sub RB_JPG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_JPG.Click
        RibbonAction(8)
    End Sub

    Private Sub RB_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Email.Click
        RibbonAction(9)
    End Sub

    Private Sub RB_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Print.Click
        RibbonAction(10)
    End Sub

    Private Sub RB_OpenViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_OpenViewer.Click
        RibbonAction(11)
    End Sub

    Private Sub RB_Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Cut.Click
        RibbonAction(12)
    End Sub

    Private Sub RB_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Copy.Click
        RibbonAction(13)
    End Sub

    Private Sub RB_Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Paste.Click
        RibbonAction(14)
    End Sub

    Private Sub RB_PDFPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PDFPlus.Click
        RibbonAction(53)
    End Sub

    Private Sub SwitchFilterButtons(ByRef Enable As Boolean)

    End Sub

    Private Sub RB_SaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SaveProfile.Click
        RibbonAction(43)
    End Sub

    Private Sub RB_SoftwareSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SoftwareSettings.Click
        RibbonAction(44)
    End Sub

    Private Sub RB_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_About.Click
        RibbonAction(45)
    End Sub
#End Region

    ''' <summary>
    ''' Does not rename anything on disk. When the edited label differs from the current file name,
    ''' the new name joined to the item's directory is stored in g_strFilename.
    ''' </summary>
    Private Sub FileView1_AfterLabelEdit(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.ItemLabelEditEventArgs) Handles FileView1.AfterLabelEdit
        Dim strNewName As String
        Dim strOldPath As String = GetFilenameOnly(e.Item.Path, True)
        strNewName = e.Label
        Dim fi As New IO.FileInfo(e.Item.Path)
        Dim strDirectoryPath As String = fi.DirectoryName
        If Not strOldPath.Equals(strNewName) Then

            g_strFilename = strDirectoryPath & "\" & strNewName

        End If
    End Sub

    Private Sub FileView1_BeforeFill(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileView1.BeforeFill

    End Sub

    ''' <summary>
    ''' Each hover on a TIFF records the file and mouse position and discards the pending hover
    ''' timer, so only the last item hovered for 250 ms opens a preview. When bPreventPreview is
    ''' set, the old timer is still cancelled but no new one starts.
    ''' </summary>
    Private Sub FileView1_GetInfoTip(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.GetInfoTipEventArgs) Handles FileView1.GetInfoTip
        DisablePreview()
        EnablePreview()
        If (e.Item.Path.ToLower.EndsWith(AlternativeFileExtension(".tiff"))) Then
            g_FileInfoHoverItem = New System.IO.FileInfo(e.Item.Path)
            g_FileInfoMousePosition = Control.MousePosition

            If Not Timer_MouseOverFileItem Is Nothing Then
                Timer_MouseOverFileItem.Enabled = False
                Timer_MouseOverFileItem = Nothing
            End If
            If bPreventPreview Then
                Exit Sub
            End If
            Timer_MouseOverFileItem = New Timer
            Timer_MouseOverFileItem.Interval = 250
            Timer_MouseOverFileItem.Enabled = True
        End If
        Exit Sub
    End Sub

    Private Sub FileView1_ItemClick(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.FileViewEventArgs) Handles FileView1.ItemClick

    End Sub

    Private Sub FileView1_ItemDblClick(ByVal sender As Object, ByVal e As LogicNP.FileViewControl.FileViewCancelEventArgs) Handles FileView1.ItemDblClick
        ' A double-clicked folder is opened as the archive folder through index 38, and e.Cancel
        ' stops the file list's own navigation. This happens even when the DirectoryInfo could not
        ' be built.
        If e.Item.IsFolder() Then
            Dim dir As System.IO.DirectoryInfo = Nothing
            Try
                dir = New System.IO.DirectoryInfo(e.Item.Path)
            Catch ex As Exception
                dir = Nothing
            End Try

            If Not dir Is Nothing Then
                RibbonAction(38, e.Item.Path)
            End If

            e.Cancel = True
        ElseIf (e.Item.Path.ToLower.EndsWith(".tif", StringComparison.InvariantCultureIgnoreCase) _
         Or e.Item.Path.ToLower.EndsWith(".tiff", StringComparison.InvariantCultureIgnoreCase)) Then
            UserActionFileListOpen(e.Item.Path)
        ElseIf (Not e.Item.IsFolder AndAlso Not e.Item.Path.EndsWith(".lnk", StringComparison.InvariantCultureIgnoreCase)) Then
            StartShell(e.Item.Path)
        End If
        Exit Sub
    End Sub
End Class
