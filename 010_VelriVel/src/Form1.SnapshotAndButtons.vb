' Partial form code that drives the camera capture workflow and the buttons around it: snapshots,
' the thumbnail list of captured files, temporary folders, zipping, mailing and licence
' registration. A scan click only starts Timer_Snapshot, whose tick waits for the camera's
' brightness to settle and then calls DoSnapshot, which picks the direct or the page capture path.
' Both paths configure CamControl1 from registry and auto-feed settings, remember the target name
' in m_strSnapshotFilename, and ask the camera for the last frame. Captured files live under
' m_strTempfolder, which InitTempFolder must set before any thumbnail, delete, zip or open action
' builds paths from it. The m_bLockSnapshot and m_bLockEvents flags are shared with the rest of
' the form to suppress captures and events while a dialog is open or the window is too small.
Imports MSMAPI
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports System.Diagnostics
Imports VelriVel.Telratro
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Drawing
Imports System.Web
Imports Atalasoft.Imaging.ImageProcessing.Effects
Imports Atalasoft.Imaging.Codec.Pdf

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When False, OpenFile hands the file to the shell; when True it looks up an external viewer
    ''' through the registry and falls back to the shell if none is found.
    ''' </summary>
    Private m_bUseSceyeViewer As Boolean

    Private Sub Form1_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

        ' A form height below 50 pixels stops the live camera image and any other height restarts
        ' it, so each resize re-evaluates the live state.
        If Me.Height < 50 Then
            SwitchCameraActive(False)
        Else
            SwitchCameraActive(True)
        End If

        Call SetMaxFormSize()

        ' Keeps the export progress window glued to the bottom-left corner of the form, just above
        ' the status strip, with a few pixels of margin.
        If Not m_frmExportProgressbarList Is Nothing Then
            m_frmExportProgressbarList.Location = New Point(Me.Left + StatusStrip1.Left + 3, Me.Top + Me.Height - m_frmExportProgressbarList.Height - StatusStrip1.Height - 2)
        End If

        If Not m_IntroHelp Is Nothing Then
            ' The intro help only tracks the table layout while it is open; a closed help window
            ' is left where it is.
            If m_IntroHelp.m_bOpened Then
                m_IntroHelp.Location = TableLayoutPanel1.Location
                m_IntroHelp.Size = TableLayoutPanel1.Size
            End If
        End If

    End Sub

    Private Sub SetMaxFormSize()
        ' Maximised bounds follow the working area of whichever screen holds the form's top-left
        ' corner, so maximising never covers areas outside that work area.
        Dim screenWorkArea As Rectangle = Screen.GetWorkingArea(Me.Location)
        Me.MaximizedBounds = New Rectangle(screenWorkArea.Left, screenWorkArea.Top, screenWorkArea.Width, screenWorkArea.Height)
    End Sub

    Private Sub AddBorderToThumb(ByRef InputImage As AtalaImage, ByRef OutputImage As AtalaImage)

        ' The canvas is 10 pixels larger in each direction and filled with fully transparent
        ' colour, so only the drawn rectangle and its shadow are visible; a 100x80 input gives a
        ' 110x90 canvas.
        Dim canvasImage As AtalaImage = New AtalaImage(InputImage.Width + 10, InputImage.Height + 10, PixelFormat.Pixel32bppBgra, Color.FromArgb(0, Color.Fuchsia))

        ' Draw a white rectangle on the canvas, leaving some room for a drop shadow.
        Dim can As New Canvas(canvasImage)
        ' The white frame stops 6 pixels short of the canvas edges (104x84 for a 100x80 input),
        ' leaving room for the shadow offset by 3 pixels and blurred by 2.
        can.DrawRectangle(New Rectangle(0, 0, canvasImage.Width - 6, canvasImage.Height - 6), New AtalaPen(Color.Black), _
        New SolidFill(Color.White))

        ' Put a shadow effect behind it.
        Dim shadowed As AtalaImage = New DropShadowCommand(New Point(3, 3), Color.FromArgb(120, 0, 0, 0), 2, False).Apply(canvasImage).Image

        ' OutputImage receives a clone so that the shadow result and the canvas can both be
        ' disposed here; the caller owns and must dispose OutputImage.
        OutputImage = shadowed.Clone()

        shadowed.Dispose()
        canvasImage.Dispose()

        ' Draw image over border
        Using g As Graphics = OutputImage.GetGraphics
            ' The original image is painted at offset 2,2, inside the frame, at its own size, so
            ' the frame shows as a thin border around it.
            InputImage.Draw(g, New Rectangle(2, 2, InputImage.Width, InputImage.Height))
        End Using
    End Sub

    Private Sub FolderThumbnailView1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FileThumb.MouseDoubleClick
        OpenSelectedFile()
    End Sub

    Private Sub OpenFile(strPath As String)
        ' Although the path is passed in, the method still needs exactly one selected thumbnail
        ' and does nothing for zero or several.
        If FileThumb.SelectedItems.Count <> 1 Then Exit Sub

        If m_bUseSceyeViewer = False Then
            StartShell(strPath)
        Else
            Dim strToolPath As String = ""
            Dim strFullToolPath As String = ""
            Dim strFullCommand As String = ""
            ' The viewer is only used when the registry install path is non-blank and the
            ' directory exists; otherwise strFullToolPath stays empty and the shell route below is
            ' taken.
            strToolPath = m_clsRegistry.GetStrValue("HKLM\Software\Telratro\sceye5", "InstPath", "", True)
            If strToolPath.Trim.Length > 0 Then
                If Directory.Exists(strToolPath) = True Then
                    strFullToolPath = strToolPath + "\app\sceye-viewer.exe"
                End If
            End If

            If strFullToolPath.Trim.Length > 0 Then
                ' Both the viewer path and the document path are wrapped in double quotes so that
                ' spaces in either do not split the command line.
                strFullCommand = """" + strFullToolPath + """ """ + strPath + """"
                Shell(strFullCommand, AppWinStyle.NormalFocus)
            Else
                StartShell("""" + strPath + """")
            End If
        End If
    End Sub

    Private Sub OpenSelectedFile()
        If FileThumb.SelectedItems.Count <> 1 Then Exit Sub

        ' The thumbnail Tag holds the source path; only its file name is kept and joined to the
        ' temp folder, so the copy in the temp folder is the one opened.
        OpenFile(m_strTempfolder & GetFilenameOnly(CStr(FileThumb.SelectedItems(0).Tag), True))

    End Sub

    Private Sub HandleUserRegistration(ByVal sucessfull As Long)

        ' Only a result of 1 counts as registered and disables the licence button; 0 and every
        ' other value, including errors, leave the camera in the unregistered setting and the
        ' button enabled.
        If sucessfull = 1 Then
            Call CamControl1.SetSpecialFeatures(2, 0)
            SetLanguageTextAndToolTipText(RButton_Licence, "SBE_Button_Licence_registered")
            RButton_Licence.Enabled = False
        ElseIf sucessfull = 0 Then
            Call CamControl1.SetSpecialFeatures(2, 1)
            SetLanguageTextAndToolTipText(RButton_Licence, "SBE_Button_Licence_unregistered")
            RButton_Licence.Enabled = True
        Else
            Call CamControl1.SetSpecialFeatures(2, 1)
            SetLanguageTextAndToolTipText(RButton_Licence, "SBE_Button_Licence_unregistered")
            RButton_Licence.Enabled = True
        End If


    End Sub

    Private Sub DeleteSelectedItems()
        ' Stays -1 when nothing was deleted, which later selects the first item instead.
        Dim new_selection_index As Integer = -1

        If FileThumb.SelectedItems.Count > 0 Then
            ' Delete all selected items.
            For i As Integer = FileThumb.Items.Count - 1 To 0 Step -1
                If FileThumb.Items(i).Selected Then
                    Try
                        ' Both the file named by the Tag and its copy in the temp folder are
                        ' removed; if either delete throws, the error is shown and that item does
                        ' not update the selection index.
                        File.Delete(CStr(FileThumb.Items(i).Tag))
                        File.Delete(m_strTempfolder & GetFilenameOnly(CStr(FileThumb.Items(i).Tag), True))
                        new_selection_index = i
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            Next i
        End If

        ' The list is rebuilt from disk after deleting, so the stored index is applied to the
        ' refreshed items, not to the old ones.
        Call RefreshThumbnailView(1)

        ' Select the item after the one deleted.
        If new_selection_index >= 0 Then
            ' If the deleted block ran to the end of the list, the index is now past the last
            ' item, so the last remaining item is selected instead.
            If new_selection_index < FileThumb.Items.Count Then
                FileThumb.Items(new_selection_index).Selected = True
            ElseIf FileThumb.Items.Count > 0 Then
                ' The selected item was the last.
                FileThumb.Items(FileThumb.Items.Count - 1).Selected = True
            End If
        ElseIf FileThumb.Items.Count > 0 Then
            FileThumb.Items(0).Selected = True
        End If
    End Sub

    Private Sub SetButtonsActive(ByVal activate As Boolean)

        ' While the intro help is open the scan and autocapture buttons are left as they are, so
        ' they cannot be switched on behind it.
        If Not m_IntroHelp Is Nothing Then
            If m_IntroHelp.m_bOpened = False Then
                RButton_Scan.Enabled = activate
                RTButton_Autocapture.Enabled = activate
            End If
        Else
            RButton_Scan.Enabled = activate
            RTButton_Autocapture.Enabled = activate
        End If

    End Sub

    Private Sub InitTempFolder()
        Dim strTempFolder As String
        Dim strTmp As String

        ' The error text is fetched up front so it can be shown together with the folder path if
        ' creating the main folder fails.
        strTmp = m_clsLanguage.GetText("SBE_InitTempFolderError_Text")

        strTempFolder = System.IO.Path.GetTempPath()
        ' GetTempPath normally ends with a backslash; both branches yield the same folder name
        ' with exactly one separator.
        If strTempFolder.EndsWith("\") = False Then
            m_strTempfolder = strTempFolder & "\sceye-belegerfassung\"
        Else
            m_strTempfolder = strTempFolder & "sceye-belegerfassung\"
        End If

        ' Only a failure to create the main folder is reported; failures creating the subfolders
        ' below are swallowed silently.
        If System.IO.Directory.Exists(m_strTempfolder) = False Then
            Try
                System.IO.Directory.CreateDirectory(m_strTempfolder)
            Catch ex As Exception
                MsgBox(strTmp & " " & m_strTempfolder)
            End Try
        End If

        m_strTempFolder_Thumbs = m_strTempfolder & "thumbs\"
        Try
            If System.IO.Directory.Exists(m_strTempFolder_Thumbs) = False Then
                System.IO.Directory.CreateDirectory(m_strTempFolder_Thumbs)
            End If
        Catch ex As Exception

        End Try

        m_strTempFolder_Multipage = m_strTempfolder & "multipage\"
        Try
            If System.IO.Directory.Exists(m_strTempFolder_Multipage) = False Then
                System.IO.Directory.CreateDirectory(m_strTempFolder_Multipage)
            End If
        Catch ex As Exception

        End Try


        m_strPageTempFolder = m_strTempfolder & "Page\"
        Try
            If System.IO.Directory.Exists(m_strPageTempFolder) = False Then
                System.IO.Directory.CreateDirectory(m_strPageTempFolder)
            End If
        Catch ex As Exception

        End Try

        ' Built from m_strPageTempFolder, which already ends with a backslash, giving the
        ' thumbnails folder for page snapshots that DoPageSnapshot counts to number its files.
        m_strPageTempFolder_Thumbs = m_strPageTempFolder & "\thumbs\"
        Try
            If System.IO.Directory.Exists(m_strPageTempFolder_Thumbs) = False Then
                System.IO.Directory.CreateDirectory(m_strPageTempFolder_Thumbs)
            End If
        Catch ex As Exception

        End Try

        ' The OCR folder sits directly in the user's special temp directory rather than under
        ' m_strTempfolder.
        m_strTempFolder_OCR = My.Computer.FileSystem.SpecialDirectories.Temp & "\sceye-OCR"
        Try
            If System.IO.Directory.Exists(m_strTempFolder_OCR) = False Then
                System.IO.Directory.CreateDirectory(m_strTempFolder_OCR)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function StartShell(ByVal Filename As String) As Boolean

        Dim oProInfo As New ProcessStartInfo
        Dim oProcess As New Process

        ' Info fuellen
        oProInfo.FileName = Filename
        ' UseShellExecute lets a document path open in the program registered for its type, not
        ' only executables.
        oProInfo.UseShellExecute = True
        oProInfo.CreateNoWindow = False
        oProInfo.WindowStyle = ProcessWindowStyle.Normal

        Try
            ' ProInfo zuweisen
            oProcess.StartInfo = oProInfo
            ' Returns the result of Process.Start, which is False when no new process was started;
            ' any SystemException while starting also yields False.
            Return oProcess.Start
        Catch ex As SystemException
        End Try
        Return False

    End Function

    Private Sub DeleteZipFile(ByVal ZipFilename As String)
        If File.Exists(ZipFilename) = True Then
            File.Delete(ZipFilename)
        End If
    End Sub

    Private Function ZipFiles(ByVal ZipFilename As String) As List(Of String)

        ' The file list is taken before the old archive is removed; with no selection it holds
        ' every file in the list.
        Dim lstFilenames As List(Of String) = GetSelectedFilenamesOrAllFilenames()
        DeleteZipFile(ZipFilename)

        ' File.Create truncates or creates the archive; the stream owns the file handle and is
        ' closed in the Finally block.
        Dim zipOutputStream As ZipOutputStream = New ZipOutputStream(File.Create(ZipFilename))

        zipOutputStream.SetLevel(5)
        ' 0-9, 9 being the highest level of compression         

        Dim fs As FileStream = Nothing
        Dim buffer As Byte()
        Dim entry As ZipEntry
        Dim tmp() As String
        Dim filename As String
        Try
            For Each strFilename As String In lstFilenames
                ' The archive itself is skipped should it appear in the list, so it is never
                ' packed into itself.
                If strFilename <> ZipFilename Then
                    fs = File.OpenRead(strFilename)

                    ' The array is sized to the file length, so a 5-byte file gives indexes 0 to 4
                    ' and an empty file gives an empty array.
                    buffer = New Byte(CInt(fs.Length - 1)) {}
                    fs.Read(buffer, 0, buffer.Length)

                    ' The entry name is the text after the last backslash, so entries are stored
                    ' flat without folder paths; two files with the same name in different folders
                    ' would give two entries with the same name.
                    tmp = strFilename.Split("\"c)
                    filename = tmp(tmp.Length - 1)

                    entry = New ZipEntry(filename)

                    entry.DateTime = DateTime.Now
                    entry.Size = fs.Length

                    zipOutputStream.PutNextEntry(entry)
                    zipOutputStream.Write(buffer, 0, buffer.Length)
                    fs.Close()
                End If
            Next

            zipOutputStream.Finish()
        Finally
            ' Closes a stream left open when an exception interrupted the loop, then always closes
            ' the archive.
            If Not fs Is Nothing Then fs.Close()
            zipOutputStream.Close()
        End Try

        ' The returned list is the one built before zipping, including any entry skipped above.
        Return lstFilenames
    End Function

    Private Sub SendMail(ByVal ZipFilePath As String)
        Dim strTmpError As String = m_clsLanguage.GetText("SBE_MailError_Text")
        Dim strTmpRecipient As String = m_clsLanguage.GetText("SBE_MailRecipient_Text")
        Dim strTmpSubject As String = m_clsLanguage.GetText("SBE_MailTitle_Text") & " " & m_strDateiName
        Dim strTmpBody As String = m_clsLanguage.GetText("SBE_MailBody_Text")

        ' A missing archive throws before any MAPI object is created, so callers must handle the
        ' exception; failures later are only shown in a message box.
        If File.Exists(ZipFilePath) = False Then
            Throw New ApplicationException(strTmpError)
        End If
        Dim emailMessage As MAPIMessages
        Dim session As MAPISession
        emailMessage = New MAPIMessagesClass()
        session = New MAPISessionClass()
        ' Tracks whether SignOn succeeded so that SignOff is attempted only for an open session.
        Dim bSignedOn As Boolean = False
        Try
            session.DownLoadMail = False
            session.NewSession = False
            session.SignOn()
            bSignedOn = True
            ' The message control must share the session's ID before Compose, otherwise it is not
            ' bound to the signed-on session.
            emailMessage.SessionID = session.SessionID
            emailMessage.Compose()
            emailMessage.RecipDisplayName = strTmpRecipient
            emailMessage.MsgSubject = strTmpSubject
            emailMessage.MsgNoteText = strTmpBody
            ' One attachment at position 0 carrying the archive path.
            emailMessage.AttachmentPosition = 0
            emailMessage.AttachmentPathName = ZipFilePath
            emailMessage.Send(True)
        Catch e As Exception
            MsgBox(e.Message)
        Finally
            If bSignedOn Then
                Try
                    session.SignOff()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End Try

        ' The thumbnail view is refreshed whether or not sending succeeded.
        RefreshThumbnailView(1)

    End Sub

    Private Sub Timer_Snapshot_Tick(sender As System.Object, e As System.EventArgs) Handles Timer_Snapshot.Tick


        ' The counter persists across ticks and is reset only when a snapshot is taken, so
        ' starting from 0 the eleventh tick forces a snapshot even if brightness never settles.
        m_Timer_Tick_Counter = m_Timer_Tick_Counter + 1
        Dim lStatusVal As Long
        lStatusVal = CamControl1.GetAutobrightnessSteadyState()
        ' A steady-state result of 1 or -1 ends the wait at once; any other value keeps the timer
        ' running.
        If (lStatusVal = 1) Or (lStatusVal) = -1 Or (m_Timer_Tick_Counter > 10) Then
            m_Timer_Tick_Counter = 0
            ' The timer is stopped before the snapshot so that a slow capture cannot be re-entered
            ' by another tick.
            Timer_Snapshot.Enabled = False
            DoSnapshot()
            Exit Sub
        End If

    End Sub


    Private Sub DoPageSnapshot()

        Dim clsMHandler As clsMultiDetectHandler
        Dim iColorMode As Integer
        Dim iNumTiffFiles As Integer
        Dim strTiffFileBase As String
        Dim strTmp As String

        strTmp = m_clsLanguage.GetText("SBE_SnapshotPage_Text")

        If m_bAutoFeedGUI = False Then
            ' Outside auto-feed mode the colour mode comes from the registry with a default of 3;
            ' in auto-feed mode the auto-feed setting wins.
            iColorMode = CInt(CLng(m_clsRegistry.GetStrValue("", "Colormode", "3")))
        Else
            iColorMode = m_iAutoFeedColorMode
        End If

        ' The new page number is one more than the number of files in the page thumbnail folder,
        ' padded to three digits by the format, so three existing files give page 004.
        iNumTiffFiles = IO.Directory.GetFiles(m_strPageTempFolder_Thumbs, "*.*").GetLength(0)
        ' Colour mode 3 saves as TIFF and every other mode as JPEG.
        If iColorMode = 3 Then
            strTiffFileBase = m_strPageTempFolder & "\" & strTmp & " " & String.Format("{0:0##}", iNumTiffFiles + 1) & ".tif"
        Else
            strTiffFileBase = m_strPageTempFolder & "\" & strTmp & " " & String.Format("{0:0##}", iNumTiffFiles + 1) & ".jpg"
        End If

        CamControl1.SetAnimation(CInt(m_clsRegistry.GetStrValue("", "AnimationTime", "2")), &H1)

        ' The save colour mode is only passed on for modes 1 to 3; other values leave the camera's
        ' current setting unchanged.
        If (iColorMode = 1) Or (iColorMode = 2) Or (iColorMode = 3) Then
            CamControl1.SetSaveColorMode(iColorMode)
        End If
        If m_bAutoFeedGUI = False Then
            CamControl1.SetSaveDPI(m_iSaveDPI)
        Else
            CamControl1.SetSaveDPI(m_iAutoFeedDPI)
        End If
        CamControl1.SetSaveAddParam(m_iSaveAddParam)
        If m_Sound = "1" Then
            Call CamControl1.SetSpecialFeatures(11, 1)
        Else
            Call CamControl1.SetSpecialFeatures(11, 0)
        End If

        clsMHandler = New clsMultiDetectHandler()

        clsMHandler.ClearList()
        ' Snapshot files left over under the new base name are cleared before the capture so old
        ' results are not mistaken for new ones.
        clsMHandler.ClearSnapshotFiles(strTiffFileBase)

        ' The target name is remembered in form state for the code that handles the capture
        ' result.
        m_strSnapshotFilename = strTiffFileBase

        ' The capture mode passed to GetLastFrameExt is 4 or 1 in multi mode and 3 or 0 otherwise,
        ' the higher value being used when sound is on.
        If m_iAutoCropMultiMode = 1 Then
            'MultiDetect
            If CDbl(m_Sound) = 1 Then
                Call CamControl1.GetLastFrameExt(strTiffFileBase, 4)
            Else
                Call CamControl1.GetLastFrameExt(strTiffFileBase, 1)
            End If
        Else
            'AutoCrop
            If CDbl(m_Sound) = 1 Then
                Call CamControl1.GetLastFrameExt(strTiffFileBase, 3)
            Else
                Call CamControl1.GetLastFrameExt(strTiffFileBase, 0)
            End If
        End If

    End Sub

    Private Sub DoDirectSnapshot()

        Dim clsMHandler As clsMultiDetectHandler
        Dim iColorMode As Integer

        If m_bAutoFeedGUI = False Then
            iColorMode = CInt(CLng(m_clsRegistry.GetStrValue("", "Colormode", "3")))
        Else
            iColorMode = m_iAutoFeedColorMode
        End If

        Dim bMultisnapshot As Boolean
        bMultisnapshot = False

        ' An empty or blank generated name aborts the capture before the camera is configured.
        Dim VMSnapshot As String = GenerateNewFilename(iColorMode)
        If VMSnapshot.Trim.Length = 0 Then Exit Sub

        CamControl1.SetAnimation(CInt(m_clsRegistry.GetStrValue("", "AnimationTime", "2")), &H1)

        If (iColorMode = 1) Or (iColorMode = 2) Or (iColorMode = 3) Then
            CamControl1.SetSaveColorMode(iColorMode)
        End If

        If m_bAutoFeedGUI = False Then
            CamControl1.SetSaveDPI(m_iSaveDPI)
        Else
            CamControl1.SetSaveDPI(m_iAutoFeedDPI)
        End If

        CamControl1.SetSaveAddParam(m_iSaveAddParam)

        clsMHandler = New clsMultiDetectHandler()

        clsMHandler.ClearList()
        clsMHandler.ClearSnapshotFiles(VMSnapshot)

        m_strSnapshotFilename = VMSnapshot

        ' Sound must be set before GetLastFrameExt is called so the capture uses the current
        ' setting.
        If m_Sound = "1" Then
            CamControl1.SetSpecialFeatures(11, 1)
        Else
            CamControl1.SetSpecialFeatures(11, 0)
        End If

        If m_iAutoCropMultiMode = 1 Then
            'MultiDetect
            If m_Sound = "1" Then
                Call CamControl1.GetLastFrameExt(VMSnapshot, 4)
            Else
                Call CamControl1.GetLastFrameExt(VMSnapshot, 1)
            End If
        Else
            'AutoCrop
            If m_Sound = "1" Then
                Call CamControl1.GetLastFrameExt(VMSnapshot, 3)
            Else
                Call CamControl1.GetLastFrameExt(VMSnapshot, 0)
            End If
        End If

    End Sub

    Private Sub DoSnapshot()

        ' Set while the file name dialog is open so that a pending timer tick cannot start a
        ' capture.
        If m_bLockSnapshot = True Then
            Exit Sub
        End If

        ' Page mode numbers files in the page folder; direct mode lets GenerateNewFilename pick
        ' the name.
        If m_bPageSnapshotMode = False Then
            DoDirectSnapshot()
        Else
            DoPageSnapshot()
        End If

    End Sub

    Private Sub SwitchCameraActive(ByVal bActive As Boolean)

        If (bActive = True) Then
            ' The events lock is lifted or set regardless of whether the camera has been
            ' initialised, so event handlers follow the window state even before the camera
            ' exists.
            m_bLockEvents = False
            Try
                ' Before initialisation the camera is not touched, and errors from starting or
                ' stopping live video are swallowed.
                If m_bInitialized = True Then
                    Call CamControl1.StartLive()
                End If
            Catch ex As Exception

            End Try
        Else
            m_bLockEvents = True
            Try
                If m_bInitialized = True Then
                    Call CamControl1.StopLive()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub RTB_Sound_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTButton_Sound.ToggleStateChanged

        ' Only the On and Off states change the text and m_Sound; any other state keeps the
        ' previous value, which is still written back to the registry.
        If RTButton_Sound.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then

            RTButton_Sound.Text = "Sound an"
            m_Sound = "1"
        End If
        If RTButton_Sound.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then

            RTButton_Sound.Text = "Sound aus"
            m_Sound = "0"
        End If

        m_clsRegistry.WriteStrValue("", "Sound", m_Sound)

    End Sub

    Private Sub RTB_Autocapture_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs)

        ' On switches the camera to detection mode 2 and Off to mode 1, and the choice is stored
        ' in the registry as "1" or "0".
        If RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            CamControl1.SetAutoDetection(2)
            m_clsRegistry.WriteStrValue("", "AutomaticCapture", "1")
        End If
        If RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then
            CamControl1.SetAutoDetection(1)
            m_clsRegistry.WriteStrValue("", "AutomaticCapture", "0")
        End If
    
    End Sub

    Private Sub RB_Scan_Click(sender As System.Object, e As System.EventArgs) Handles RButton_Scan.Click

        ' Only arms the timer; the capture itself happens on a later tick once brightness has
        ' settled.
        Timer_Snapshot.Enabled = True

    End Sub

    Private Sub RB_Dateiname_Click(sender As System.Object, e As System.EventArgs) Handles RButton_Dateiname.Click
        ' Captures stay blocked for the whole time the modal dialog is open and are released at
        ' the end of the method.
        m_bLockSnapshot = True
        Dim strResult, strMessage As String
        Dim dlgDateiname As DateinamenDlg
        dlgDateiname = New DateinamenDlg()
        dlgDateiname.TB_Dateiname.Text = m_strDateiName
        dlgDateiname.Text = m_clsLanguage.GetText("SBE_FiledialogTitle_Text")

        ' The prompt lists the characters that a file name may not contain, appended after the
        ' localised text.
        strMessage = m_clsLanguage.GetText("SBE_FiledialogNoFilename_Text") & """/\*?<>|:"
        dlgDateiname.strMessage = strMessage

        dlgDateiname.OK_Button.Text = m_clsLanguage.GetText("SBE_FiledialogOKButton_Text")
        dlgDateiname.Cancel_Button.Text = m_clsLanguage.GetText("SBE_FiledialogCancelButton_Text")
        dlgDateiname.Label1.Text = m_clsLanguage.GetText("SBE_Label_Text")

        dlgDateiname.ShowDialog()
        strResult = dlgDateiname.Dateiname

        ' An empty result, such as from cancelling, keeps the current name, button text and
        ' registry value unchanged.
        If strResult = "" Then
        Else
            m_strDateiName = strResult
            RButton_Dateiname.Text = strResult

            ' The name is persisted under "MandantenName" so it is reloaded as the next file name.
            m_clsRegistry.WriteStrValue("", "MandantenName", m_strDateiName)

        End If
        If Not dlgDateiname Is Nothing Then
            Try
                ' Close and Dispose are each wrapped separately so a failure in one does not skip
                ' the other.
                dlgDateiname.Close()
            Catch ex As Exception

            End Try
            Try
                dlgDateiname.Dispose()
            Catch ex As Exception

            End Try

            dlgDateiname = Nothing
        End If
        m_bLockSnapshot = False
    End Sub

    Private Sub RB_Licence_Click(sender As System.Object, e As System.EventArgs) Handles RButton_Licence.Click

        Call UserLicRegistration()

    End Sub

    ''' <summary>
    ''' Runs the registration program and waits for it to end. When it has left a user licence of the
    ''' right form under the program's key, the camera is asked to register it.
    ''' </summary>
    Private Sub UserLicRegistration()
        Dim objRegisterApp As New clsLandatorRegisterAppWrapper("velrivel")
        If objRegisterApp.RunApp("/VelriVel") Then
            m_strUserLic = m_clsRegistry.GetStrValue("", "UserLic", "", False)
            ' The registration result code from the camera decides the licence button's text and
            ' enabled state.
            HandleUserRegistration(CamControl1.RegisterUserLicence(m_strUserLic))
        End If
    End Sub

    Private Sub RB_DeletePages_Click(sender As System.Object, e As System.EventArgs) Handles RButton_DeletePages.Click
        DeleteSelectedItems()
    End Sub

    Private Sub RTB_AlwaysA4_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTButton_AlwaysA4.ToggleStateChanged

        ' Every state other than On counts as off.
        If RTButton_AlwaysA4.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            m_AlwaysA4Format = 1
        Else
            m_AlwaysA4Format = 0
        End If

        ' Stored as "1" or "0" and the same value is handed to the camera as feature 1.
        m_clsRegistry.WriteStrValue("", "AlwaysA4", CStr(m_AlwaysA4Format))

        CamControl1.SetSpecialFeatures(1, m_AlwaysA4Format)


    End Sub

    Private Sub RB_View_Click(sender As System.Object, e As System.EventArgs) Handles RButton_View.Click
        OpenSelectedFile()
    End Sub

    Private Sub RB_MoveFiles_Click(sender As System.Object, e As System.EventArgs) Handles RButton_MoveFiles.Click
        DoTransferFiles()
    End Sub

    Private Function GetSelectedFilenamesOrAllFilenames() As List(Of String)
        Dim lstFilenames As New List(Of String)
        For i As Integer = 0 To FileThumb.Items.Count - 1
            ' An item is included if it is selected, or if nothing at all is selected, so an empty
            ' selection returns every item.
            If (FileThumb.Items(i).Selected = True) Or (FileThumb.SelectedItems.Count = 0) Then

                Dim filename As String = m_strTempfolder & GetFilenameOnly(CStr(FileThumb.Items(i).Tag), True)
                lstFilenames.Add(filename)
            End If

        Next
        Return lstFilenames
    End Function

    Private Function ShowStoreSelection(ByRef strSelectedFolder As String, ByRef iExportType As Integer) As Boolean
        ' The folder is cleared first so that a cancelled dialog leaves it empty and the function
        ' returns False.
        strSelectedFolder = ""
        Dim Dlg As New frmStoreSelection(m_clsLanguage)
        Dlg.Text = m_clsLanguage.GetText("SBE_SendToTitle_Text")
        Dlg.Button_OK.Text = m_clsLanguage.GetText("SBE_SendToButton_Text")
        Dlg.Button_Cancel.Text = m_clsLanguage.GetText("SBE_SendToButtonCancel_Text")
        Dlg.Button_NewTarget.Text = m_clsLanguage.GetText("SBE_SendToButtonNewTarget_Text")
        Dlg.m_strDrive = m_clsLanguage.GetText("SBE_SendToDrive_Text")

        Dlg.m_strListboxColumnName = m_clsLanguage.GetText("SBE_SendToListColumnName_Text")
        Dlg.m_strListboxColumnFolder = m_clsLanguage.GetText("SBE_SendToListColumnFolder_Text")

        Dlg.m_strNewFilename = m_clsLanguage.GetText("SBE_SendToNewFilename_Text")
        Dlg.m_strNewFilenameTitle = m_clsLanguage.GetText("SBE_SendToNewFilenameTitle_Text")

        Dlg.m_strFrmSaveFormatPDF = m_clsLanguage.GetText("SBE_SendToSaveFormatPDF_Text")
        Dlg.m_strFrmSaveFormatTIFF = m_clsLanguage.GetText("SBE_SendToSaveFormatTIFF_Text")
        Dlg.m_strFrmSaveFormatPDFPlus = m_clsLanguage.GetText("SBE_SendToSaveFormatPDFPlus_Text", "PDFPlus")
        Dlg.m_strFrmSaveFormatTitle = m_clsLanguage.GetText("SBE_SendToSaveFormatTitle_Text")
        Dlg.m_strListboxColumnSaveFormat = m_clsLanguage.GetText("SBE_SendToListColumnSaveFormat_Text")

        Dlg.AnderenNamenFestlegenToolStripMenuItem.Text = m_clsLanguage.GetText("SBE_SendToChangeName_Text")
        Dlg.EintragLöschenToolStripMenuItem.Text = m_clsLanguage.GetText("SBE_SendToDeleteItem_Text")
        ' The PDFPlus option is offered according to the user licence check.
        Dlg.m_bPDFPlusLicenceValid = VerifyULic()
        Dlg.InitListView()


        Dlg.ShowDialog(Me)
        strSelectedFolder = Dlg.m_strSelectedFolder

        ' TIFF maps to 0 and PDF to 1; any other choice, including none, maps to 2. The export
        ' type is set even when no folder is chosen.
        If Dlg.m_bSaveFormatTIFF = True Then
            iExportType = 0
        ElseIf Dlg.m_bSaveFormatPDF = True Then
            iExportType = 1
        Else
            iExportType = 2
        End If

        If Not Dlg Is Nothing Then
            ' SaveAndClose runs before Dispose so the dialog's target list is stored.
            Dlg.SaveAndClose()
            Dlg.Dispose()
            Dlg = Nothing
        End If

        ' The auto-export combo box is rebuilt after every dialog run, whether or not a folder was
        ' picked.
        RefreshAutoExportComboBox()

        ' Only a non-blank folder counts as a selection.
        If strSelectedFolder.Trim.Length > 0 Then
            Return True
        Else
            Return False
        End If

    End Function


End Class
