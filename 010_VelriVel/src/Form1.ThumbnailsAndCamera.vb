' Turns camera page scans into finished documents and keeps the form's two thumbnail views in step
' with their folders. While multi-page mode is on, m_tmrPageTimeout advances the shared progress
' dialog each tick until m_iPageTimeoutCount is reached. AbortPageTimeOutTimer then calls
' SavePages, which merges the page TIFFs into one file in the temp folder, moves the first page in
' as its thumbnail, deletes the page files and may auto-export the result. Both SavePages and
' AbortPageTimeOutTimer enable m_tmrRefreshTimer, whose tick rebuilds both views through
' DoRefresh1 and DoRefresh2. Camera setup and the TWAIN page transfer also live here.
Imports System.IO
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports VelriVel.clsStructures
Imports VelriVel.modUtils


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub RTB_MultiPageAssistent_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTButton_MultiPageAssistent.ToggleStateChanged

        ' Turning the assistant on shows TableLayoutPanel3 in a 150 px first column; turning it
        ' off collapses that column to width 0.
        If (RTButton_MultiPageAssistent.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On) Then
            m_bPageSnapshotMode = True

            RTButton_AutoExport.Enabled = True
            TableLayoutPanel3.Visible = True
            TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.Absolute
            TableLayoutPanel1.ColumnStyles(0).Width = 150
        Else
            m_bPageSnapshotMode = False
            ' Auto-export is switched off as well as disabled because CheckAutoExport looks only
            ' at this toggle state, so a left-on toggle would keep exporting.
            RTButton_AutoExport.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
            RTButton_AutoExport.Enabled = False

            TableLayoutPanel3.Visible = False
            TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.Absolute
            TableLayoutPanel1.ColumnStyles(0).Width = 0
        End If
    End Sub


    ' ##################################################################################################################
    Private Sub m_tmrPageTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrPageTimeout.Tick

        ' Each tick raises the bar by one until it equals m_iPageTimeoutCount, and the next tick
        ' saves the pages. With a count of 5, ticks one to five move the bar from 0 to 5 and tick
        ' six calls AbortPageTimeOutTimer. Without a progress dialog the ticks do nothing.
        If (Not m_frmProgress Is Nothing) Then
            If (m_frmProgress.ProgressBar1.Value < m_iPageTimeoutCount) Then
                m_frmProgress.ProgressBar1.Value += 1
            Else
                AbortPageTimeOutTimer()
            End If
        End If

    End Sub
    ' ##################################################################################################################

    Private Sub SavePages()

        ' A VB Collection is 1-based, so aColPageFilenames(1) below is the first page in name
        ' order.
        Dim aColPageFilenames As New Collection
        Dim iPageCount As Integer = 0
        Dim strOutputFilename As String
        Dim strFile As String

        ' Nachsehen, wie viele Dateien sich in diesem Ordner befinden. Sind es mehr als 1 File, dann alle Files in 1 Multipage-Tiff schreiben

        ' 1. Files in Collection aColPageFilenames aufnehmen (in the order of their names, as NTFS lists them; other file
        ' systems list them unordered)
        For Each strFile In Directory.GetFiles(m_strPageTempFolder, "*.tif").OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase)
            ' iPageCount ends equal to the number of TIFF pages found, which sets the page-count
            ' suffix below.
            aColPageFilenames.Add(strFile)
            iPageCount += 1
        Next

        ' 2. MergeTiffFiles
        Try
            ' Merge errors are ignored. If no Multipage.tiff is produced, the copy below fails
            ' silently, the output file never exists, and steps 4 to 6 are skipped, so the page
            ' files stay for the next run. The folder path is joined directly to the name, so
            ' m_strPageTempFolder is expected to end with a separator.
            MergeTiffFiles(aColPageFilenames, m_strPageTempFolder & "Multipage.tiff")
        Catch ex As Exception
        End Try

        ' 3. Kopieren des Multipage-Tiffs in m_strTempFolder
        strOutputFilename = GenerateNewFilename(3)

        ' Drops the four-character ".tif" and appends the count. For example, "C:\T\Scan.tif" with
        ' 3 pages and the text "Seiten" becomes "C:\T\Scan [3 Seiten].tif". An empty name,
        ' returned on a name clash, skips this step.
        If (iPageCount > 1) AndAlso (strOutputFilename.Length > 0) Then
            ' Wenn mehrere Seiten, dann Anzahl + "Seiten" hinter Dateinamen anhängen

            Dim sMultiPageText As String = m_clsLanguage.GetText("SBE_MultiPage_Text", "")
            strOutputFilename = strOutputFilename.Substring(0, strOutputFilename.Length - 4) & String.Format(" [{0} {1}]", iPageCount, sMultiPageText) & ".tif"
        End If

        Try
            ' When GenerateNewFilename returned an empty name, this copy throws and the error is
            ' ignored. The File.Exists checks below are then false, so nothing is deleted or
            ' exported.
            File.Copy(m_strPageTempFolder & "Multipage.tiff", strOutputFilename, True)
        Catch ex As Exception
        End Try

        ' 4. Kopieren des weitergeleiteten Thumbfiles nach m_strTempFolder_Thumbs, damit das alte Thumbfile verschwindet
        If (File.Exists(strOutputFilename)) Then
            Try
                ' The first page file itself becomes the thumbnail, stored under the output file's
                ' name so that DoRefresh1 can pair it with the merged file. The True flag
                ' overwrites an older thumbnail of the same name.
                File.Copy(CType(aColPageFilenames(1), String), m_strTempFolder_Thumbs & GetFilenameOnly(strOutputFilename, True), True)
            Catch ex As Exception

            End Try
        End If

        ' 5. Falls nun beide Dateien existieren, diese einzelnen PageScans, inkl. Thumbfile und Multipagefile löschen
        If ((File.Exists(strOutputFilename)) And (File.Exists(m_strTempFolder_Thumbs & GetFilenameOnly(strOutputFilename, True)))) Then

            ' Runs only when both the merged file and its thumbnail exist. Each page file is
            ' deleted along with the page-buffer thumbnail of the same base name; only thumbnail
            ' deletion errors are reported to the user.
            For Each s As String In aColPageFilenames
                Try
                    File.Delete(s)
                Catch ex As Exception
                End Try
                Try
                    File.Delete(m_strPageTempFolder_Thumbs & "\" & GetFilenameOnly(s, False) & ".tif")
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Next
            Try
                File.Delete(m_strPageTempFolder & "Multipage.tiff")
            Catch ex As Exception
            End Try
        End If

        ' 6. Check Auto-Export on New File
        If (File.Exists(strOutputFilename)) Then
            ' Auto-export sees only files that were actually written.
            CheckAutoExport(strOutputFilename)
        End If
        ' 6'. Abschliessendes Refresh, sofern blölderweise noch ein paar Files übriggeblieben sind
        m_tmrRefreshTimer.Enabled = True

    End Sub
    ' #####################################################################################################################

    Private Sub CheckAutoExport(ByVal strOutputFilename As String)

        ' Nothing happens unless the auto-export toggle is on and the file exists. The target
        ' folder and format come from the selected profile's tag. With no selection or no tag,
        ' both variables are handed to ShowStoreSelection instead.
        If (RTButton_AutoExport.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On) Then
            If (File.Exists(strOutputFilename)) Then
                ' The page-timeout progress dialog is closed before the export shows its own
                ' progress.
                CloseProgressTimer()
                Dim strInputFile As String
                Dim strOutputpath As String = m_strTempfolder
                Dim strOutputfolder As String = ""
                Dim iFileFormat As Integer = 0
                If (RCombo_AutoExportProfile.SelectedIndex >= 0) Then
                    If (RCombo_AutoExportProfile.SelectedItem.tag Is Nothing) Then
                        ShowStoreSelection(strOutputfolder, iFileFormat)
                    Else
                        Dim strParams() As String = RCombo_AutoExportProfile.SelectedItem.tag.ToString.Split(">"c)
                        ' The tag is split on '>'. A tag with exactly two parts sets format 0 but
                        ' leaves the folder blank, so no export runs. With three or more parts,
                        ' part 2 is the folder and part 1 is the format name; for example,
                        ' "x>TIFF>D:\Out" gives format 0 into D:\Out.
                        If strParams.GetLength(0) = 2 Then
                            iFileFormat = 0
                        Else
                            strOutputfolder = strParams(2)
                            ' The format match is case-sensitive. Any text other than "TIFF" or
                            ' "PDF" selects format 2 (PDF-Plus), which is PDF without a licence; format
                            ' 2 also sets the OCR start marker after the export.
                            If strParams(1).Equals("TIFF") Then
                                iFileFormat = 0
                            ElseIf strParams(1).Equals("PDF") Or Not VerifyULic() Then
                                iFileFormat = 1
                            Else
                                iFileFormat = 2
                            End If
                        End If
                    End If
                Else
                    ShowStoreSelection(strOutputfolder, iFileFormat)
                End If

                ' A blank or whitespace-only folder, whether left by the profile or by the store
                ' selection, skips the export entirely.
                If strOutputfolder.Trim().Length > 0 Then

                    Dim strFilenameOnly As String = GetFilenameOnly(strOutputFilename, True)
                    ' The input is rebuilt from m_strTempfolder plus the file name only, which
                    ' matches the folder GenerateNewFilename writes into.
                    strInputFile = strOutputpath & "\" & strFilenameOnly
                    Dim strSpezial As String = strOutputfolder & "\" & strFilenameOnly
                    Me.Cursor = Cursors.WaitCursor
                    ' The start and finish progress calls bracket this single-file export, and the
                    ' wait cursor is shown for its duration.
                    StartExportProgress(New List(Of String)({strInputFile}))
                    Export(strInputFile, strSpezial, iFileFormat)
                    FinishExportProgress(strFilenameOnly)
                    Me.Cursor = Cursors.Default

                    If iFileFormat = 2 Then

                        SetOCRStartMarker()

                    End If

                End If

            End If
        End If
    End Sub

    ' ****************************************************************************************************

    ' Generiert einenen neuen Dateinamen nach dem Muster m_strFile3' und gibt den kompletten Pfad des neuen Dateinamens zurück
    ' Ueberprueft auch, ob der neue Dateiname zuläsisg ist
    Private Function GenerateNewFilename(ByVal iColorMode As Integer) As String

        Dim strFilename As String = ""
        Dim dtNow As DateTime
        Dim bSpecialName As Boolean
        Dim strPath As String
        Dim strNewFilename As String

        dtNow = DateTime.Now
        bSpecialName = False

        ' With the hash pattern (per CheckDateiNameWithHashes), every "#" is removed and no
        ' timestamp is added. For example, "Akte#12" gives "Akte12". Otherwise the base name gets
        ' "_yyyy-MM-dd_HH-mm-ss" with a 24-hour clock.
        strPath = m_strDateiName    ' So, weil jetzt neue logik drohangt.

        If (CheckDateiNameWithHashes(m_strDateiName)) Then
            strPath = strPath.Replace("#", "")
            bSpecialName = True

        End If

        strFilename = m_strTempfolder & strPath
        If (bSpecialName = False) Then
            strFilename &= String.Format("_{0:0000}-{1:00}-{2:00}_{3:00}-{4:00}-{5:00}", dtNow.Year, dtNow.Month, dtNow.Day, dtNow.Hour, dtNow.Minute, dtNow.Second)
        End If

        ' Colour mode 3, the only mode SavePages passes, gives ".tif"; any other mode gives
        ' ".jpg".
        If (iColorMode = 3) Then
            strFilename &= ".tif"
        Else
            strFilename &= ".jpg"
        End If

        ' Checken, ob schon ein solches File vorhanden ist, wenn ja, eine Fehlermeldung anzeigen

        If (File.Exists(strFilename)) Then
            ' ##########################################################
            ' Dateiname kann nicht verwendet werden, da bereits vorhanden. Mitteilung darüber, kein iterieren mehr
            ' ##########################################################
            MsgBox("Der Dateiname " & vbCrLf & vbCrLf & GetFilenameOnly(strFilename, True) & vbCrLf & vbCrLf & "ist bereits vorhanden." & vbCrLf & _
                   "Bitte einen anderen Dateinamen wählen.", MsgBoxStyle.Critical, "Datei bereits vorhanden")
            ' An empty return signals the clash. SavePages checks Length and File.Exists, so no
            ' file is written.
            strFilename = ""

        Else
            ' The counter name is advanced and saved to the registry only after a free name is
            ' found. After a clash the stored name stays the same, so repeated calls keep clashing
            ' until the user picks another name.
            If (CheckDateiNameWithHashes(m_strDateiName)) Then
                ' ##########################################################
                ' Referenzfilename mit weiterzählen
                ' Dateinamen um 1 weiterzählen und die Änderungen wieder
                ' in die Registry schreiben
                ' ##########################################################

                strNewFilename = IncrementDateiName(m_strDateiName)
                m_strDateiName = strNewFilename
                RButton_Dateiname.Text = strNewFilename
                m_clsRegistry.WriteStrValue("", "MandantenName", strNewFilename, False)
            End If
        End If

        Return strFilename

    End Function

    ' #########################################################################################################################
    ' Ersetzt einmal die Refreshview

    Private Sub RefreshThumbnailView2()

        ' The page-buffer thumbnail folder is measured before DoRefresh2 runs, so files DoRefresh2
        ' deletes as orphans are still counted. The byte total is an Integer, so a folder above
        ' about 2 GiB raises an overflow.
        Dim di As New DirectoryInfo(m_strPageTempFolder_Thumbs)
        Dim fi As FileInfo
        Dim iFolderSize As Integer = 0
        Dim iFileCount As Integer = 0

        iFolderSize = 0
        iFileCount = di.GetFiles.GetLength(0)

        For Each fi In di.GetFiles

            iFolderSize += fi.Length

        Next

        DoRefresh2()

        m_iPageFolderFileCount = iFileCount
        m_iPageFolderFolderSize = iFolderSize

    End Sub

    Private Sub RefreshThumbnailView1()

        ' Does the same as RefreshThumbnailView2 for the file thumbnails, with layout suspended
        ' during the rebuild.
        Dim di As New DirectoryInfo(m_strTempFolder_Thumbs)
        Dim fi As FileInfo
        Dim iFolderSize As Integer = 0
        Dim iFileCount As Integer = 0

        iFolderSize = 0
        iFileCount = di.GetFiles.GetLength(0)

        For Each fi In di.GetFiles

            iFolderSize += fi.Length

        Next

        DoRefresh1(True)

        m_iFolderFileCount = iFileCount
        m_iFolderFolderSize = iFolderSize

    End Sub


    Private Sub RefreshThumbnailView(ByVal iViewIndex As Integer)
        ' 1 selects the file view and 2 the page-buffer view; any other index does nothing.
        Select Case iViewIndex
            Case 1
                RefreshThumbnailView1()
            Case 2
                RefreshThumbnailView2()
        End Select
    End Sub

    Private Sub DoRefresh2()
        ' Monitor locks are re-entrant, so a timer tick handled on the UI thread during
        ' Application.DoEvents inside this block can enter it again. The lock excludes other
        ' threads only.
        SyncLock m_objDoRefresh2Lock

            Dim strFiles As String()
            Dim strFile As String
            Dim iCounter As Integer
            Dim ai As AtalaImage
            Me.Cursor = Cursors.WaitCursor

            Dim nonExistingFiles As New List(Of String)
            Dim pbt As ThumbnailView = PageBufferThumb
            ' Each thumbnail's image is disposed before the list is cleared to free image memory.
            ' Errors, such as an image that is already Nothing, are ignored.
            For Each t As Thumbnail In pbt.Items
                Try
                    t.Image.Dispose()
                    t.Image = Nothing
                Catch ex As Exception

                End Try
            Next
            pbt.Items.Clear()
            strFiles = Directory.GetFiles(m_strPageTempFolder_Thumbs, "*.tif")
            ' The sort gives name order, the same order SavePages merges pages in, so the last
            ' thumbnail is the newest page when names increase.
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)

            For iCounter = 0 To strFiles.Length - 1
                strFile = strFiles(iCounter)
                ' A clone goes into the view because ai is disposed in Finally. A thumbnail is
                ' shown only if its page file still exists. For example, with thumbnails a.tif and
                ' b.tif but only page a.tif, a is shown and b.tif is deleted after the refresh.
                ai = New AtalaImage(strFile)
                Try
                    If File.Exists(m_strPageTempFolder & "\" & GetFilenameOnly(strFile, True)) Then
                        pbt.Items.Add(ai.Clone, GetFilenameOnly(strFile, True))
                    Else
                        nonExistingFiles.Add(strFile)
                    End If
                Finally
                    If Not ai Is Nothing Then
                        ai.Dispose()
                    End If
                End Try


            Next
            If pbt.Items.Count > 0 Then

                ' Scrolls to the last, highest-named thumbnail.
                pbt.EnsureVisible(pbt.Items.Count - 1)
            End If
            pbt = Nothing
            Refresh()
            Application.DoEvents()
            ' Orphaned thumbnails are deleted only after the view has released their images.
            For Each strFile In nonExistingFiles
                File.Delete(strFile)
            Next
            Me.Cursor = Cursors.Default
        End SyncLock
    End Sub
    ''' <summary>
    ''' Matches by file name only, ignoring case, against each thumbnail's Tag. DoRefresh1 stores
    ''' the full thumbnail path there, so every item must have a Tag. Returns False on an empty
    ''' view.
    ''' </summary>
    Private Function IsInThumbList(ByVal strFilename As String) As Boolean
        Dim result As Boolean = False
        For Each thumb As Thumbnail In FileThumb.Items
            Dim strThumbPath As String = thumb.Tag.ToString
            Dim strName As String = GetFilenameOnly(strThumbPath, True)
            Dim strFileNameNew As String = GetFilenameOnly(strFilename, True)

            If strName.ToUpper.Equals(strFileNameNew.ToUpper) Then
                result = True
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' With bWithClear False, the existing items are kept and only file names not yet shown are
    ''' added. A thumbnail is shown only when a file of the same name exists in m_strTempfolder; the
    ''' others are deleted afterwards. CleanupTargetFolder then runs while the lock is still held.
    ''' </summary>
    Private Sub DoRefresh1(Optional ByVal bWithSuspendLayout As Boolean = False, Optional ByVal bWithClear As Boolean = True)
        SyncLock m_objDoRefresh1Lock
            Dim strFiles As String()
            Dim strFile As String
            Dim bAdd As Boolean
            Dim iCounter As Integer
            Dim ai As AtalaImage
            Dim nonExistingFiles As New List(Of String)
            Me.Cursor = Cursors.WaitCursor
            Dim thNew As Thumbnail


            Dim ftb As ThumbnailView = FileThumb
            If bWithSuspendLayout Then
                ftb.SuspendLayout()
            End If
            If bWithClear Then
                For Each t As Thumbnail In FileThumb.Items
                    Try
                        t.Image.Dispose()
                        t.Image = Nothing


                    Catch ex As Exception

                    End Try
                Next
                Try
                    ftb.Items.Clear()
                Catch ex As Exception
                    ' A failed clear only beeps, and the rebuild continues on top of whatever
                    ' items remain.
                    Beep()
                End Try
            End If
            ' The pages in the order of their names, as NTFS lists them; other file systems list them
            ' unordered.
            strFiles = Directory.GetFiles(m_strTempFolder_Thumbs, "*.tif")
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)

            For iCounter = 0 To strFiles.Length - 1
                strFile = strFiles(iCounter)
                bAdd = True
                If Not bWithClear Then
                    ' Used in incremental mode so a file already shown is not added twice.
                    If IsInThumbList(strFile) Then
                        bAdd = False
                    End If
                End If
                If (bAdd) Then
                    ai = New AtalaImage(strFile)
                    Try
                        thNew = Nothing
                        If File.Exists(m_strTempfolder & "\" & GetFilenameOnly(strFile, True)) Then


                            thNew = ftb.Items.Add(ai.Clone, GetFilenameOnly(strFile, True))
                            ' The full thumbnail path kept in Tag is what IsInThumbList and
                            ' DoTransferFiles_TWAIN read back.
                            thNew.Tag = strFile
                        Else
                            nonExistingFiles.Add(strFile)
                        End If

                        thNew = Nothing
                    Finally
                        If Not ai Is Nothing Then
                            ai.Dispose()
                        End If
                    End Try
                End If
            Next
            ' ResumeLayout must pair with the SuspendLayout above, so it is guarded by the same
            ' flag.
            If bWithSuspendLayout Then
                ftb.ResumeLayout(True)
            End If

            If ftb.Items.Count > 0 Then
                ftb.EnsureVisible(FileThumb.Items.Count - 1)
            End If
            ftb = Nothing
            ' Each DoEvents lets the pending repaint run before the next refresh step.
            Application.DoEvents()

            FileThumb.Refresh()
            Application.DoEvents()

            Refresh()
            Application.DoEvents()
            Me.Cursor = Cursors.Default
            For Each strFile In nonExistingFiles
                File.Delete(strFile)
            Next
            CleanupTargetFolder()
        End SyncLock
    End Sub
    Private Sub m_tmrRefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrRefreshTimer.Tick

        ' Disabling first makes the timer one-shot: SavePages and AbortPageTimeOutTimer both
        ' enable it, and setting it twice before a tick still gives one rebuild.
        m_tmrRefreshTimer.Enabled = False
        DoRefresh1(True)
        DoRefresh2()
    End Sub

    ' #####################################################################################################################

    Private Sub AbortPageTimeOutTimer()

        ' m_tmrPageTimeout is a WithEvents field, so setting it to Nothing also unhooks its Tick
        ' handler. A new timer must be assigned before another timeout run.
        If (m_tmrPageTimeout IsNot Nothing) Then
            m_tmrPageTimeout.Enabled = False
        End If
        m_tmrPageTimeout = Nothing

        If (m_frmProgress IsNot Nothing) Then
            m_frmProgress.ProgressBar1.Value = 0
        End If

        ' SavePages can reach CheckAutoExport, which closes the dialog and sets m_frmProgress to
        ' Nothing. That is why the dialog is checked again afterwards.
        SavePages()

        If (m_frmProgress IsNot Nothing) Then
            m_frmProgress.ProgressBar1.Value = 0
        End If

        m_tmrRefreshTimer.Enabled = True

        CloseProgressTimer()


    End Sub

    Private Sub CloseProgressTimer()

        ' Safe to call with no dialog open; OpenProgressTimer relies on this. Close and Dispose
        ' are guarded separately so one failure does not skip the other. The sleeps and DoEvents
        ' let the window disappear before the main form is brought to the front.
        If (Not m_frmProgress Is Nothing) Then
            m_frmProgress.Hide()
            Try
                m_frmProgress.Close()
            Catch ex As Exception

            End Try
            Try

                m_frmProgress.Dispose()
            Catch ex As Exception

            End Try
            m_frmProgress = Nothing
            Threading.Thread.Sleep(50)
            Application.DoEvents()
            Threading.Thread.Sleep(50)
            Me.BringToFront()
            Activate()

        End If

    End Sub

    Private Sub OpenProgressTimer()

        ' Closing any previous dialog first means at most one progress dialog is open at a time.
        CloseProgressTimer()

        m_frmProgress = New frmProgress
        m_frmProgress.TopMost = True
        m_frmProgress.StartPosition = FormStartPosition.Manual
        m_frmProgress.Text = m_clsLanguage.GetText("SBE_ProgressTitle_Text")
        Try
            ' Centres the dialog on the form. For example, Left 100, Width 800 and a dialog width
            ' of 300 give X = 100 + 250 = 350. Any error in the calculation places it at (10,10).
            m_frmProgress.Location = New Point(Me.Left + ((Me.Width - m_frmProgress.Width) / 2), Me.Top + ((Me.Height - m_frmProgress.Height) / 2))
        Catch ex As Exception
            m_frmProgress.Location = New Point(10, 10)
        End Try
        m_frmProgress.ShowInTaskbar = False
        ' Showing with Me as owner keeps the dialog tied to the main form, and TopMost keeps it
        ' above other windows.
        m_frmProgress.Show(Me)

    End Sub
    Private Sub SwitchGUI()

        ' Auto-feed mode hides the file-name group and the move and e-mail buttons, and shows the
        ' TWAIN group and the separator-page toggle. The other branch hides only the TWAIN group
        ' and the toggle, leaving the rest as they are.
        If m_bAutoFeedGUI Then
            Group_Filename.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            RButton_MoveFiles.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            RButton_Email.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Group_Twain.Visibility = Telerik.WinControls.ElementVisibility.Visible
            RTButton_InsertBarcodeSeparatorPage.Visibility = Telerik.WinControls.ElementVisibility.Visible
        Else
            Group_Twain.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            RTButton_InsertBarcodeSeparatorPage.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        End If

    End Sub

    Private Sub InitCam()

        CamControl1.InitCameraExt("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")

        CamControl1.StartLive()


        'Turn off Automatic Brighness
        CamControl1.SetBrightness(&H10000)
        m_bAutoWhiteBalance = True

        CamControl1.SetSpecialFeatures(200, 1)
        CamControl1.SetSaveAddParam(m_iSaveAddParam)

        Dim strLaserReg As String
        Dim strLightReg As String
        Dim strColormodeReg As String
        Dim sk As String = ""
        ' Outside auto-feed, colour mode 3 is applied first and the save DPI comes from the
        ' registry "Resolution" value. Only "100" to "400" in steps of 100 are accepted; any other
        ' value leaves the DPI unchanged.
        If (m_bAutoFeedGUI = False) Then
            m_iColormode = 3
            CamControl1.SetColorMode(m_iColormode)
            CamControl1.SetSaveColorMode(m_iColormode)

            Dim strResReg As String = m_clsRegistry.GetStrValue(sk, "Resolution", "300", False)
            If (strResReg = "100") Then
                CamControl1.SetSaveDPI(100)
                m_iSaveDPI = 100
            ElseIf (strResReg = "200") Then
                CamControl1.SetSaveDPI(200)
                m_iSaveDPI = 200
            ElseIf (strResReg = "300") Then
                CamControl1.SetSaveDPI(300)
                m_iSaveDPI = 300
            ElseIf (strResReg = "400") Then
                CamControl1.SetSaveDPI(400)
                m_iSaveDPI = 400
            End If
        Else

            ' Farbmode setzen
            Dim strForceColormode As String
            strForceColormode = m_clsRegistry.GetStrValue(sk, "ForceColormode", "0", False)


            ' ForceColormode values other than "1" to "3" keep m_iAutoFeedColorMode's earlier
            ' value.
            If (strForceColormode = "1") Then
                m_iAutoFeedColorMode = 1
            ElseIf (strForceColormode = "2") Then
                m_iAutoFeedColorMode = 2
            ElseIf (strForceColormode = "3") Then
                m_iAutoFeedColorMode = 3
            End If
            m_iColormode = m_iAutoFeedColorMode
            CamControl1.SetColorMode(m_iAutoFeedColorMode)
            CamControl1.SetSaveColorMode(m_iAutoFeedColorMode)

            ' DPI setzen
            CamControl1.SetSaveDPI(m_iAutoFeedDPI)

            ' Settings already fixed by auto-feed have their menu groups disabled so the user
            ' cannot change them.
            If (m_bAutoFeedColorModeSet = True) Then
                CamControl1.AddToDisabledMenuItemList("COLOR_GROUP")
            End If
            If (m_bAutoFeedResolutionSet = True) Then
                CamControl1.AddToDisabledMenuItemList("DPIGROUP")
            End If

        End If


        CamControl1.SetSpecialFeatures(6, 1)

        CamControl1.Refresh()

        ' The registry "Colormode" value, default "3", then overrides the display colour mode. The
        ' save colour mode keeps the 3 set above. CInt throws on non-numeric text, and values
        ' outside 1 to 3 are stored but not applied.
        If (m_bAutoFeedGUI = False) Then
            ' Laser setzen
            strLaserReg = m_clsRegistry.GetStrValue(sk, "Laser", "1", False)
            ' Any laser value other than "0" switches the laser on; only a light value of "1"
            ' switches the LED on.
            If (strLaserReg = "0") Then
                CamControl1.LaserSwitch(0)

            Else
                CamControl1.LaserSwitch(1)
            End If

            ' Licht setzen
            strLightReg = m_clsRegistry.GetStrValue(sk, "Light", "1", False)
            If (strLightReg = "1") Then
                CamControl1.LEDSwitch(1)
            Else
                CamControl1.LEDSwitch(0)
            End If

            ' Farbmode setzen
            strColormodeReg = m_clsRegistry.GetStrValue(sk, "Colormode", "3", False)
            m_iColormode = CInt(strColormodeReg)

            If (m_iColormode = 1 Or m_iColormode = 2 Or m_iColormode = 3) Then
                CamControl1.SetColorMode(m_iColormode)

            End If

        Else

            ' Laser setzen
            If (m_bAutoFeedLaserSet = True) Then
                If ((m_bAutoFeedLaserOn)) Then
                    CamControl1.LaserSwitch(1)
                Else
                    CamControl1.LaserSwitch(0)
                End If
            Else

                strLaserReg = m_clsRegistry.GetStrValue(sk, "Laser", "1", False)
                If (strLaserReg = "0") Then
                    CamControl1.LaserSwitch(0)

                Else
                    CamControl1.LaserSwitch(1)
                End If

            End If

        End If

        CamControl1.SetSpecialFeatures(1, m_AlwaysA4Format)

        ' Autocapture setzen
        Dim strAutoCaptureReg As String
        strAutoCaptureReg = m_clsRegistry.GetStrValue(sk, "AutomaticCapture", "0", False)


        ' Autocroppen aus
        Dim strAutoCropReg As String
        strAutoCropReg = m_clsRegistry.GetStrValue(sk, "ForceAutoCrop", "-1", False)

        ' In auto-feed mode, ForceAutoCrop values "0" to "2" are used directly. Otherwise,
        ' including the default "-1", AutomaticCapture "1" maps to 2 and "0" maps to 1. For
        ' example, auto-feed with "-1" and AutomaticCapture "1" gives SetAutoDetection(2).
        If (strAutoCropReg = "0") And (m_bAutoFeedGUI = True) Then
            CamControl1.SetAutoDetection(0)
        ElseIf (strAutoCropReg = "1") And (m_bAutoFeedGUI = True) Then
            CamControl1.SetAutoDetection(1)
        ElseIf (strAutoCropReg = "2") And (m_bAutoFeedGUI = True) Then
            CamControl1.SetAutoDetection(2)
        ElseIf (strAutoCaptureReg = "1") Then
            CamControl1.SetAutoDetection(2)
        ElseIf (strAutoCaptureReg = "0") Then
            CamControl1.SetAutoDetection(1)
        End If

        ' Barcodes auswerten
        SetProgData_DBService()

        'Disable Blueprint
        CamControl1.AddToDisabledMenuItemList("bookmode")

    End Sub

    ' Default TWAIN methods
    Private Sub RadButtonElement1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButton_Twain.Click

        DoTransferFiles_TWAIN()

    End Sub
    Private Sub DoTransferFiles_TWAIN()

        Dim strTargetFolder As String = ""
        ' The transfer folder and the later TransferReady count are read from and written to this
        ' separate registry key.
        Dim clsReg As New ClsRegistry("Software\Telratro\sceye5\Twain\" & "AutoFeed")
        Dim strSourceFolder As String = ""
        Dim strInputfile As String = ""
        Dim iPageCount As Integer = 0

        strTargetFolder = clsReg.GetStrValue("", "TransferFolder", "", False)
        strSourceFolder = m_strTempfolder

        If Not Directory.Exists(strTargetFolder) Then Directory.CreateDirectory(strTargetFolder)

        For i As Integer = 0 To FileThumb.Items.Count - 1

            ' Each thumbnail's Tag gives the file name, and the matching full file in the temp
            ' folder is split into the transfer folder.
            strInputfile = GetFilenameOnly(FileThumb.Items(i).Tag, True)
            strInputfile = strSourceFolder & "\" & strInputfile
            SplitTiffFile(strInputfile, strTargetFolder, iPageCount)
            If m_bAutoFeedInsertBarCodePage Then

                Dim strBarcodeSpezialfilename As String = ""

                ' A DPI other than 100 to 400 leaves the name empty, so no separator page is
                ' inserted.
                Select Case m_iAutoFeedDPI
                    Case 100
                        strBarcodeSpezialfilename = My.Application.Info.DirectoryPath & "\bc100.tif"

                    Case 200
                        strBarcodeSpezialfilename = My.Application.Info.DirectoryPath & "\bc200.tif"
                    Case 300


                        strBarcodeSpezialfilename = My.Application.Info.DirectoryPath & "\bc300.tif"

                    Case 400

                        strBarcodeSpezialfilename = My.Application.Info.DirectoryPath & "\bc400.tif"
                End Select

                If File.Exists(strBarcodeSpezialfilename) Then
                    ' The separator is named from iPageCount, so 7 gives page0007.tif, and the
                    ' count is then raised.
                    File.Copy(strBarcodeSpezialfilename, strTargetFolder & "\" & String.Format("page{0:0000}.tif", iPageCount), True)
                    iPageCount += 1

                End If

            End If

        Next

        ' Convert to JPG
        Dim Jenc As New JpegEncoder(80)
        ' Every TIFF with colour depth above 1 is re-saved as JPEG at quality 80 and the TIFF is
        ' deleted, so only 1-bit pages stay TIFF. Replace changes every ".tif" in the path, not
        ' only the extension.
        For Each strFile As String In Directory.GetFiles(strTargetFolder, "*.tif")

            Dim ai As New AtalaImage(strFile)
            If (ai.ColorDepth > 1) Then
                If (System.IO.File.Exists(strFile.Replace(".tif", ".jpg"))) Then
                    System.IO.File.Delete(strFile.Replace(".tif", ".jpg"))
                End If
                ai.Save(strFile.Replace(".tif", ".jpg"), Jenc, Nothing)
                ai.Dispose()
                ai = Nothing
                System.IO.File.Delete(strFile)
            End If


        Next

        ' The page count is published only after splitting and conversion have finished.
        clsReg.WriteStrValue("", "TransferReady", CStr(iPageCount), False)
        ' Löschen der Root-Dateien:
        For i As Integer = FileThumb.Items.Count - 1 To 0 Step -1

            strInputfile = GetFilenameOnly(FileThumb.Items(i).Tag, True)
            strInputfile = strSourceFolder & "\" & strInputfile
            Try
                File.Delete(strInputfile)
            Catch ex As Exception

            End Try

            Try
                File.Delete(FileThumb.Items(i).Tag)
            Catch ex2 As Exception

            End Try

        Next
        ' The flag and a 100 ms timer started in m_tmrCloseAppTimer follow every transfer.
        m_bAutoFeedCloseAppWithTransfer = True
        m_tmrCloseAppTimer = New System.Windows.Forms.Timer
        m_tmrCloseAppTimer.Interval = 100
        m_tmrCloseAppTimer.Enabled = True
    End Sub


End Class
