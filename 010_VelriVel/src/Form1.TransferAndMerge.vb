' Moves the scanned pages out of the temp folder: it exports them to a chosen folder, mails them
' as a zip, and merges several pages into one multipage TIFF or splits one back into pages.
' DoTransferFiles and UserAction_SendMail act on the selected thumbnails, or on all of them when
' none is selected. Each switches the camera off for the whole job and on again before every
' return. DoMerge drives the merge: CopySelectedImagesToMultipageFolder puts one single-page file
' per page into the multipage folder, MergeTiffFiles appends them into MultiPage.tiff, and
' DeleteMultipageFiles and DeleteSourceFiles clear the inputs before the result is copied back
' under a name from GenerateMultiTiffFilename. GetFilenameOnly turns every path here into a bare
' name, and the temp folders are joined to it.
Imports System.Net.Mail
Imports Atalasoft.Annotate
Imports Atalasoft.Annotate.UI
Imports Atalasoft.Imaging.ImageProcessing
Imports System.Runtime.InteropServices
Imports Atalasoft.Imaging
Imports Atalasoft.Shared
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Codec.Pdf
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.dotImage.PdfDecode
Imports Atalasoft.Imaging.ImageProcessing.Document
Imports Atalasoft.Imaging.Metadata
Imports Atalasoft.Imaging.WinControls
Imports System.Threading
Imports Atalasoft.Imaging.ImageProcessing.Highlight
Imports Atalasoft.Imaging.ImageProcessing.AutoCrop
Imports Atalasoft.Imaging.ImageProcessing.Channels
Imports Atalasoft.Imaging.ImageProcessing.Resizing
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.DateTime

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a target folder and export mode, then exports each page from the temp folder. Every
    ''' name clash is checked before anything is written. Items are visited from the last to the
    ''' first, and the progress window and export list use that same order. On an exception the
    ''' progress window and camera are restored and the error is rethrown, so the last target folder
    ''' is not saved.
    ''' </summary>
    Private Sub DoTransferFiles()
        Dim strTargetFolder As String
        Dim strSourceFolder As String
        Dim dlg As frmProgress
        Dim bError As Boolean = False
        Dim strDestinationFile As String
        Dim strSourceFile As String
        Dim strFilenameOnly As String
        Dim i As Integer
        Dim strMsg1 As String
        Dim strMsg2 As String
        Dim strTitle As String
        Dim iExportMode As Integer

        ' The camera stays off for the whole transfer, and every exit below turns it back on.
        SwitchCameraActive(False)

        If FileThumb.Items.Count = 0 Then
            MsgBox(m_clsLanguage.GetText("SBE_SendToNoFiles_Text", ""))
            SwitchCameraActive(True)
            Return
        End If

        iExportMode = 0
        strTargetFolder = ""

        ' Both a confirmed dialog and a non-blank folder are required. If either is missing, the
        ' method goes straight to re-enabling the camera and refreshing the view, so nothing is
        ' exported and no setting is saved.
        If ShowStoreSelection(strTargetFolder, iExportMode) = True AndAlso strTargetFolder.Trim.Length > 0 Then

            strSourceFolder = m_strTempfolder

            ' A folder that no longer exists ends the transfer silently, with no message.
            If Directory.Exists(strTargetFolder) = False Then
                SwitchCameraActive(True)
                Return
            End If

            ' *****************************************
            ' * Check if any target file(s) exist already
            ' *****************************************

            For i = FileThumb.Items.Count - 1 To 0 Step -1
                ' Or evaluates both sides. An item counts when it is selected, or when nothing at
                ' all is selected. With 5 items and 2 selected, only those 2 are checked. With 0
                ' selected, all 5 are checked.
                If FileThumb.Items(i).Selected Or FileThumb.SelectedItems.Count = 0 Then
                    strFilenameOnly = GetFilenameOnly(CStr(FileThumb.Items(i).Tag))
                    ' The file the export below writes: the page's name in the target folder, as
                    ' a PDF for export types 1 and 2.
                    strDestinationFile = strTargetFolder + "\" + strFilenameOnly
                    ' Mode 0 keeps the .tif name, so a plain TIFF copy clashes only with a
                    ' same-named TIFF.
                    If iExportMode <> 0 AndAlso strDestinationFile.EndsWith(".tif") Then strDestinationFile = strDestinationFile.Replace(".tif", ".pdf")

                    ' This pass runs over all pages before the export loop. A single existing file
                    ' therefore aborts the whole transfer with nothing written.
                    If File.Exists(strDestinationFile) Then
                        strMsg1 = m_clsLanguage.GetText("SBE_SendToFileExists1_Text", "")
                        strMsg2 = m_clsLanguage.GetText("SBE_SendToFileExists2_Text", "")
                        strTitle = m_clsLanguage.GetText("SBE_SendToFileExistsTitle_Text", "")

                        MsgBox(strMsg1 + ControlChars.CrLf + ControlChars.CrLf + strFilenameOnly + ControlChars.CrLf + ControlChars.CrLf + strMsg2, MsgBoxStyle.Critical, strTitle)
                        SwitchCameraActive(True)
                        Return
                    End If
                End If
            Next i

            dlg = New frmProgress
            SetProgressPosition(dlg)
            dlg.Text = m_clsLanguage.GetText("SBE_SendToProgressTitle_Text", "")
            dlg.ProgressBar1.Minimum = 1
            ' Value starts at Minimum 1 and is raised once per exported page. Exporting all of 4
            ' items takes it from 1 to 5, which is Maximum. Exporting fewer leaves the bar short
            ' of full.
            dlg.ProgressBar1.Maximum = FileThumb.Items.Count + 1
            Me.Refresh()
            dlg.Show()
            Me.Cursor = Cursors.WaitCursor

            Try

                ' The export progress window lists the pages in the order of the loop below.
                Dim lstExportFiles As List(Of String) = GetSelectedFilenamesOrAllFilenames()
                lstExportFiles.Reverse()
                StartExportProgress(lstExportFiles)

                For i = FileThumb.Items.Count - 1 To 0 Step -1
                    If FileThumb.Items(i).Selected Or FileThumb.SelectedItems.Count = 0 Then
                        strFilenameOnly = GetFilenameOnly(CStr(FileThumb.Items(i).Tag))
                        ' The Tag supplies only the file name. The source is always rebuilt from
                        ' the temp folder, so an item whose file is elsewhere is still read from
                        ' the temp folder.
                        strSourceFile = strSourceFolder + "\" + strFilenameOnly
                        ' The destination keeps its .tif name here. The .pdf form used in the
                        ' clash check above is not applied before Export is called.
                        strDestinationFile = strTargetFolder + "\" + strFilenameOnly

                        Export(strSourceFile, strDestinationFile, iExportMode)
                        ' The progress window is told about each page by its bare name, only after
                        ' Export has returned.
                        FinishExportProgress(strFilenameOnly)

                        dlg.ProgressBar1.Value = dlg.ProgressBar1.Value + 1
                        dlg.ProgressBar1.Refresh()
                    End If
                Next i
            Catch
                Me.Cursor = Cursors.Default
                dlg.Hide()
                dlg.Close()
                dlg.Dispose()
                SwitchCameraActive(True)
                Throw
            End Try

            Me.Cursor = Cursors.Default

            ' The OCR start marker is set only after a mode-2 export has finished without an
            ' exception.
            If iExportMode = 2 Then SetOCRStartMarker()

            dlg.Hide()
            dlg.Close()
            dlg.Dispose()
            dlg = Nothing

            ' ****** Save settings **********
            m_strLastTargetFolder = strTargetFolder
            ' The folder is remembered only after a completed transfer, both in the field and in
            ' the registry value "LastTargetFolder".
            m_clsRegistry.WriteStrValue("", "LastTargetFolder", m_strLastTargetFolder, False)
        End If

        SwitchCameraActive(True)

        ' This runs on the cancel path too, so the view is refreshed even when nothing was
        ' exported.
        RefreshThumbnailView(1)
    End Sub

    Private Sub RB_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButton_Email.Click
        UserAction_SendMail()
    End Sub

    ''' <summary>
    ''' Runs three stages in order: zip, send, then ask whether to delete. Each stage has its own
    ''' Try. A failure shows that stage's message with the exception text, restores the cursor and
    ''' camera, and stops before later stages. The empty check comes before the camera is switched
    ''' off, so that early return needs no re-enable.
    ''' </summary>
    Private Sub UserAction_SendMail()
        Dim aColPageFilenames As List(Of String)

        If FileThumb.Items.Count = 0 Then
            MsgBox(m_clsLanguage.GetText("SBE_SendMailNoFiles_Text", ""))
            Return
        End If

        Dim strMsg1 As String = m_clsLanguage.GetText("SBE_SendMailError1_Text", "")
        Dim strMsg2 As String = m_clsLanguage.GetText("SBE_SendMailError2_Text", "")
        Dim strMsg3 As String = m_clsLanguage.GetText("SBE_SendMailError3_Text", "")

        Dim strConfirmDeleteMsg As String
        strConfirmDeleteMsg = m_clsLanguage.GetText("SBE_SendMailConfirmDelete_Text", "")

        Dim strConfirmDeleteTitle As String
        strConfirmDeleteTitle = m_clsLanguage.GetText("SBE_SendMailConfirmDeleteTitle_Text", "")

        Dim OldCursor As Cursor
        ' OldCursor is the default cursor, not the cursor in use on entry, so every exit restores
        ' Default.
        OldCursor = Cursors.Default

        Cursor.Current = Cursors.WaitCursor
        ' The path is built by plain concatenation, with no separator added between
        ' m_strTempfolder and m_strDateiName.
        Dim strZipFilename As String = m_strTempfolder + m_strDateiName + "_docs.zip"
        SwitchCameraActive(False)

        Try
            ' The list returned here is what the Yes branch later deletes, together with the
            ' matching thumbnails.
            aColPageFilenames = ZipFiles(strZipFilename)
        Catch ex As Exception
            Cursor.Current = OldCursor
            MsgBox(strMsg1 + " " + ex.ToString)
            SwitchCameraActive(True)
            Return
        End Try

        Try
            SendMail(strZipFilename)
        Catch ex As Exception
            Cursor.Current = OldCursor
            MsgBox(strMsg2 + " " + ex.ToString)
            SwitchCameraActive(True)
            Return
        End Try

        Try
            ' On Yes the page files and their thumbnails are deleted and the zip is kept. On No
            ' only the zip is deleted and the pages stay.
            Dim boxAnswer As MsgBoxResult = MsgBox(strConfirmDeleteMsg, MsgBoxStyle.YesNo, strConfirmDeleteTitle)
            If boxAnswer = MsgBoxResult.Yes Then
                ' A Nothing list skips deletion entirely by leaving the Try. The zip is also kept
                ' in that case.
                If aColPageFilenames Is Nothing Then Exit Try

                If aColPageFilenames.Count > 0 Then
                    For Each strFilename As String In aColPageFilenames
                        If File.Exists(strFilename) Then
                            File.Delete(strFilename)
                            ' A page's thumbnail has the page's bare name in the thumbs folder. It
                            ' is removed only when the page itself existed and was deleted.
                            If File.Exists(m_strTempFolder_Thumbs & "\" & GetFilenameOnly(strFilename)) Then File.Delete(m_strTempFolder_Thumbs & "\" & GetFilenameOnly(strFilename))
                        End If
                    Next
                End If
            Else
                ' *** Delete zip file
                DeleteZipFile(strZipFilename)
            End If
        Catch ex As Exception
            Cursor.Current = OldCursor
            MsgBox(strMsg3 + " " + ex.ToString)
            SwitchCameraActive(True)
            Return
        End Try

        Cursor.Current = OldCursor

        SwitchCameraActive(True)
        ' Both views are refreshed only on the success path, because pages may have been removed.
        RefreshThumbnailView1()
        RefreshThumbnailView2()
    End Sub

    Private Sub RadMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem1.Click
        ' Process.Start with a web address hands it to the system's default browser.
        System.Diagnostics.Process.Start("http://www.scanner-vendor.example")
    End Sub

    Private Sub RTB_Preview_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTButton_Preview.ToggleStateChanged
        ' An Indeterminate state matches neither branch, so the registry value and flag stay as
        ' they were.
        If RTButton_Preview.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            m_clsRegistry.WriteStrValue("", "Preview", "1", False)
            m_bPreview = True
        ElseIf RTButton_Preview.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then
            m_clsRegistry.WriteStrValue("", "Preview", "0", False)
            m_bPreview = False
        End If
    End Sub





    ''' <summary>
    ''' Writes the input image as a single-page TIFF. A JPEG thumbnail of at most 460 by 460
    ''' (quality 30) is embedded as a byte tag with id 0. Colour modes 1 and 2 take the mytf_jpg
    ''' directory settings, and any other value takes mytf_tif. With bGenerateThumbnail, the
    ''' thumbnail is also saved into a thumbs folder through a second call to this method.
    ''' </summary>
    Private Sub SaveToTif(ByVal iColormode As Integer, _
                                 ByVal strInputFilename As String, _
                                 ByVal strOutputFilename As String, _
                                 ByVal bGenerateThumbnail As Boolean)

        ' A missing input returns silently and no output is created.
        If File.Exists(strInputFilename) = False Then
            Return
        End If

        ' safety check: delete old output file
        If System.IO.File.Exists(strOutputFilename) = True Then
            Try
                File.Delete(strOutputFilename)
            Catch Ex As Exception
            End Try
        End If

        ' If an old output could not be deleted, for example because it is locked, the method
        ' returns without writing.
        If System.IO.File.Exists(strOutputFilename) = True Then Return

        ' *******************************************
        ' * Open source file as AtalaImage
        ' *******************************************

        Dim img As AtalaImage = New AtalaImage(strInputFilename)
        Try


            ' *******************************************
            ' * generate thumbnail
            ' *******************************************

            Dim ThumbSize As New Size(460, 460)
            Dim ThumbJob As Atalasoft.Imaging.ImageProcessing.Thumbnail = New Atalasoft.Imaging.ImageProcessing.Thumbnail(ThumbSize)
            Dim AtalaThumb As Atalasoft.Imaging.AtalaImage = ThumbJob.Create(img)

            Using AtalaThumb
                Using fs As FileStream = New FileStream(strOutputFilename, FileMode.Create, FileAccess.Write)

                    Dim strThumbFilename As String

                    ' *******************************************
                    ' * create thumbnail
                    ' *******************************************

                    If bGenerateThumbnail = True Then
                        ' *****************************************
                        ' * save small file
                        ' *****************************************

                        If m_bPageSnapshotMode = True Then
                            ' The thumbnail is written as JPEG under the input's own file name.
                            ' The page thumbs folder is used in page snapshot mode and the normal
                            ' thumbs folder otherwise.
                            strThumbFilename = m_strPageTempFolder_Thumbs + GetFilenameOnly(strInputFilename)
                        Else
                            strThumbFilename = m_strTempFolder_Thumbs + GetFilenameOnly(strInputFilename)
                        End If

                        AtalaThumb.Save(strThumbFilename, New Atalasoft.Imaging.Codec.JpegEncoder(30), Nothing)
                        ' The recursive call passes False, so it stops after one level. Mode 1
                        ' selects the mytf_jpg settings. Only a ".jpg" in the name becomes ".tif",
                        ' and the JPEG is then removed.
                        SaveToTif(1, strThumbFilename, strThumbFilename.Replace(".jpg", ".tif"), False)

                        Try
                            File.Delete(strThumbFilename)
                        Catch ex As Exception
                        End Try
                    End If

                    ' *******************************************
                    ' * create thumbnail bytearray
                    ' *******************************************

                    Dim byteThumb() As Byte
                    ' The same thumbnail is also encoded to bytes, so it can travel inside the
                    ' main TIFF as a tag.
                    byteThumb = AtalaThumb.ToByteArray(New Atalasoft.Imaging.Codec.JpegEncoder(30))
                    Dim thumbtag As New TiffTag(0, byteThumb, TiffTagDataType.Byte)

                    ' *******************************************
                    ' * create TIFF file
                    ' *******************************************

                    Dim tf As New Atalasoft.Imaging.Codec.Tiff.TiffFile
                    Dim tiffDir As Atalasoft.Imaging.Codec.Tiff.TiffDirectory

                    ' Or evaluates both comparisons. Modes 1 and 2 are the only ones given the
                    ' mytf_jpg settings.
                    If iColormode = 1 Or iColormode = 2 Then
                        tiffDir = New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(img, mytf_jpg)
                    Else
                        tiffDir = New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(img, mytf_tif)
                    End If

                    tf.Images.Add(tiffDir)
                    tf.Images(0).Tags.Add(thumbtag)
                    ' The file holds one directory, the full image, with the thumbnail tag
                    ' attached to it.
                    tf.Save(fs)

                    fs.Flush()
                    fs.Close()

                    tf = Nothing

                    AtalaThumb.Dispose()

                    ' *** Free objects
                    byteThumb = Nothing
                    ThumbJob = Nothing

                End Using

            End Using

        Finally
            ' Finally disposes the source image even when the thumbnail step or the save throws.
            img.Dispose()
            img = Nothing
        End Try
    End Sub

    Private Function GetFilenameOnly(ByVal strFilename As String, Optional ByVal bWithExtension As Boolean = True) As String
        Dim iFrom As Integer
        Dim iTo As Integer

        ' look for last backslash
        For iFrom = strFilename.Length - 1 To 0 Step -1
            ' Both backslash and forward slash count as a folder separator.
            If strFilename.Substring(iFrom, 1) = "\" Or strFilename.Substring(iFrom, 1) = "/" Then
                Exit For
            End If
        Next iFrom

        ' now look for last dot
        For iTo = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(iTo, 1) = "." Then
                Exit For
            End If
        Next iTo
        ' A For loop that finds nothing leaves its counter at -1. So with no dot, iTo is -1, which
        ' is never greater than iFrom and is reset to the full length.
        If iTo <= iFrom Then iTo = strFilename.Length

        ' With no backslash, iFrom ends at -1 and the whole string comes back. Without the
        ' extension, the text after the last dot that follows the last backslash is cut off. For
        ' "C:\scan\page1.tif", iFrom = 7, iTo = 13 and the result is "page1". A name with no dot, or
        ' with a dot only in a folder name, comes back whole.
        If bWithExtension = True Then
            Return strFilename.Substring(iFrom + 1)
        Else
            Return strFilename.Substring(iFrom + 1, iTo - iFrom - 1)
        End If
    End Function

    ''' <summary>
    ''' Returns the text before the last backslash, without that backslash: "C:\scan\page1.tif"
    ''' gives "C:\scan". Only backslashes are looked for. With none, LastIndexOf gives -1 and
    ''' Substring(0, -1) throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function GetFolderOnly(ByVal strfilename As String) As String
        Dim strResult As String = ""
        Dim i As Integer

        i = strfilename.LastIndexOf("\")
        strResult = strfilename.Substring(0, i)
        Return strResult
    End Function

    ''' <summary>
    ''' Merges the selected pages into one multipage TIFF in the temp folder. The order of steps
    ''' matters. Sources that fail to copy are dropped from the list first. The temporary per-page
    ''' files are deleted after the merge. The sources are deleted before their spared thumbnail is
    ''' copied to the new name and removed.
    ''' </summary>
    Private Function DoMerge() As Boolean
        Dim aColPageFilenames As Collection
        Dim aColNewPageFilenames As Collection

        Dim bResult As Boolean = False

        aColPageFilenames = New Collection

        For i As Integer = 0 To FileThumb.SelectedItems.Count - 1
            ' Tags go into a 1-based Collection as Objects and are treated as path strings from
            ' here on.
            aColPageFilenames.Add(FileThumb.SelectedItems(i).Tag)
        Next

        aColNewPageFilenames = CopySelectedImagesToMultipageFolder(aColPageFilenames)

        Dim OutputFilename As String = MergeToMultipageTiff(aColNewPageFilenames)
        ' The merged file is named after the first selected item that gave pages.
        Dim strMultiNewFilename As String = GetFilenameOnly(aColPageFilenames(1))

        ' DeleteSourceFiles spares the thumbnail of the first source it deletes. That spared file
        ' is the one copied to the merged name below and then deleted.
        DeleteMultipageFiles(aColNewPageFilenames)
        ' *** Delete source files
        DeleteSourceFiles(aColPageFilenames)

        ' The page count in the new name is read from the merged file itself, not from the
        ' selection count.
        Dim strMultiPageFilename As String = GenerateMultiTiffFilename(strMultiNewFilename, OutputFilename)

        ' Both copies overwrite an existing file of the same name.
        File.Copy(OutputFilename, m_strTempfolder + strMultiPageFilename, True)
        File.Copy(m_strTempFolder_Thumbs + strMultiNewFilename, m_strTempFolder_Thumbs + strMultiPageFilename, True)
        File.Delete(m_strTempFolder_Thumbs + strMultiNewFilename)

        ' *** Update thumbnail view
        RefreshThumbnailView(1)
        Return bResult
    End Function

    ''' <summary>
    ''' Builds "&lt;base&gt; [&lt;count&gt; &lt;label&gt;].tif", where the label is the localized
    ''' SBE_MultiPage_Text. An existing bracket suffix is removed first. For example, "scan [3
    ''' L].tif" with 5 merged pages and label L becomes "scan [5 L].tif".
    ''' </summary>
    Private Function GenerateMultiTiffFilename(ByVal strFilename As String, ByVal strMultiPageFilename As String) As String
        Dim strSinglePageFilenameOnly As String = ""
        Dim strFilenameWithoutExtension As String = ""
        Dim iPageCount As Integer
        Dim strPages As String
        Dim strResult As String = ""

        strFilenameWithoutExtension = GetFilenameOnly(strFilename, False)
        iPageCount = GetTiffPageCount(strMultiPageFilename)

        If strFilenameWithoutExtension.Contains("[") Then
            ' Remove starts one character before the last "[", so it also drops the space in front
            ' of the bracket: "scan [3 L]" becomes "scan".
            strFilenameWithoutExtension = strFilenameWithoutExtension.Remove(strFilenameWithoutExtension.LastIndexOf("[") - 1)
        End If

        strPages = m_clsLanguage.GetText("SBE_MultiPage_Text", "")

        strResult = strFilenameWithoutExtension + String.Format(" [{0} {1}]", iPageCount, strPages) + ".tif"
        Return strResult
    End Function

    ''' <summary>
    ''' Gives one single-page file per page in the multipage folder, in source order. A single-page
    ''' source is copied under its own name, and a multipage source is split into numbered pages.
    ''' Any exception while handling a source skips it silently. On return, aColPageFilenames holds
    ''' only the sources that got through.
    ''' </summary>
    Private Function CopySelectedImagesToMultipageFolder(ByVal aColPageFilenames As Collection) As Collection
        Dim aColNewPageFilenames As Collection
        Dim strSinglePageFilenameOnly As String
        Dim strFileName As String

        aColNewPageFilenames = New Collection
        Dim aColCopiedFilenames As New Collection

        For Each strFileName In aColPageFilenames

            strSinglePageFilenameOnly = GetFilenameOnly(strFileName)

            Dim strSourceFilename As String = m_strTempfolder + strSinglePageFilenameOnly

            Try
                ' GetTiffPageCount throws when the file cannot be opened or read, which ends up in
                ' the silent Catch below.
                Dim iPageCount As Integer = GetTiffPageCount(strSourceFilename)

                If iPageCount = 1 Then
                    ' *** Single page TIFF

                    File.Copy(strSourceFilename, m_strTempFolder_Multipage + strSinglePageFilenameOnly, True)
                    aColNewPageFilenames.Add(m_strTempFolder_Multipage + strSinglePageFilenameOnly)
                Else
                    ' *** Multipage TIFF
                    SplitTiffFile(strSourceFilename, aColNewPageFilenames)
                End If
                aColCopiedFilenames.Add(strFileName)
            Catch Ex As Exception
            End Try

        Next

        ' Only files that contributed pages stay in the caller's list of sources.
        aColPageFilenames.Clear()
        For Each strFileName In aColCopiedFilenames
            aColPageFilenames.Add(strFileName)
        Next
        Return aColNewPageFilenames
    End Function

    ''' <summary>
    ''' DisablePreview is called before any file work. The output always has the same fixed name in
    ''' the multipage folder.
    ''' </summary>
    Private Function MergeToMultipageTiff(ByVal aColPageFilenames As Collection) As String
        DisablePreview()

        Dim OutputFilename As String = m_strTempFolder_Multipage + "MultiPage.tiff"

        ' *** Delete old multipage file if exists
        If File.Exists(OutputFilename) Then File.Delete(OutputFilename)
        MergeTiffFiles(aColPageFilenames, OutputFilename)
        Return OutputFilename
    End Function

    ''' <summary>
    ''' Returns True only when every delete completed without an exception. File.Delete does not
    ''' throw for a missing file, so a file that is already gone still counts as deleted.
    ''' </summary>
    Private Function DeleteMultipageFiles(ByVal aColPageFilenames As Collection) As Boolean
        Dim bResult As Boolean = False
        Dim i As Integer = 0
        Dim strSourceFilename As String
        Dim strErrorMessage As String


        For Each strSourceFilename In aColPageFilenames
            ' *** Delete file
            Try
                File.Delete(strSourceFilename)

                i = i + 1
            Catch ex As Exception
            End Try
        Next

        ' Return true if all files have been deleted, else false
        If i = aColPageFilenames.Count Then bResult = True

        Return bResult
    End Function

    ''' <summary>
    ''' Deletes each source from the temp folder, and also its thumbnail, except while i is still 0.
    ''' Because i counts only successful deletions, the spared thumbnail belongs to the first source
    ''' deleted without error. Failures are reported by message box and counted against the True
    ''' result.
    ''' </summary>
    Private Function DeleteSourceFiles(ByVal aColPageFilenames As Collection) As Boolean
        Dim bResult As Boolean = False
        Dim i As Integer = 0
        Dim strSourceFilename As String
        Dim strFilenameOnly As String


        For Each strSourceFilename In aColPageFilenames
            ' *** Delete source file, and thumbnail if not the first file
            strFilenameOnly = GetFilenameOnly(strSourceFilename)
            Try
                File.Delete(m_strTempfolder + strFilenameOnly)

                ' Only delete thumbnails if we have a multi page file
                If i <> 0 Then
                    File.Delete(m_strTempFolder_Thumbs + strFilenameOnly)
                End If

                i = i + 1
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

        ' Return true if all source files have been deleted, else false
        If i = aColPageFilenames.Count Then bResult = True

        Return bResult
    End Function

    ''' <summary>
    ''' Builds the output one page at a time. The first page is written to a new file. Each later
    ''' page causes the whole output to be read back, given the new page, saved to OutputFilename +
    ''' "test", and moved over the old file. So n pages cause n - 1 rewrites. Every source stream
    ''' stays open until the last page is done.
    ''' </summary>
    Private Sub MergeTiffFiles(ByVal aColPageFilenames As Collection, ByVal OutputFilename As String)
        Dim fsfile As FileStream
        Dim currFile As String
        Dim bFirst As Boolean
        Dim objTF As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim objTFOutput As Atalasoft.Imaging.Codec.Tiff.TiffFile = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        Dim i As Integer
        Dim iPageCount As Integer = aColPageFilenames.Count

        ' ReDim gives indexes 0 to iPageCount, while the Collection is read from 1. Slot 0 is
        ' never used.
        Dim fsStreams(10) As System.IO.Stream

        ReDim fsStreams(iPageCount)
        bFirst = True

        Dim dlg As frmProgress
        dlg = New frmProgress
        SetProgressPosition(dlg)
        dlg.Text = m_clsLanguage.GetText("SBE_MergePagesProgressTitle_Text", "")
        dlg.ProgressBar1.Minimum = 1
        dlg.ProgressBar1.Maximum = iPageCount
        dlg.Show(Me)
        objTF = Nothing
        For i = 1 To iPageCount
            dlg.ProgressBar1.Value = i
            dlg.Refresh()
            ' Collection items are numbered from 1, matching the loop.
            currFile = aColPageFilenames(i)

            ' *** Open single page
            fsStreams(i) = New FileStream(currFile, FileMode.Open, FileAccess.Read, FileShare.Read)

            If bFirst = True Then
                objTF = New Atalasoft.Imaging.Codec.Tiff.TiffFile

                ' *** Open single page
                objTFOutput.Read(fsStreams(i))
                ' *** Add single page to multipage file
                objTF.Images.Add(objTFOutput.Images(0))

                fsfile = New System.IO.FileStream(OutputFilename, FileMode.CreateNew, FileAccess.Write)
                Using fsfile
                    objTF.Save(fsfile)
                    fsfile.Flush()
                    fsfile.Close()
                End Using

                objTF = Nothing
                bFirst = False
            Else
                Dim fs As System.IO.FileStream = Nothing
                Try
                    ' *** Open single page
                    objTFOutput.Read(fsStreams(i))
                    objTF = New Atalasoft.Imaging.Codec.Tiff.TiffFile

                    ' The output is still open while being read, so the new version is saved to a
                    ' side file. That file replaces the output only after this stream is closed.
                    fs = New System.IO.FileStream(OutputFilename, FileMode.Open, FileAccess.ReadWrite)
                    objTF.Read(fs)

                    ' *** Add single page to multipage file
                    objTF.Images.Add(objTFOutput.Images(0))
                    objTF.Save(OutputFilename + "test")
                    objTF = Nothing
                    fs.Close()
                    fs = Nothing

                    System.IO.File.Delete(OutputFilename)
                    System.IO.File.Move(OutputFilename + "test", OutputFilename)
                Catch ex As Exception
                    If fs IsNot Nothing Then fs.Close()
                End Try
            End If
        Next
        dlg.Hide()
        dlg.Close()
        dlg.Dispose()
        dlg = Nothing
        objTF = Nothing
        objTFOutput = Nothing

        ' Close and Dispose are each guarded, so one failing stream does not stop the others from
        ' being released.
        For i = fsStreams.GetLowerBound(0) To fsStreams.GetUpperBound(0)
            If Not (fsStreams(i) Is Nothing) Then
                Try
                    fsStreams(i).Close()
                Catch ex1 As Exception
                    fsStreams(i) = Nothing
                End Try
                Try
                    fsStreams(i).Dispose()
                Catch ex2 As Exception
                    fsStreams(i) = Nothing
                End Try
                fsStreams(i) = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the number of directories the library reads from the file. FileStream(path,
    ''' FileMode.Open) asks for read and write access, so a file that is read-only, or that another
    ''' handle holds without sharing, makes this throw. The exception reaches the caller after the
    ''' stream is closed.
    ''' </summary>
    Private Function GetTiffPageCount(ByVal strFilename As String) As Integer
        Dim iPageCount As Integer = 0
        Dim tf As Atalasoft.Imaging.Codec.Tiff.TiffFile = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        Dim fs As New System.IO.FileStream(strFilename, FileMode.Open)
        Try
            tf.Read(fs)
            iPageCount = tf.Images.Count
        Finally
            fs.Close()
        End Try
        tf = Nothing
        fs.Dispose()
        fs = Nothing

        Return iPageCount
    End Function

    ''' <summary>
    ''' Writes each page of the TIFF to "&lt;name&gt;_0000.tif", "&lt;name&gt;_0001.tif" and so on
    ''' in the multipage folder, adding every path to aColFilenames. Returns the number of pages
    ''' written, 0 if none, or -1 if the file could never be opened.
    ''' </summary>
    Private Function SplitTiffFile(ByVal TiffFilename As String, ByRef aColFilenames As Collection) As Integer
        Dim iPageCount As Integer = 0
        Dim tf As Atalasoft.Imaging.Codec.Tiff.TiffFile = New Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim tfOutput As Atalasoft.Imaging.Codec.Tiff.TiffFile = New Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim fs As System.IO.Stream = Nothing
        Dim fsOutput As System.IO.Stream = Nothing

        Dim iCount As Integer = 0

        ' Up to 10 open attempts, sleeping 20, 40 and up to 200 ms after each failure, which is
        ' 1.1 s at most. Setting iCount to 20 both leaves the loop and marks success.
        Do While iCount < 10
            Try
                fs = New System.IO.FileStream(TiffFilename, FileMode.Open, FileAccess.Read)
                iCount = 20
            Catch
                iCount = iCount + 1
                Thread.Sleep(iCount * 20)
            End Try
        Loop

        If iCount = 20 Then
            ' *******************************
            ' * Extract all pages in doc
            ' *******************************
            Dim i As Integer = 0
            Dim tiffDir As Atalasoft.Imaging.Codec.Tiff.TiffDirectory
            Dim strOutputFilename As String

            Try
                While True

                    ' The While True loop has no other exit and ends only through an exception. A
                    ' CodecException ends the split quietly. Other exceptions reach the caller
                    ' after the Finally cleanup.
                    tf.Read(fs, i)

                    For Each tiffDir In tf.Images
                        tfOutput.Images.Add(tiffDir)
                        ' i counts written pages across passes, so names keep rising. For
                        ' "C:\tmp\doc.tif" the names are doc_0000.tif, doc_0001.tif and so on.
                        strOutputFilename = m_strTempFolder_Multipage + GetFilenameOnly(TiffFilename, False) + "_" + i.ToString("0000") + ".tif"
                        fsOutput = New System.IO.FileStream(strOutputFilename, IO.FileMode.Create)
                        aColFilenames.Add(strOutputFilename)
                        tfOutput.Save(fsOutput)
                        fsOutput.Close()
                        fsOutput.Dispose()
                        i = i + 1
                        ' A fresh TiffFile per page keeps each output file to exactly one
                        ' directory.
                        tfOutput = Nothing
                        tfOutput = New Atalasoft.Imaging.Codec.Tiff.TiffFile
                    Next
                End While
            Catch ex As Atalasoft.Imaging.Codec.CodecException
            Finally

                tfOutput = Nothing
                If fs IsNot Nothing Then fs.Close()
                If fsOutput IsNot Nothing Then fsOutput.Close()
                If fs IsNot Nothing Then fs.Dispose()
                If fsOutput IsNot Nothing Then fsOutput.Dispose()
                If fs IsNot Nothing Then fs = Nothing
                If fsOutput IsNot Nothing Then fsOutput = Nothing
                tf = Nothing

            End Try

            If i > 0 Then iPageCount = i
        Else
            ' *** File could not be opened as read only
            iPageCount = -1
        End If
        Return iPageCount
    End Function

    ''' <summary>
    ''' With one item selected, rename is enabled, merge is disabled, and split is enabled only for
    ''' a multipage TIFF. With two or more, only merge is enabled. With none selected, the menu does
    ''' not open.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If FileThumb.SelectedItems.Count = 1 Then
            CtxMenu_MergePages.Enabled = False
            CtxMenu_RenameFile.Enabled = True
            If SelectedPageIsMultipageTIFF() = True Then
                CtxMenu_SplitPages.Enabled = True
            Else
                CtxMenu_SplitPages.Enabled = False
            End If
        ElseIf FileThumb.SelectedItems.Count >= 2 Then
            CtxMenu_RenameFile.Enabled = False
            CtxMenu_MergePages.Enabled = True
            CtxMenu_SplitPages.Enabled = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub RB_MergePages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButton_MergePages.Click
        UserAction_MergePages()
    End Sub

    ''' <summary>
    ''' The click has already toggled the button: On stores "1" and sets the flag, Off stores "0"
    ''' and clears it, the mapping ReadRegistryAndInitValues reads back at the next start.
    ''' </summary>
    Private Sub RTB_UseLandatorViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTButton_UseLandatorViewer.Click
        If RTButton_UseLandatorViewer.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            m_clsRegistry.WriteStrValue("", "UseSceyeViewer", "1", False)
            m_bUseSceyeViewer = True
        ElseIf RTButton_UseLandatorViewer.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then
            m_clsRegistry.WriteStrValue("", "UseSceyeViewer", "0", False)
            m_bUseSceyeViewer = False
        End If
    End Sub

    ''' <summary>
    ''' Builds sibling names in the same folder, with "_left" and "_right" before the extension.
    ''' "C:\scan\p1.tif" gives "C:\scan\p1_left.tif" and "C:\scan\p1_right.tif". The name needs a
    ''' backslash and a dot after it, or Substring throws.
    ''' </summary>
    Private Sub GetTwoPagesFilenames(ByVal strFilename As String, ByRef strFilename_Left As String, ByRef strFilename_Right As String)
        Dim iPosPath As Integer
        Dim iPosPoint As Integer
        Dim strExten As String
        Dim strTitle As String
        Dim strPath As String

        iPosPath = strFilename.LastIndexOf("\")
        strPath = strFilename.Substring(0, iPosPath)

        ' *** Get extension
        iPosPoint = strFilename.LastIndexOf(".")
        strExten = strFilename.Substring(iPosPoint)

        ' *** Get title
        strTitle = strFilename.Substring(iPosPath + 1, iPosPoint - iPosPath - 1)
        strFilename_Left = strPath + "\" + strTitle + "_left" + strExten
        strFilename_Right = strPath + "\" + strTitle + "_right" + strExten
    End Sub

End Class
