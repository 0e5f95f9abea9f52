' Snapshot, time-scan and intro-panel handling for the main form. Manual clicks, the auto-snapshot
' toggle and the time-scan countdown all end in RibbonAction calls. Queued snapshot tasks are
' taken one per tick of m_tmrSnapshotTasks and passed to DoSnapshot. DoSnapshot asks the camera
' control for its last frame as a .jpg in the temp folder and passes a successful capture to
' ProcessFile. g_bLockSnapshot is held for the whole capture, so the queue waits instead of
' starting a second one. While the intro panel is visible, most ribbon commands are disabled, and
' its pages can cancel navigation to close the panel or replay the welcome animation.
Imports System.Threading
Imports System.Text
Imports Microsoft.Win32
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations
Partial Public Class Form2
    Inherits System.Windows.Forms.Form



#Region " RadToggleButtonElement RTB_AutoSnapshot "


    ''' <summary>
    ''' RibbonAction(2) is skipped while m_bLockAutoSnapshotToggleStateChanged_Event is set, so code
    ''' can change the toggle without running the auto-snapshot action.
    ''' </summary>
    Private Sub RTB_AutoSnapshot_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_AutoSnapshot.ToggleStateChanged
        If Not m_bLockAutoSnapshotToggleStateChanged_Event Then
            RibbonAction(2, Nothing)
        End If
    End Sub

#End Region

    Private Sub SetTimeLimitation()

    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself before doing its work, so it fires once per enable.
    ''' </summary>
    Private Sub Timer_SetTimeLimitations_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_SetTimeLimitations.Tick
        Timer_SetTimeLimitations.Enabled = False
        SetTimeLimitation()
    End Sub

    Private Function CheckFirstStart(ByVal bSetVersion As Boolean) As Boolean
        Dim bReturnValue As Boolean = False
        Dim strVersion As String
        Dim regKey As Microsoft.Win32.RegistryKey
        ' Opened writable because the version may be written back through this same handle.
        regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", True)
        If Not regKey Is Nothing Then
            strVersion = CStr(regKey.GetValue("CurrentVersion", ""))
            ' A value of only spaces counts as missing, not as a different version.
            If strVersion.Trim.Length <> 0 Then
                If strVersion <> My.Application.Info.Version.ToString Then
                    bReturnValue = True
                    If bSetVersion Then
                        regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                    End If
                End If
            Else
                bReturnValue = True
                If bSetVersion Then
                    regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                End If
            End If
            regKey.Close()
        Else
            ' CreateSubKey only makes sure the key exists; the handle is disposed at once and the
            ' key is reopened below with write access.
            Using regNewKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Telratro\Sceye5\AlriRio")
            End Using
            regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", True)
            If Not regKey Is Nothing Then
                strVersion = CStr(regKey.GetValue("CurrentVersion", ""))
                If strVersion.Trim.Length <> 0 Then
                    If strVersion <> My.Application.Info.Version.ToString Then
                        bReturnValue = True
                        If bSetVersion Then
                            regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                        End If
                    End If
                Else
                    bReturnValue = True
                    If bSetVersion Then
                        regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                    End If
                End If
                regKey.Close()
            End If
        End If
        ' Runs on both paths; an already closed key is closed again here before the reference is
        ' dropped.
        If Not regKey Is Nothing Then
            regKey.Close()
            regKey = Nothing
        End If
        Return bReturnValue
    End Function


#Region " ctrlIntroHelp m_IntroHelp "

    Private Sub m_IntroHelp_FlashPlayAgain() Handles m_IntroHelp.FlashPlayAgain
        DoPlayFlashAgain()
    End Sub

    Private Sub m_IntroHelp_FlashStopped() Handles m_IntroHelp.FlashStopped
        Dim oUrls As New ExplorerURLs("", "", "")
        If (IO.File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml")) Then
            oUrls.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")
        End If
        m_IntroHelp.LinkLabel_Skip.Visible = False
        ' The third argument is True here only; the other navigation flags are not set in this
        ' file.
        m_IntroHelp.Navigate(oUrls.FirstStartURL, "", True)
    End Sub

    Private Sub m_IntroHelp_Navigated(ByVal strURL As String) Handles m_IntroHelp.Navigated
    End Sub

    Private Sub m_IntroHelp_QueryAdditionalURLInfos(ByRef strRetVal As String, ByVal bFirstStart As Boolean) Handles m_IntroHelp.QueryAdditionalURLInfos
        strRetVal = GetAdditionalURLInfos(bFirstStart)
    End Sub

    ''' <summary>
    ''' Pages shown in the intro panel signal actions through URL markers: "abort=1" closes the
    ''' panel and "showvideoagain=1" schedules a replay. In both cases the navigation itself is
    ''' cancelled.
    ''' </summary>
    Private Sub m_IntroHelp_QueryNavigate(ByRef bCancel As Boolean, ByVal strURL As String) Handles m_IntroHelp.QueryNavigate
        If strURL.Contains("abort=1") Then
            bCancel = True
            ' Centre of the button in control coordinates; for a rectangle at (10,20) of size
            ' 40x30 this gives (30,35). CInt rounds half to even, so a width of 41 gives 20 rather
            ' than 21.
            Dim ptStart As Point = RadButtonElement1.ControlBoundingRectangle.Location + New Point(CInt(RadButtonElement1.ControlBoundingRectangle.Width / 2), CInt(RadButtonElement1.ControlBoundingRectangle.Height / 2))
            ' Target area is the split container inset by 3 pixels on the left and 2 at the top,
            ' with the size reduced by 6 and 2.
            Dim rcBounds As New System.Drawing.Rectangle(SplitContainer1.Location + New Size(3, 2), SplitContainer1.ClientRectangle.Size - New Size(6, 2))

            ' The panel is marked opened before ToggleVisibility is called with these points; the
            ' web service is initialised only after this abort path.
            m_IntroHelp.m_bOpened = True
            m_IntroHelp.ToggleVisibility(ptStart, rcBounds, True)
            InitWebService()
        ElseIf strURL.Contains("showvideoagain=1") Then
            bCancel = True
            ' Any earlier replay timer is stopped and disposed, and errors are ignored, so
            ' repeated clicks leave only one pending replay.
            If (Not m_tmrFlashPlayAgain Is Nothing) Then
                Try
                    m_tmrFlashPlayAgain.Enabled = False
                    m_tmrFlashPlayAgain.Dispose()
                Catch ex As Exception
                End Try
            End If
            ' Because the field is declared WithEvents (it has a Handles clause), assigning the
            ' new timer attaches m_tmrFlashPlayAgain_Tick. The replay then starts about one second
            ' later, after this navigation handler has returned.
            m_tmrFlashPlayAgain = New System.Windows.Forms.Timer
            m_tmrFlashPlayAgain.Interval = 1000

            m_tmrFlashPlayAgain.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Ribbon commands are disabled exactly while the intro panel is visible.
    ''' </summary>
    Private Sub m_IntroHelp_VisibilityChanged(ByVal bVisible As Boolean) Handles m_IntroHelp.VisibilityChanged
        ToggleButtons(Not bVisible)
    End Sub

    Private Sub RB_Snapshot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RB_Snapshot.Click
        RibbonAction(0, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Also sets m_bLockSnapshotDuringFlash to the inverse of bEnabled, so snapshots are locked
    ''' while the buttons are off.
    ''' </summary>
    Private Sub ToggleButtons(ByVal bEnabled As Boolean)
        RadMenuItem1.Enabled = bEnabled
        RadMenuItem2.Enabled = bEnabled

        RadMenuItem4.Enabled = bEnabled
        m_bLockSnapshotDuringFlash = Not bEnabled

        If bEnabled Then
            ' On enable, the snapshot button follows the viewer's scan-button state instead of
            ' being forced on.
            RB_Snapshot.Enabled = VelmeVia1.ScanButtonEnabled
        Else
            RB_Snapshot.Enabled = False
        End If

        RTB_AutoSnapshot.Enabled = bEnabled
        RTB_TimeScan.Enabled = bEnabled
        RB_Save.Enabled = bEnabled
        RB_Saveas.Enabled = bEnabled
        RB_Autosave.Enabled = bEnabled
        RB_CloseDoc.Enabled = bEnabled
        RB_PDF.Enabled = bEnabled
        ' RB_PDFPlus is only ever disabled here; this method never re-enables it.
        If Not bEnabled Then RB_PDFPlus.Enabled = bEnabled
        RB_JPG.Enabled = bEnabled

        RB_Email.Enabled = bEnabled
        RB_Print.Enabled = bEnabled
        RB_Cut.Enabled = bEnabled
        RB_Copy.Enabled = bEnabled
        RB_Paste.Enabled = bEnabled

        RB_Tutorial.Enabled = bEnabled
        RadRibbonBarCommandTab1.Enabled = bEnabled
        RadRibbonBarCommandTab3.Enabled = bEnabled
        RadRibbonBarCommandTab4.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Builds a query-string fragment that starts with "&amp;", so callers append it to a URL that
    ''' already has parameters.
    ''' </summary>
    Private Function GetAdditionalURLInfos(ByVal bFirstStart As Boolean) As String
        Dim sbData As New StringBuilder()
        With sbData
            .Append("&app=")
            .Append("Explorer")
            .Append("&lang=")
            .Append(gLanguage.GetCurrentLanguageName)

            .Append("&sversion=")
            .Append(My.Application.Info.Version.ToString.Replace(".", ""))
            If bFirstStart Then
                .Append("&firststart=1")
            Else
                .Append("&firststart=0")
            End If
            .Append("&snr=")
            .Append(GetLastConnectedSerialnumber())

        End With
        Return sbData.ToString()
    End Function

    ''' <summary>
    ''' Returns "" when the service key is missing and "0" when the key exists but has no
    ''' LastConnected value; any stored value is trimmed.
    ''' </summary>
    Private Function GetLastConnectedSerialnumber() As String
        Dim strValue As String = ""
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\Sceye_Service", False)
        If regKey IsNot Nothing Then
            strValue = CStr(regKey.GetValue("LastConnected", "0")).Trim
            regKey.Close()
        End If
        Return strValue
    End Function

#Region " Timer m_tmrFlashPlayAgain "

    Private Sub RadMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem4.Click
        ShowTippOfTheDay()
    End Sub

    Private Sub m_tmrFlashPlayAgain_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrFlashPlayAgain.Tick
        m_tmrFlashPlayAgain.Enabled = False
        DoPlayFlashAgain()
    End Sub

    ''' <summary>
    ''' m_bFireFlashEvent is cleared both before and after VStop, so it is False when playback
    ''' restarts.
    ''' </summary>
    Private Sub DoPlayFlashAgain()
        m_IntroHelp.m_bFireFlashEvent = False
        m_IntroHelp.VStop()

        m_IntroHelp.m_bFireFlashEvent = False
        ' Seven rounds of a 100 ms sleep plus DoEvents block the UI for about 700 ms while still
        ' processing queued window messages, including any raised by the stop, before VPlay
        ' starts.
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()

        m_IntroHelp.VPlay(My.Application.Info.DirectoryPath & "\intro\welcome.SWF")

    End Sub

#End Region


    ''' <summary>
    ''' Merges the server's language names into aList, skipping blank entries and names already
    ''' present. Any exception, such as an unreachable service, is swallowed, so aList keeps what it
    ''' already held.
    ''' </summary>
    Private Sub gLanguage_QueryServerLanguageList(ByRef aList As System.Collections.Generic.List(Of String)) Handles gLanguage.QueryServerLanguageList
        Try
            Dim aServerList() As String
            Dim strPassword As String
            Dim iCount As Integer
            Dim strLanguage As String
            Using oSceyeDBService As New AlriRio.SceyeDBService.Service()
                strPassword = "YOUR_SERVICE_PASSWORD"
                ' ReDim(1) makes a two-element array; both elements are set to "" before the array
                ' is passed to the service.
                ReDim aServerList(1)
                For iCount = 0 To aServerList.GetLength(0) - 1 Step 1
                    aServerList(iCount) = ""
                Next iCount
                oSceyeDBService.GetLanguageList(strPassword, aServerList)
                For Each strLanguage In aServerList
                    If (strLanguage.Trim.Length > 0 AndAlso Not aList.Contains(strLanguage)) Then
                        aList.Add(strLanguage)
                    End If
                Next strLanguage
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RibbonBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonBar.Click

    End Sub

    ''' <summary>
    ''' One-shot: after the first tick the field is set to Nothing, which also detaches this
    ''' WithEvents handler, and the camera status is then switched on.
    ''' </summary>
    Private Sub Timer_EnableScanButton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_EnableScanButton.Tick
        Timer_EnableScanButton.Enabled = False
        Timer_EnableScanButton = Nothing
        RibbonBarSwitchCamStatus(True)

    End Sub

#Region " Shortcuts "
    ''' <summary>
    ''' The resolution is scaled by 100, so 3 becomes 300. -1 is a value the menu did not change:
    ''' the setting keeps its value (the other setters ignore it). Any other nonzero laser or light
    ''' value means on. White balance 0 runs a manual calibration: SetSpecialFeatures runs after
    ''' the first message box is closed, and the second message box follows it.
    ''' </summary>
    Private Sub CamControl1_SettingsSelected2(ByVal iColormode As Integer, ByVal iResolution As Integer, ByVal iFilter As Integer, ByVal iLaser As Integer, ByVal iLight As Integer, ByVal iAutoCrop As Integer, ByVal iOrientation As Integer, ByVal iWhiteBalance As Integer, ByVal iContrast As Integer, ByVal iBrightness As Integer, ByVal iPlaySnapshotWav As Integer, ByVal iCompression As Integer) Handles CamControl1.SettingsSelected2
        gSettings.Colormode = iColormode
        gSettings.SnapshotColormode = iColormode
        gSettings.SnapshotResolution = iResolution * 100
        gSettings.SnapshotFilter = iFilter
        If iLaser <> -1 Then gSettings.LaserSwitch = iLaser <> 0
        If iLight <> -1 Then gSettings.LEDSwitch = iLight <> 0

        gSettings.Contrast = iContrast
        If iBrightness <> -1 Then gSettings.Brightness = iBrightness

        If iWhiteBalance = 0 Then
            gbAutoWhiteBalance = False
            MsgBox(gLanguage.GetText("WhiteCalibration1_Text", ""), MsgBoxStyle.OkOnly)
            CamControl1.SetSpecialFeatures(7, 0)
            MsgBox(gLanguage.GetText("WhiteCalibration2_Text", ""), MsgBoxStyle.OkOnly)
        ElseIf iWhiteBalance = 2 Then
        End If
        ' Saved to the registry once, after all values and any white-balance calibration have been
        ' handled.
        gSettings.SaveSettingToReg()
    End Sub
#End Region

    ''' <summary>
    ''' All three splitters and form resizing save their layout straight away. SizeChanged fires
    ''' repeatedly during a drag, so SaveFormPosition runs many times per resize.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        SaveSplitterDistance()
    End Sub

    Private Sub SplitContainer4_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer4.SplitterMoved
        SaveSplitterDistance()
    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        SaveSplitterDistance()
    End Sub

    Private Sub Form2_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        SaveFormPosition()
    End Sub

#Region " Snapshot "


    ''' <summary>
    ''' Entry in the snapshot task queue; the tick handler below reads only InsertPos and passes it
    ''' to DoSnapshot.
    ''' </summary>
    Private Structure SnapshotTask
        Public SnapshotFilename As String
        Public SnapshotType As Integer
        Public InsertPos As Integer
    End Structure

#Region " Timerscan "
    ''' <summary>
    ''' Records which mouse button released the time-scan toggle in its Tag.
    ''' </summary>
    Private Sub RTB_TimeScan_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTB_TimeScan.MouseUp
        RTB_TimeScan.Tag = e.Button
    End Sub

    ''' <summary>
    ''' Time scan and manual or auto snapshots are mutually exclusive: turning time scan on disables
    ''' the other controls, and turning it off re-enables all three unconditionally.
    ''' </summary>
    Private Sub RTB_TimeScan_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_TimeScan.ToggleStateChanged
        If (RTB_TimeScan.ToggleState = ToggleState.On) Then
            RB_Snapshot.Enabled = False
            VelmeVia1.ScanButtonEnabled = False
            RTB_AutoSnapshot.Enabled = False
            ' Setting the auto-snapshot toggle Off can raise its ToggleStateChanged handler, which
            ' runs RibbonAction(2) unless the lock flag is set.
            RTB_AutoSnapshot.ToggleState = ToggleState.Off
            EnableTimeScan()
        Else
            DisableTimeScan()
            RB_Snapshot.Enabled = True
            VelmeVia1.ScanButtonEnabled = True
            RTB_AutoSnapshot.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Seconds between timed scans, 10 by default when the key or value is missing. CInt also
    ''' accepts a numeric string such as "15".
    ''' </summary>
    Private Function GetSnapshotCountdownInterval() As Integer
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim iInterval As Integer = 10
        regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", False)
        If Not regKey Is Nothing Then
            iInterval = CInt(regKey.GetValue("TimeScanInterval", 10))
            regKey.Close()
        End If
        Return iInterval
    End Function

    ''' <summary>
    ''' The timer is created once and reused. Assigning the WithEvents field attaches
    ''' m_tmrTimeScan_Tick, and the countdown restarts from the registry value on every enable.
    ''' </summary>
    Private Sub EnableTimeScan()
        If (m_tmrTimeScan Is Nothing) Then
            m_tmrTimeScan = New System.Windows.Forms.Timer
            m_tmrTimeScan.Interval = 1000
        End If
        m_iTimeScanCountdown = GetSnapshotCountdownInterval()
        m_tmrTimeScan.Enabled = True
    End Sub

    ''' <summary>
    ''' Does nothing before the first EnableTimeScan; otherwise it clears the info text, stops the
    ''' ticks and resets the countdown.
    ''' </summary>
    Private Sub DisableTimeScan()
        If Not m_tmrTimeScan Is Nothing Then
            CamControl1.SetInfoText("")
            m_tmrTimeScan.Enabled = False
            m_iTimeScanCountdown = GetSnapshotCountdownInterval()
        End If
    End Sub

    ''' <summary>
    ''' With an interval of 10 the ticks show 10, 9 … 1, then 0. The eleventh tick resets the
    ''' countdown and triggers the snapshot, so the first scan comes about 11 seconds after
    ''' enabling.
    ''' </summary>
    Private Sub m_tmrTimeScan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrTimeScan.Tick
        ' The timer is stopped during the tick so a slow snapshot cannot start a second tick on
        ' top of this one.
        m_tmrTimeScan.Enabled = False
        CamControl1.SetInfoText("Time to next scan: " & CStr(m_iTimeScanCountdown) & " seconds")
        If (m_iTimeScanCountdown > 0) Then
            m_iTimeScanCountdown -= 1
        Else
            m_iTimeScanCountdown = GetSnapshotCountdownInterval()
            CamControl1.SetInfoText("Scan")

            ' Refresh repaints the camera control so "Scan" is visible before RibbonAction(0) runs
            ' on this same thread.
            Thread.Sleep(50)
            CamControl1.Refresh()
            RibbonAction(0, Nothing)
        End If

        ' Restarted only while the toggle is still on, so switching time scan off during a
        ' snapshot ends the cycle.
        If (RTB_TimeScan.ToggleState = ToggleState.On) Then
            m_tmrTimeScan.Enabled = True
        End If
    End Sub

#End Region


#Region " Timer m_tmrSnapshotTasks "

    ''' <summary>
    ''' Processes at most one task per tick, always the oldest at index 0. While g_bLockSnapshot is
    ''' set, the task stays queued and is retried on a later tick.
    ''' </summary>
    Private Sub m_tmrSnapshotTasks_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrSnapshotTasks.Tick
        m_tmrSnapshotTasks.Enabled = False
        ' DoSnapshot runs while the list lock is held, so code waiting on
        ' m_objSyncLock_SnapshotList blocks for the whole capture.
        SyncLock m_objSyncLock_SnapshotList
            If m_lstSnapshotTasks.Count > 0 Then
                Dim oTask As SnapshotTask
                oTask = m_lstSnapshotTasks.Item(0)
                If Not g_bLockSnapshot Then
                    DoSnapshot(oTask.InsertPos)
                    m_lstSnapshotTasks.Remove(oTask)
                End If
            End If
        End SyncLock
        ' Re-enabled on every tick that completes, so the queue is polled continuously once
        ' started.
        m_tmrSnapshotTasks.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 after a successful capture and ProcessFile call, and -1 otherwise. g_bLockSnapshot
    ''' is set for the duration of the call and cleared on both return paths.
    ''' </summary>
    Private Function DoSnapshot(ByVal iInsertPos As Integer) As Integer
        g_bLockSnapshot = True
        Dim iRet As Integer = -1

        ' Not binds more loosely than =, so this bails out when the live stream is off or the
        ' camera arm is not open.
        If Not gbLiveStreamOn = True Or Not gCameraArmOpen Then
            g_bLockSnapshot = False
            Return iRet
        Else
            ' For compression 3 and filter 2 this passes 3 + 16 + 64 = 83.
            CamControl1.SetSaveAddParam(gSettings.SnapshotCompression + 16 + (32 * gSettings.SnapshotFilter))
            Dim strSnapshotFilename As String
            ' The index is padded to at least four digits, for example sceye_0007.jpg; larger
            ' indexes such as 12345 are not cut. The preview name appends to the full name:
            ' sceye_0007.jpg_preview.jpg.
            strSnapshotFilename = strTempPath & "\" & "sceye_" & GetAppendFileIndex().ToString("0000") & ".jpg"

            Dim strPreviewSnapshotFilename As String = strSnapshotFilename & "_preview.jpg"

            If (m_strSnapshotFilename_Page Is Nothing) Then
                m_strSnapshotFilename_Page = New Dictionary(Of String, String)
            End If
            ' The filename-to-page map is created on first use and emptied for each new snapshot.
            m_strSnapshotFilename_Page.Clear()

            CleanUpSnapshotTempFiles(strSnapshotFilename)
            CleanUpSnapshotTempFiles(strPreviewSnapshotFilename)
            VelmeVia1.CarouselLock(True)
            CleanupBeforeSnapshot(strSnapshotFilename)
            Dim iFilesize As Integer = -1

            m_MultiDetectFiles.ClearSnapshotFiles(strSnapshotFilename)
            m_MultiDetectFiles.ClearList()
            With CamControl1
                iFilesize = .GetLastFrameExt(strSnapshotFilename, 1)
                Dim strMultiDetect As String
                ' Probes multi-detect indexes 0 to 29 and adds a preview for each non-blank name.
                ' This runs before the error check, so previews are added even when the capture
                ' reported an error.
                For iCount As Integer = 0 To 29 Step 1
                    strMultiDetect = m_MultiDetectFiles.GetMultiDetectFile(strSnapshotFilename, iCount)
                    If strMultiDetect.Trim.Length > 0 Then
                        m_MultiDetectFiles.AddItem(strMultiDetect, VelmeVia1.AddPreview(strMultiDetect, -1))
                    End If
                Next
                ' GetLastFrameExt returns 0 on success; any other value is logged and shown as an
                ' error code. The carousel is unlocked on both paths.
                If iFilesize <> 0 Then
                    WriteLogFile("Errorcode during Snaphot: " & iFilesize)
                    MsgBox(gLanguage.GetText("Error_Snapshot_Errorcode_Text", "") & CStr(iFilesize), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, gLanguage.GetText("Error_Titel_Text", ""))
                    VelmeVia1.CarouselLock(False)
                Else
                    ' Only a successful capture reaches ProcessFile, with the insert position
                    ' taken from the queued task.
                    ProcessFile(strSnapshotFilename, iInsertPos)
                    iRet = 0
                    VelmeVia1.CarouselLock(False)
                End If
            End With
        End If
        g_bLockSnapshot = False
        Return iRet
    End Function

#End Region


End Class
