' Handles the page-level work of a multipage image viewer: zoom sizing, moving pages inside a
' carousel of page thumbnails, printing, and splitting, merging and rotating TIFF page files kept
' in a temp folder. Opening a TIFF splits it into one single-page file per page under
' m_strTempPath, records the new names in a caller-supplied list, and writes a thumbnail for each
' into the thumbs subfolder. Saving walks the carousel items in display order, treats each item's
' tag as a file path, skips tags equal to "Dummy", and merges those pages into one output file.
' Printing and moving pages map 1-based or 0-based page numbers to carousel indexes through
' PageOffset. Progress goes through the PB_ calls and problems go out through the Messages event.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.IO
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.WinControls
Imports Atalasoft.Imaging.WinControls.Tools
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging.Metadata
Imports Atalasoft.Imaging.Codec.Jpeg

Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

#Region "Private Vars"

#Region "Temporary storage"

#End Region

#Region "object lists"
#End Region

#End Region

#Region "Public Event definitions"

    '### used for displaying status and anomalies


#End Region

#Region "Zoom"

    Private Sub PageWidthToolStripMenuItem_Click_1(sender As Object, _
                                                   e As EventArgs) Handles PageWidthToolStripMenuItem.Click
        ZoomRunFitWidth()
    End Sub

    ''' <summary>
    ''' Returns the display size for the selected page at zoom level iZoomValue, clamped to the
    ''' carousel's client size. The three ByRef flags report which dimension was clamped. Each
    ''' dimension is clamped on its own, so a clamped result need not keep the image's aspect ratio.
    ''' </summary>
    Private Function CalcNewViewerSize(ByVal iZoomValue As Integer, _
                                       ByRef bBoundHitHorizontal As Boolean, _
                                       ByRef bBoundHitVertical As Boolean, _
                                       ByRef bBoundHit As Boolean) As Drawing.Size
        ' calculate new size for selected page viewer

        bBoundHit = False
        ' The ByRef flags are reset first, so callers read False whenever no clamp happens.
        bBoundHitHorizontal = False
        bBoundHitVertical = False

        Dim NewSize As New Drawing.Size
        NewSize = New Drawing.Size(0, 0)

        ' zoom step based on maximum setting
        Dim dZoomStep As Double
        ' Each zoom level multiplies the size by this step. For example, an m_iZoomMaximum of 10
        ' gives 13/10 = 1.3 per level.
        dZoomStep = (m_iZoomMaximum + 3) / m_iZoomMaximum

        Dim iZoomBaseSize As Integer

        ' The larger side of the selected button is the reference length that the image's longer
        ' side is scaled to at the lowest zoom.
        iZoomBaseSize = Math.Max(GetSelectedButtonWidth(), _
                          GetSelectedButtonHeight())

        ' calculate zoom factor
        Dim dBaseZoomFactor As Double

        ' calculate new size
        If WorkspaceViewer1.Image.Width > WorkspaceViewer1.Image.Height Then
            ' The factor is chosen so the image's longer side becomes iZoomBaseSize *
            ' dZoomStep^(iZoomValue+2). For example, with a 200x150 button, a 2000x1000 image and
            ' a step of 1.3 at level 0: 200/2000 * 1.69 = 0.169, which gives 338x169.
            dBaseZoomFactor = CType(iZoomBaseSize, Double) / CType(WorkspaceViewer1.Image.Width, Double) _
                                * dZoomStep ^ (iZoomValue + 2)
        Else
            dBaseZoomFactor = CType(iZoomBaseSize, Double) / CType(WorkspaceViewer1.Image.Height, Double) _
                                * dZoomStep ^ (iZoomValue + 2)
        End If

        ' Math.Round returns a Double, which is narrowed implicitly to the Integer Size fields.
        NewSize = New Drawing.Size(Math.Round(WorkspaceViewer1.Image.Size.Width * dBaseZoomFactor), Math.Round(WorkspaceViewer1.Image.Size.Height * dBaseZoomFactor))

        ' check for horizontal bound
        If NewSize.Width > MyRadCarousel.Width Then NewSize.Width = MyRadCarousel.Width : bBoundHitHorizontal = True

        ' check for vertical bound
        If NewSize.Height > MyRadCarousel.Height Then NewSize.Height = MyRadCarousel.Height : bBoundHitVertical = True

        ' bBoundHit is True when either dimension was clamped.
        If bBoundHitHorizontal = True Or bBoundHitVertical = True Then bBoundHit = True

        Return NewSize

    End Function

    ''' <summary>
    ''' Maps the zoom slider linearly onto a magnifier zoom between 1.0 and 1.3. For example, a
    ''' value of 5 with a maximum of 10 gives 0.5 * 0.3 + 1 = 1.15. Any exception is ignored.
    ''' </summary>
    Private Sub SetMagnifierMouseToolZoom()
        ' sets the mouse toolzoom in the workviewspace magnifier according to the value in the zoom slider

        Try
            Dim dZoom As Double
            dZoom = ((m_iZoomValue / m_iZoomMaximum) * 0.3) + 1


            With WorkspaceViewer1.Magnifier
                .Zoom = dZoom
                .Size = New Drawing.Size(300, 150)
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Asks for a 1-based target position and moves the selected carousel item there. An input that
    ''' is not an integer, or that lies outside 1 to the page count, changes nothing.
    ''' </summary>
    Private Sub MoveCurrentPage()
        ' ask user for new position of currently selected page
        ' then calls shift routines
        ' attempts to keep the selected page selected

        If DC_GetPageCount() < 2 Then
            ' With fewer than two pages there is nowhere to move a page to, so the method stops
            ' before asking for a position.
            MsgBox(GetLanguage("MPV_MovePageError_Text", "Can't move page in a single sided document"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        Dim strInput As String
        strInput = InputBox(GetLanguage("MPV_MovePageNewPosition_Text", "New Position for Page"), GetLanguage("MPV_MovePageNewPositionTitle_Text", "Move page"))

        Dim iPosition As Integer
        iPosition = -1
        Try
            ' check if input is an integer
            iPosition = CType(strInput, Integer)
        Catch ex As Exception
            ' A failed conversion leaves -1, which the range check below rejects.
            iPosition = -1
        End Try

        If iPosition > 0 And iPosition <= DC_GetPageCount() Then
            ' move page

            ' save current tag to get back to it when the carousel is rebuild
            Dim strCurrentTag As String = ""
            ' The tag is captured before the rebuild because item indexes change once the items
            ' are reordered.
            strCurrentTag = CarouselGetCurrentTag()

            ' get index of selected element
            Dim iSelectedIndex As Integer
            iSelectedIndex = CarouselGetIndex(-1)

            ' get new position of selected element
            ' insert in new position
            ' rebuild carousel
            If Not MyRadCarousel.SelectedItem Is Nothing Then

                ' The items are copied, the copy is reordered, and the copy then replaces the
                ' carousel's contents.
                Dim TempCarouselCollection As New RadItemCollection(MyRadCarousel.Items)

                Dim TempSelectedItem As RadItem
                TempSelectedItem = TempCarouselCollection(iSelectedIndex)
                TempCarouselCollection.Remove(MyRadCarousel.SelectedItem)
                ' The user's 1-based position becomes an item index: position 1 maps to index
                ' PageOffset. The insert happens after the removal, so the index refers to the
                ' list without the moved item.
                TempCarouselCollection.Insert(iPosition + PageOffset - 1, TempSelectedItem)

                ' rebuild carousel
                MyRadCarousel.Visible = False

                MyRadCarousel.Items.Clear()
                MyRadCarousel.CarouselElement.BeginUpdate()
                MyRadCarousel.Items.AddRange(TempCarouselCollection)
                MyRadCarousel.CarouselElement.EndUpdate()
                MyRadCarousel.Visible = True
            End If

            SetAllPagesVisible()

            ' select item
            DC_SelectItemByTag(strCurrentTag)

            ' The document is marked changed whenever the position was in range.
            m_bDirty = True
        End If

    End Sub

#End Region

#Region "Dropdown box"

    Private Sub DDB_InitTheme()
        ' The theme file path is given relative to whatever root LoadThemeFile applies.
        LoadThemeFile(RadThemeManager_Carousel, "\sceye4th_theme_Telerik_WinControls_UI_RadComboBox.xml")
    End Sub

    Private Sub DDB_Init()
        '### initializes the dropdownbox

        '---- dropdown box

    End Sub


    Private Sub DDB_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Next Step Button"
    Private Sub NSB_InitTheme()
        LoadThemeFile(RadThemeManager_Carousel, "\sceye4th_theme_Telerik_WinControls_UI_RadButton.xml")
    End Sub

    Private Sub NSB_Init()
        '### initializes the next step button
    End Sub


#End Region

#Region "Scan Request Timer"

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Enabling m_TimerScanRequest lets its Tick handler run on the timer's interval.
        m_TimerScanRequest.Enabled = True
    End Sub

#End Region

#Region "Print Button"


    Private Sub CB_PrintPage_Click(sender As Object, e As EventArgs)
        AS_PrintPages()
    End Sub

#End Region

#Region "Printing"
    ''' <summary>
    ''' Supplies one page per call to the print document. e.ImageIndex is 0-based and is offset by
    ''' PageOffset to find the carousel tag, which is the page's file path. Each page is drawn onto
    ''' a fixed-size white 24-bit canvas whose size depends on the page's horizontal DPI.
    ''' </summary>
    Private Sub ImagePrintDocument1_GetImage(sender As Object, e As PrintImageEventArgs) Handles ImagePrintDocument1.GetImage

        Dim strFilename As String
        strFilename = CarouselGetTag(e.ImageIndex + PageOffset)

        ' Zero margins let the canvas use the whole printable page.
        e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)

        ' scale image according to new settings
        ' load image to print
        Using tfsLoadImage = New AtalaFileStream(strFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Using atlLoadedImage As AtalaImage = New AtalaImage(tfsLoadImage, Nothing)

                '### scale image to dpi value
                '    A4 280dpi = 3346x4724 (normal landscape) 
                '    A4 200dpi = 2392x3376 (data landscape)
                '    A4 300dpi = 3589x5068 (data landscape)
                Dim dpiCurrentImageDPI As Dpi = atlLoadedImage.Resolution
                Dim sizeResampleSize As Size

                ' Only the X resolution decides the canvas size. Resolutions other than 100 or 200
                ' use the same size as 300.
                Select Case dpiCurrentImageDPI.X
                    Case 100
                        sizeResampleSize = New Size(920, 1232)
                    Case 200
                        sizeResampleSize = New Size(1840, 2456)
                    Case 300
                        sizeResampleSize = New Size(2920, 3896)
                    Case Else
                        sizeResampleSize = New Size(2920, 3896)
                End Select

                ' create the new image with the correct size
                Dim atlNewImage As AtalaImage
                atlNewImage = New AtalaImage(sizeResampleSize.Width, sizeResampleSize.Height, PixelFormat.Pixel24bppBgr)
                atlNewImage.FillRectangle(New Rectangle(0, 0, sizeResampleSize.Width, sizeResampleSize.Height), Color.White)
                ' Pages at least as wide as the canvas are scaled down and drawn at the top-left
                ' corner. Narrower pages are drawn unscaled and centered.
                If atlLoadedImage.Width >= sizeResampleSize.Width Then

                    '### resample image
                    ' calculate image scale factor
                    Dim dScaleFactor As Double
                    Try
                        ' The scale fits the page width into the canvas width less twice the
                        ' printer's hard X margin. For example, on a 2920-wide canvas with
                        ' HardMarginX 20, a 3000x3500 page gets (2920-40)/3000 = 0.96, which gives
                        ' 2880x3360.
                        dScaleFactor = (sizeResampleSize.Width - (e.PageSettings.HardMarginX * 2)) / atlLoadedImage.Width
                    Catch ex As Exception
                        dScaleFactor = 1
                    End Try

                    ' calculate new size based on scale factor
                    Dim sizeResampledSize As Size
                    sizeResampledSize = New Size(Math.Round(atlLoadedImage.Width * dScaleFactor), Math.Round(atlLoadedImage.Height * dScaleFactor))

                    ' resample image
                    Dim rCommand As New ResampleCommand(sizeResampledSize, ResampleMethod.BiLinear)
                    Dim atlResampledImage As AtalaImage
                    atlResampledImage = Nothing
                    ' 1-bit and 8-bit indexed pages are converted to 24-bit BGR first, so the
                    ' bilinear resample works on a full-colour copy.
                    If (atlLoadedImage.PixelFormat = PixelFormat.Pixel1bppIndexed Or atlLoadedImage.PixelFormat = PixelFormat.Pixel8bppIndexed) Then
                        atlResampledImage = rCommand.Apply(atlLoadedImage.GetChangedPixelFormat(PixelFormat.Pixel24bppBgr)).Image
                    Else
                        atlResampledImage = rCommand.Apply(atlLoadedImage).Image
                    End If

                    ' draw into target image
                    atlResampledImage.Draw(atlNewImage.GetGraphics, New Rectangle(0, 0, atlResampledImage.Width, atlResampledImage.Height))

                    ' cleanup
                    If Not atlResampledImage Is Nothing Then
                        atlResampledImage.Dispose()
                    End If
                    atlResampledImage = Nothing
                Else
                    ' just draw into target image
                    atlLoadedImage.Draw(atlNewImage.GetGraphics, New System.Drawing.Rectangle(Math.Round((sizeResampleSize.Width - atlLoadedImage.Width) / 2), Math.Round((sizeResampleSize.Height - atlLoadedImage.Height) / 2), atlLoadedImage.Width, atlLoadedImage.Height))

                End If

                ' The canvas is handed to the print document and is not disposed here.
                e.Image = atlNewImage

                ' cleanup
                sizeResampleSize = Nothing
            End Using

            ' HasMorePages becomes False once the 0-based index reaches the last page, which is
            ' the page count minus 1.
            If e.ImageIndex >= DC_GetPageCount() - 1 Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If

        End Using

    End Sub
#End Region

#Region "Helper functions"

    ''' <summary>
    ''' Maps iValue from the source range onto the target range. Reversed bounds are swapped,
    ''' zero-width ranges are widened by 1 to avoid division by zero, and both input and output are
    ''' clamped. For example, 2 in 0..10 mapped to 0..100 gives 20, or 80 with bReverseOutput.
    ''' </summary>
    Private Function LinearRescale(iValue As Integer, _
                        iSourceMin As Integer, _
                        iSourceMax As Integer, _
                        iTargetMin As Integer, _
                        iTargetMax As Integer, _
                                Optional bReverseOutput As Boolean = False) As Integer
        ' uses iValue in the Source range and scales it to the Target range
        Dim iTemp As Integer
        If iSourceMax < iSourceMin Then
            iTemp = iSourceMax
            iSourceMax = iSourceMin
            iSourceMin = iTemp
        End If

        If iTargetMax < iTargetMin Then
            iTemp = iTargetMax
            iTargetMax = iTargetMin
            iTargetMin = iTemp
        End If

        If iSourceMax = iSourceMin Then
            iSourceMax = iSourceMin + 1
        End If

        If iTargetMax = iTargetMin Then
            iTargetMax = iTargetMin + 1
        End If

        If iValue < iSourceMin Then iValue = iSourceMin
        If iValue > iSourceMax Then iValue = iSourceMax

        Dim iSourceDiff As Integer
        Dim iTargetDiff As Integer
        iSourceDiff = iSourceMax - iSourceMin
        iTargetDiff = iTargetMax - iTargetMin


        Dim dScaleFactor As Double
        dScaleFactor = iTargetDiff / iSourceDiff

        Dim iReturn As Integer
        ' Math.Round uses banker's rounding by default, so a result of exactly .5 goes to the even
        ' neighbour. For example, 2.5 becomes 2.
        iReturn = Math.Round((iValue - iSourceMin) * dScaleFactor + iTargetMin)
        If iReturn < iTargetMin Then iReturn = iTargetMin
        If iReturn > iTargetMax Then iReturn = iTargetMax

        If bReverseOutput Then
            ' Mirrors the result inside the target range, so iTargetMin and iTargetMax swap
            ' places.
            Return iTargetMin + iTargetMax - iReturn
        Else
            Return iReturn
        End If

    End Function

    ''' <summary>
    ''' Returns a new GUID in the standard hyphenated 36-character text form. The split routine uses
    ''' it to give temp page files unique names.
    ''' </summary>
    Private Function GenerateGUID() As String
        ' generates a guid and returns it as string

        Dim strReturn As String
        strReturn = ""

        Dim guidname As Guid
        guidname = Guid.NewGuid

        strReturn = guidname.ToString

        guidname = Nothing

        Return strReturn

    End Function

    Private Function GetExtension(ByVal strFilename As String) As String
        ' returns the extension of strFilename -> ".xxx"

        Dim strReturn As String
        strReturn = ""

        ' The last dot anywhere in the string is used, folders included. "scan.tif" gives ".tif",
        ' and a string with no dot gives "".
        If strFilename.Contains(".") Then
            Dim ipos As Integer
            ipos = strFilename.LastIndexOf(".")

            strReturn = strFilename.Substring(ipos)
        End If

        Return strReturn

    End Function

    ''' <summary>
    ''' Returns everything before the last backslash, without the trailing separator. For example,
    ''' "C:\x\a.tif" gives "C:\x". A string with no backslash, or one whose only backslash is the
    ''' first character, gives "".
    ''' </summary>
    Private Function GetFolderNameFromFullName(ByVal strFullName As String) As String
        ' extracts foldername from full path name

        Dim strReturn As String
        strReturn = ""
        ' Paths with "/" (as Mono's dialogs give them) are read as "\" paths.
        strFullName = strFullName.Replace("/", "\")

        If strFullName.Contains("\") Then
            Dim ipos As Integer
            ipos = strFullName.LastIndexOf("\")

            If ipos > 0 Then
                strReturn = strFullName.Substring(0, ipos)
            End If
        End If

        Return strReturn

    End Function

    ''' <summary>
    ''' Returns the text after the last backslash. A string with no backslash is returned unchanged.
    ''' A trailing backslash, or a name of only one character after it, returns Nothing.
    ''' </summary>
    Private Function GetFileNameFromFullName(ByVal strFullName As String) As String
        ' returns the filename from a full name

        Dim strReturn As String
        strReturn = Nothing

        Dim iPos As Integer

        iPos = -1
        strFullName = strFullName.Replace("/", "\")

        ' if path contains no '\' then its not a path but rather a filename
        If Not strFullName.Contains("\") Then
            Return strFullName
        End If

        Try
            If InStr(strFullName, "\") > 0 Then
                ' InStrRev gives a 1-based position, so Substring(iPos) starts just after the
                ' backslash. For example, in "C:\x\a.tif" the position is 5 and the result is
                ' "a.tif".
                iPos = InStrRev(strFullName, "\")
            End If

            If iPos > 0 And iPos + 1 < strFullName.Length Then
                strReturn = strFullName.Substring(iPos)
            End If
        Catch ex As Exception

        End Try

        Return strReturn
    End Function

    ''' <summary>
    ''' Returns the folder part with its trailing separator, such as "C:\x\" for "C:\x\a.tif". It
    ''' returns Nothing when there is no file name or no folder part. The slicing uses the original
    ''' string, so any "/" separators are kept in the result.
    ''' </summary>
    Private Function GetPathFromFullName(ByVal strFullName As String) As String
        ' extracts path from full path name

        Dim strFileName As String
        Dim iPos As Integer
        Dim strReturn As String

        iPos = -1
        strReturn = Nothing


        Try
            strFileName = GetFileNameFromFullName(strFullName)
            If Not strFileName Is Nothing Then
                If strFileName.Length > 0 And strFileName.Length < strFullName.Length Then
                    strReturn = strFullName.Substring(0, strFullName.Length - strFileName.Length)
                End If
            End If
        Catch ex As Exception

        End Try

        Return strReturn
    End Function

    ''' <summary>
    ''' Empties the temp folder and then its thumbs, source and target subfolders, stopping at the
    ''' first folder that fails. Subfolder names are appended directly to m_strTempPath, so these
    ''' paths point into it only when m_strTempPath ends with a separator.
    ''' </summary>
    Private Function CleanupFolders() As Boolean
        ' delete all files in the following folders:
        '  tempdir
        '  tempdir\thumbs
        '  tempdir\source
        '  tempdir\target

        Dim bReturn As Boolean
        bReturn = False

        ' cleanup tempdir
        If CleanupFolder(m_strTempPath) Then
            If CleanupFolder(m_strTempPath & "thumbs") Then
                If CleanupFolder(m_strTempPath & "source") Then
                    If CleanupFolder(m_strTempPath & "target") Then
                        bReturn = True
                    End If
                End If
            End If
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Deletes only the files at the top level of the folder; subfolders are left alone. Every file
    ''' is attempted even after a failure, each failure is reported, and the result is False if any
    ''' delete failed. An empty folder returns True. Directory.GetFiles throws, uncaught here, when
    ''' the folder does not exist.
    ''' </summary>
    Private Function CleanupFolder(ByVal strFolderPath As String) As Boolean
        ' delete all files in folder

        Dim bReturn As Boolean
        bReturn = False

        If Directory.GetFiles(strFolderPath).GetLength(0) > 0 Then
            Dim astrFilenames() As String
            astrFilenames = Directory.GetFiles(strFolderPath)
            Dim bOK As Boolean
            bOK = True

            Dim strFilename As String
            For Each strFilename In astrFilenames
                Try
                    File.Delete(strFilename)
                Catch ex As Exception
                    bOK = False
                    RaiseEvent Messages(0, "Can't delete file: " & ex.Message)
                End Try
            Next

            If bOK Then
                bReturn = True
            End If
        Else
            bReturn = True
        End If


        Return bReturn

    End Function

#End Region

#Region "Image Functions"
    ''' <summary>
    ''' Splits the TIFF into temp page files through AS_SplitTiffFile, then writes a thumbnail for
    ''' every name in aListOfFilenames. That includes names that were already in the list when
    ''' bClearFilenameList is False.
    ''' </summary>
    Private Function AS_OpenTiffFile(strFilename As String, bClearFilenameList As Boolean, iInsertPos As Integer, ByRef aListOfFilenames As List(Of String)) As Boolean
        ' opens tiff file from strFilename and splits into temp files
        ' aListOfFilenames contains the list of temp files

        Dim bReturn As Boolean
        bReturn = False

        ' split multiimage file
        If IO.File.Exists(strFilename) Then
            If AS_SplitTiffFile(strFilename, bClearFilenameList, iInsertPos, aListOfFilenames) >= 0 Then
                ' extract thumbnails from individual files
                Dim dProgressStep As Double

                ' Progress moves in equal steps per file. With 4 files the step is 25, so the bar
                ' shows 25, 50, 75 and 100.
                dProgressStep = 100 / aListOfFilenames.Count

                Dim iProgress As Integer
                iProgress = 1

                ' iterate through files
                Dim strFiles As String
                For Each strFiles In aListOfFilenames
                    PB_SetText(GetLanguage("MPV_OpenTiffProgress_Text", "generate thumbnail"))
                    PB_SetProgress(Math.Round(iProgress * dProgressStep))
                    ' DoEvents lets the progress bar repaint during the loop, which runs on the UI
                    ' thread.
                    Application.DoEvents()
                    iProgress = iProgress + 1

                    AS_ExtractThumbnail(m_strTempPath & "\" & strFiles)

                Next

                bReturn = True
            End If
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Deletes any existing target file and then merges the carousel pages into it. If the old file
    ''' cannot be deleted, no merge is attempted and the method returns False.
    ''' </summary>
    Private Function AS_SaveTiffFile(strFilename As String) As Boolean
        ' combines all images associated with the buttons in the list to a multiple page tiff

        Dim bReturn As Boolean
        bReturn = False

        ' step 1:
        '   delete strFilename file
        Dim bFileDeleted As Boolean
        bFileDeleted = False


        If IO.File.Exists(strFilename) Then
            Try
                IO.File.Delete(strFilename)
                bFileDeleted = True
            Catch ex As Exception
                RaiseEvent Messages(0, "Can't delete tiff file: " & ex.Message)
            End Try
        Else
            bFileDeleted = True
        End If

        If bFileDeleted Then
            ' step 2: 
            '   merge 
            If AS_MergeTiffFiles(strFilename) = True Then
                bReturn = True
            End If
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Writes each page of TiffFilename to its own "page_&lt;guid&gt;.tif" in m_strTempPath and
    ''' adds those names to aListOfFilenames. Names are appended when iInsertPos is -1, otherwise
    ''' inserted from iInsertPos on. Returns 0 if at least one page was written, otherwise -1.
    ''' </summary>
    Private Function AS_SplitTiffFile(TiffFilename As String, bClearFilenameList As Boolean, iInsertPos As Integer, ByRef aListOfFilenames As List(Of String)) As Integer
        ' split up tiff into components and put into list
        ' returns -1 if failed

        Dim iReturn As Integer
        iReturn = -1

        If bClearFilenameList Then
            aListOfFilenames.Clear()
        End If

        Dim tifInput As New TiffFile
        Dim tifOutput As New TiffFile

        Dim fileStreamTiff As System.IO.Stream

        fileStreamTiff = Nothing

        Dim iRetries As Integer

        iRetries = 0

        ' Up to 10 attempts are made to open the file, waiting 20, 40, 60 ms and so on between
        ' them. A successful open sets iRetries to 20, which is the value checked below to decide
        ' whether to split.
        While iRetries < 10
            Try
                fileStreamTiff = New FileStream(TiffFilename, FileMode.Open, FileAccess.Read)
                iRetries = 20
            Catch ex As Exception
                iRetries += 1
                System.Threading.Thread.Sleep(iRetries * 20)
            End Try
        End While

        ' count pages
        Dim iPageCount As Integer
        iPageCount = 0

        Dim iCounter As Integer
        iCounter = 0

        ' Pages are counted by reading successive indexes until Read throws. If the file never
        ' opened, the first Read fails and the count stays 0.
        Do
            Try
                tifInput.Read(fileStreamTiff, iCounter)
                iCounter = iCounter + 1
                iPageCount = iPageCount + 1
            Catch ex As Exception
                Exit Do
            End Try
        Loop

        If Not fileStreamTiff Is Nothing Then
            ' The counting reads moved the stream, so it is rewound before the split pass.
            fileStreamTiff.Seek(0, SeekOrigin.Begin)
        End If

        PB_Init()

        PB_SetText("opening file")
        PB_SetProgress(0)
        If iRetries = 20 Then
            iCounter = 0

            Try

                For iTiffPages As Integer = 1 To iPageCount
                    tifInput.Read(fileStreamTiff, iCounter)
                    For Each idirThis As TiffDirectory In tifInput.Images
                        tifOutput.Images.Add(idirThis)

                        ' filename
                        Dim strTempFileName As String
                        strTempFileName = "page_" & GenerateGUID() & ".tif"
                        ' A new GUID is drawn until the name is free in the temp folder.
                        Do Until Not IO.File.Exists(m_strTempPath & "\" & strTempFileName)
                            strTempFileName = "page_" & GenerateGUID() & ".tif"
                        Loop


                        Using streamTarget As New FileStream(m_strTempPath & "\" & strTempFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                            ' add new file name to final list
                            If iInsertPos = -1 Then
                                aListOfFilenames.Add(strTempFileName)
                            Else
                                aListOfFilenames.Insert(iInsertPos, strTempFileName)
                                ' Each inserted page moves the insert point forward, so the split
                                ' pages keep their original order in the list.
                                iInsertPos = iInsertPos + 1
                            End If

                            ' save single page to tiff file
                            tifOutput.Save(streamTarget)
                            streamTarget.Flush()

                            streamTarget.Close()
                        End Using

                        iCounter = iCounter + 1

                        PB_SetProgress(Math.Round((iTiffPages * 100) / iPageCount))

                        ' A fresh TiffFile per page makes each output file hold exactly one
                        ' directory.
                        tifOutput = Nothing
                        tifOutput = New TiffFile
                    Next
                Next

            Catch ex As CodecException

            Finally
                tifOutput = Nothing
                If Not fileStreamTiff Is Nothing Then
                    fileStreamTiff.Close()
                End If
                tifInput = Nothing
            End Try

            PB_SetProgress(100)

            ' A CodecException ends the split early, but pages already written still count as a
            ' success.
            If iCounter > 0 Then
                iReturn = 0
            Else
                iReturn = -1
            End If
        Else
            iReturn = -1
        End If


        Return iReturn

    End Function

    ''' <summary>
    ''' Writes a thumbnail for the page file into the thumbs subfolder under the same file name. It
    ''' uses the thumbnail embedded in the file when that can be decoded, and otherwise resamples
    ''' the full page.
    ''' </summary>
    Private Sub AS_ExtractThumbnail(filename As String)
        Dim atlThumbImage As AtalaImage

        atlThumbImage = Nothing

        Dim bGotThumbImage As Boolean
        bGotThumbImage = AS_GetThumbImageFromTiffFile(filename, atlThumbImage)

        ' generate thumbnail name
        Dim strThumbFilename As String
        strThumbFilename = m_strTempPath & "\thumbs\" & GetFileNameFromFullName(filename)

        ' save image if it exists
        If bGotThumbImage Then

            Dim encoder As New TiffEncoder
            Try
                atlThumbImage.Save(strThumbFilename, encoder, Nothing)
            Catch ex As Exception

            End Try
        Else
            ' make new thumb
            GetThumbFromOriginalFile(filename, strThumbFilename)
        End If

    End Sub

    ''' <summary>
    ''' Loads frame 0 of the page and resamples it so its longer side is 460 pixels. For example,
    ''' 2480x3508 becomes 325x460. The result is saved as TIFF, and any error is reported through
    ''' Messages.
    ''' </summary>
    Private Sub GetThumbFromOriginalFile(strFilename As String, strThumbFilename As String)
        Try

            ' no thumb exists, generate one using filename as a starting source
            Dim atlLoadedImage As AtalaImage = Nothing

            Using fstreamImageFile As New FileStream(strFilename, FileMode.Open, FileAccess.Read, FileShare.Read)
                atlLoadedImage = New AtalaImage(fstreamImageFile, 0, Nothing)
            End Using

            If Not atlLoadedImage Is Nothing Then
                ' thumb based on the larger side

                Dim dScaleFactor As Double
                dScaleFactor = atlLoadedImage.Size.Height
                If atlLoadedImage.Size.Width > dScaleFactor Then dScaleFactor = atlLoadedImage.Size.Width

                ' scale thumbs
                Dim iWidth, iHeight As Integer

                iWidth = Math.Round(460 * atlLoadedImage.Size.Width / dScaleFactor)
                iHeight = Math.Round(460 * atlLoadedImage.Size.Height / dScaleFactor)

                ' make thumb using resample
                Dim rcCommand As New ResampleCommand(New Rectangle(0, 0, _
                                                                   atlLoadedImage.Size.Width, _
                                                                   atlLoadedImage.Size.Height), _
                                                     New Size(iWidth, iHeight), ResampleMethod.Default)

                Using FStream As New System.IO.FileStream(strThumbFilename, FileMode.Create, FileAccess.Write)
                    Using atlTempImage As AtalaImage = rcCommand.Apply(atlLoadedImage).Image
                        atlTempImage.Save(FStream, New TiffEncoder, Nothing)
                    End Using
                End Using

            End If

        Catch ex As Exception
            RaiseEvent Messages(0, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the first directory of the file and tries to decode the data of its first tag as an
    ''' image. Returns True and sets ThumbImage if that works; otherwise it reports the error and
    ''' returns False. An exception from the initial Read is not caught here.
    ''' </summary>
    Private Function AS_GetThumbImageFromTiffFile(Filename As String, ByRef ThumbImage As Atalasoft.Imaging.AtalaImage) As Boolean
        ' parses the tiff file for thumbnail information

        Dim bReturn As Boolean
        bReturn = False

        Dim InputTiffFile As New TiffFile()
        Using fstreamTiff As New FileStream(Filename, FileMode.Open, _
                                       FileAccess.Read, FileShare.Read)

            InputTiffFile.Read(fstreamTiff, 0)
            Try

                Dim tagThumb As TiffTag = InputTiffFile.Images(0).Tags(0)
                ' Clone makes a copy that does not depend on the file stream, which closes when
                ' this function returns.
                ThumbImage = Atalasoft.Imaging.AtalaImage.FromByteArray(tagThumb.Data, Nothing).Clone ' need to use clone to make sure FS access is over here in the function

                bReturn = True
            Catch ex As Exception
                RaiseEvent Messages(0, "can't extract thumb image from tiff file: " & ex.Message)
            Finally
                fstreamTiff.Close()
            End Try
        End Using

        InputTiffFile = Nothing

        Return bReturn

    End Function


    ''' <summary>
    ''' Merges the carousel's page files, in display order, into strOutputFilename. Returns -1 when
    ''' every page was read and saved, and 0 otherwise, because a Boolean True converts to -1.
    ''' </summary>
    Private Function AS_MergeTiffFiles(strOutputFilename As String) As Integer
        ' merges a list of tiffs into one tiff, saving it to strOutputFilename
        '   acimCopy      list of tiff files
        ' returns 0 if failed

        Dim tfImage As New TiffFile
        Dim tfPage As New TiffFile

        Dim bReturn As Boolean
        bReturn = False

        ' add files in sort order

        Dim acimCopy As New Microsoft.VisualBasic.Collection

        ' build list from sorted elements first
        Dim iPageCounter As Integer

        ' Carousel indexes here start at 0 with no PageOffset. Items tagged "Dummy" are left out
        ' of the merge.
        For iPageCounter = 0 To MyRadCarousel.Items.Count - 1
            Try
                If Not CarouselGetTag(iPageCounter).Equals("Dummy") Then
                    acimCopy.Add(CarouselGetTag(iPageCounter))
                End If
            Catch ex As Exception
                RaiseEvent Messages(0, "Filename collision: " & ex.Message)
            End Try

        Next

        Dim strkey As String

        Dim streamsIn(10) As Stream

        ' The Collection is 1-based, so the array holds Count+1 slots and slot 0 stays Nothing.
        ' The close loop below skips slots that are Nothing.
        ReDim streamsIn(acimCopy.Count)

        Dim firstpage As Boolean
        firstpage = True
        Dim bPageMissing As Boolean = False

        Dim iCounter As Integer

        For iCounter = 1 To acimCopy.Count
            strkey = acimCopy.Item(iCounter)
            ' The input streams are kept open until the merged file has been saved, and are closed
            ' only after that.
            streamsIn(iCounter) = New FileStream(strkey, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The first file is read whole into tfImage. Later files add only their first
            ' directory; a later file that fails to read is reported, and the merge then fails.
            If firstpage Then
                ' An exception while reading the first file is not caught here and leaves this
                ' function.
                tfImage.Read(streamsIn(iCounter))
                firstpage = False
            Else
                Try
                    tfPage.Read(streamsIn(iCounter))
                    tfImage.Images.Add(tfPage.Images(0))
                    tfPage = Nothing
                    tfPage = New TiffFile
                Catch ex As Exception
                    RaiseEvent Messages(0, "Can't read tiff file: " & ex.Message)
                    bPageMissing = True
                End Try
            End If

            ' collect garbage every 10th round
            If iCounter Mod 10 = 0 Then
                ' A forced collection every tenth file limits memory use while many pages are
                ' held.
                System.GC.Collect()
            End If

        Next

        ' now save all pages
        Try
            Dim fstreamOutput As Stream = New FileStream(strOutputFilename, FileMode.Create)
            tfImage.Save(fstreamOutput)
            fstreamOutput.Flush()
            fstreamOutput.Close()
            fstreamOutput.Dispose()

            ' close all images
            For iCounter = streamsIn.GetLowerBound(0) To streamsIn.GetUpperBound(0)
                If Not streamsIn(iCounter) Is Nothing Then
                    streamsIn(iCounter).Close()
                End If
                If Not streamsIn(iCounter) Is Nothing Then
                    streamsIn(iCounter).Dispose()
                End If
                If Not streamsIn(iCounter) Is Nothing Then
                    streamsIn(iCounter) = Nothing
                End If
            Next
            tfImage = Nothing
            tfPage = Nothing
            fstreamOutput = Nothing
            System.GC.Collect()

            ' A page that failed to read makes the result False even though the remaining pages
            ' were saved.
            bReturn = Not bPageMissing
        Catch ex As Exception
            ' failed
        End Try

        Return CType(bReturn, Integer)

    End Function

    ''' <summary>
    ''' Rotates the page file in place. The rotated image is written beside it as the name plus
    ''' "rotated.tiff", the original is deleted, the new file is renamed to the original name, and
    ''' the thumbnail is rebuilt. Exceptions are not caught, so the method returns True only when
    ''' every step succeeds.
    ''' </summary>
    Private Function AS_RotateFile(strfilename As String, dRotationAngle As Double) As Boolean
        ' rotates the image file
        Dim bReturn As Boolean
        bReturn = False

        ' load image to be rotated
        Dim atlImage As AtalaImage = Nothing
        Dim atlRotatedImage As AtalaImage = Nothing

        ' FileShare.None keeps other readers out while the page is loaded and rotated.
        Using fstreamImage As New FileStream(strfilename, FileMode.Open, FileAccess.Read, FileShare.None)
            atlImage = New AtalaImage(fstreamImage)

            ' Bilinear interpolation is used, and corners uncovered by the rotation are filled
            ' with white.
            Dim rcCommand As New RotateCommand(dRotationAngle, InterpolationMode.BiLinear, Color.White)
            atlRotatedImage = rcCommand.Apply(atlImage).Image

            AS_SavePageToTiffFile(atlRotatedImage, strfilename & "rotated.tiff")

            atlImage.Dispose()
            atlImage = Nothing

            atlRotatedImage.Dispose()
            atlRotatedImage = Nothing
        End Using

        ' The delete and rename come after the Using block, because the original file cannot be
        ' removed while its stream is still open.
        File.Delete(strfilename)
        File.Move(strfilename & "rotated.tiff", strfilename)

        ' The thumbnail is rebuilt from the rotated file so the carousel shows the new
        ' orientation.
        AS_ExtractThumbnail(strfilename)

        bReturn = True

        Return bReturn
    End Function

#End Region
End Class
