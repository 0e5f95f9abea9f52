' Loads a TIFF into a temporary working folder as one file per page shown in a carousel, and
' writes the pages back out as a TIFF, a numbered JPG series or an OCR PDF. Files are staged under
' m_strTempPath in the source, target and thumbs subfolders. LoadFile, AddPage and AddPreview set
' up a default temp folder when none is set and call DC_Init before touching pages. m_bDirty marks
' unsaved changes: loading and saving clear it, and adding a page or preview sets it. The exports
' read the pages back by index through DC_GetPageFilename, or through the carousel tags.
#Region "   Imports "

Imports System.Windows.Forms
Imports Atalasoft.Imaging
Imports Atalasoft.imaging.codec
Imports Atalasoft.Imaging.Codec.Pdf
Imports System.IO
Imports VelmeVia.clsPageReorderInfo
Imports System.Threading
#End Region

Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

#Region "   Public Events "
#End Region

#Region "   Timers for event handling "
    Private WithEvents m_tmrZoom As System.Windows.Forms.Timer
#End Region

    '*************************************************************************************************
    '   Datacontroller interface

    Public Function LoadFile(ByVal strFilename As String) As Boolean
        ' The function name serves as the result, so every early failure path returns False.
        LoadFile = False
        ' A path that is empty or only whitespace counts as unset, and the default folder is set
        ' up before any working path is built from it.
        If m_strTempPath.Trim.Length = 0 Then InitDefaultTempFolder()
        ' The controller is initialised before ClearAll empties the current document, so the new
        ' file never mixes with old pages.
        DC_Init()
        ClearAll()

        MyRadCarousel.VisibleItemCount = 7

        Dim strTiffFilename_Source As String = ""
        If File.Exists(strFilename) Then
            Cursor = Cursors.WaitCursor
            Dim bResult As Boolean = False

            Try
                ' The caller's file is never opened directly. Only this working copy under source\
                ' is read.
                strTiffFilename_Source = m_strTempPath & "source\file.tiff"
                ' File.Copy without overwrite throws if source\file.tiff already exists. The
                ' exception is reported, and the load ends with False.
                File.Copy(strFilename, strTiffFilename_Source)
                bResult = True
            Catch ex As Exception
                RaiseEvent Messages(0, "Can't copy file to temp folder: " & ex.Message)
            End Try
            If bResult Then
                '   Open tiff file
                Try
                    Dim strSourceFilenames As New List(Of String)
                    ' AS_OpenTiffFile fills strSourceFilenames with the page file names that
                    ' DC_LoadPages then puts into the carousel. If it returns False, nothing is
                    ' loaded and the result stays False.
                    If AS_OpenTiffFile(strTiffFilename_Source, True, -1, strSourceFilenames) Then

                        '   Create thumbs
                        Dim strWorkingPath As String = m_strTempPath
                        Dim strThumbPath As String = m_strTempPath & "thumbs\"
                        Dim dblProgressFactor As Double = 100 / strSourceFilenames.Count
                        DC_LoadPages(strSourceFilenames)

                        ResetZoomValue()
                        SetAllPagesVisible()
                        ' A freshly loaded document counts as unchanged. The first page is
                        ' selected and given focus.
                        m_bDirty = False
                        LoadFile = True
                        DC_SelectItem(0)
                        DC_SetFocusCurrentElement()
                    End If
                Catch ex As Exception
                    RaiseEvent Messages(0, "Can't copy file to temp folder: " & ex.Message)
                End Try
            End If
        Else
            RaiseEvent Messages(0, "File not found: " & strFilename)
        End If
        ' m_strLoadedFilename records the source only after a successful load. Any failure clears
        ' it.
        If LoadFile Then
            m_strLoadedFilename = strFilename
        Else
            m_strLoadedFilename = ""
        End If
        Cursor = Cursors.Default
        ' The zoom is reset on every path, including failed loads.
        ResetZoomValue()
    End Function
    ''' <summary>
    ''' Saving stages the pages as target\file.tiff and then copies that file to strFilename. The
    ''' staged file is deleted only after the copy succeeds.
    ''' </summary>
    Public Function SaveFile(ByVal strFilename As String) As Boolean
        'Called by initiator
        If DC_GetPageCount() = 0 Then
            ' A document without pages is refused with a message box and no file is written.
            MsgBox(GetLanguage("MPV_NoSaveEmptyDoc_Text", "Can't save empty document."), MsgBoxStyle.Exclamation)
            Return False
        End If
        SaveFile = False
        Dim bSuccessful As Boolean = False

        Dim strTiffFilename_Target As String = m_strTempPath & "target\file.tiff"
        ' Any earlier staged file is removed first, so AS_SaveTiffFile writes a fresh file. If it
        ' can't be removed, the save stops with False.
        If File.Exists(strTiffFilename_Target) Then
            Try
                File.Delete(strTiffFilename_Target)
                bSuccessful = True
            Catch ex As Exception
                RaiseEvent Messages(0, "Can't delete tiff file: " & ex.Message)
            End Try
        Else
            bSuccessful = True
        End If
        If bSuccessful Then
            bSuccessful = False
            If AS_SaveTiffFile(strTiffFilename_Target) Then
                bSuccessful = True
            End If
            If bSuccessful Then
                bSuccessful = False
                Try
                    ' File.Copy overwrites an existing destination. If the copy can't start,
                    ' the earlier destination file is kept.
                    File.Copy(strTiffFilename_Target, strFilename, True)
                    bSuccessful = True
                Catch ex As Exception
                    RaiseEvent Messages(0, "Can't copy tiff file: " & ex.Message)
                End Try
                If bSuccessful Then
                    Try
                        ' The dirty flag and the True result are set before this delete. If the
                        ' temp file can't be removed, only a message is raised.
                        m_bDirty = False
                        SaveFile = True
                        File.Delete(strTiffFilename_Target)
                    Catch ex As Exception
                        RaiseEvent Messages(0, "Can't delete tiff file: " & ex.Message)
                    End Try
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Only an append (iPagePosition = -1) loads the new page into the carousel and returns True.
    ''' For any other position, no page is loaded here and the result stays False.
    ''' </summary>
    Public Function AddPage(ByVal strPageFilename As String, Optional ByVal iPagePosition As Integer = -1) As Boolean
        AddPage = False
        If m_strTempPath.Trim.Length = 0 Then InitDefaultTempFolder()
        DC_Init()

        Dim strThumbPath As String = m_strTempPath & "\thumbs\"

        If File.Exists(strPageFilename) Then
            ' An empty document gets its dummy buttons before the first real page is added.
            If DC_GetPageCount() = 0 Then
                DC_LoadDummyButtons()
            End If

            Dim strTiffFilename As New List(Of String)
            If AS_OpenTiffFile(strPageFilename, False, iPagePosition, strTiffFilename) Then
                If iPagePosition = -1 Then

                    ' The last name in the list is the new page. It goes in at index
                    ' DC_GetPageCount, the end, and its thumbnail has the same name under thumbs.
                    DC_LoadPage(DC_GetPageCount, m_strTempPath & strTiffFilename(strTiffFilename.Count - 1), strThumbPath & strTiffFilename(strTiffFilename.Count - 1))

                    SetAllPagesVisible()

                    ' The new page is found again by its tag, which is its full path in the temp
                    ' folder.
                    DC_SelectItemByTag(m_strTempPath & strTiffFilename(strTiffFilename.Count - 1))
                    m_bDirty = True
                    AddPage = True
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the path of the new page file, or "" when the image is missing or can't be added.
    ''' </summary>
    Public Function AddPreview(ByVal strImageFilename As String, Optional ByVal iPagePosition As Integer = -1) As String
        'Called by Initiator

        Dim strTargetPreviewFile As String = ""

        If m_strTempPath.Trim.Length = 0 Then InitDefaultTempFolder()
        DC_Init()

        '   Copy to temp folder
        Dim strThumbPath As String = m_strTempPath & "\thumbs\"
        ' A GUID in the name keeps each preview's page and thumbnail file unique within the temp
        ' folder.
        Dim strTempPreviewFile As String = m_strTempPath & "\page_" & GenerateGUID() & ".tif"
        Dim strTempThumbFile As String = strThumbPath & GetFileNameFromFullName(strTempPreviewFile)

        If File.Exists(strImageFilename) Then
            DebugOutput_Carousel("AddPreview 1")


            ' With fewer than six carousel items, dummy buttons are loaded first.
            If MyRadCarousel.Items.Count < 6 Then DC_LoadDummyButtons()

            '   Copy file, rotate if necessary

            DebugOutput_Carousel("AddPreview 2")
            Dim bCopySuccessful As Boolean = False

            Dim iCopyCount As Integer = 0
            ' Opening and resampling are tried up to 10 times with a 100 ms pause after each
            ' failure, so a failing image is given up after about one second.
            Do While bCopySuccessful = False And iCopyCount < 10
                Try
                    Using image As Atalasoft.Imaging.AtalaImage = New Atalasoft.Imaging.AtalaImage(strImageFilename)
                        ' The image is resampled bilinearly with a size of 460 and saved as a
                        ' JPEG-compressed TIFF thumbnail.
                        Dim rcWorkingCommand As New Atalasoft.Imaging.ImageProcessing.ResampleCommand(460, Atalasoft.Imaging.ImageProcessing.ResampleMethod.BiLinear)

                        Dim encoder As New Atalasoft.Imaging.Codec.TiffEncoder(TiffCompression.JpegCompression)

                        Using resampled As AtalaImage = rcWorkingCommand.Apply(image).Image
                            resampled.Save(strTempThumbFile, encoder, Nothing)
                        End Using

                        encoder = Nothing
                        bCopySuccessful = True
                    End Using
                Catch ex As Exception
                    Threading.Thread.Sleep(100)
                End Try
                iCopyCount += 1
            Loop

            ' The thumbnail's existence shows that one attempt succeeded. The page file is then a
            ' copy of that same resampled image.
            If File.Exists(strTempThumbFile) Then
                '   Copy preview to image folder. Must be tiff-file
                Try
                    If Not File.Exists(strTempPreviewFile) Then File.Copy(strTempThumbFile, strTempPreviewFile)
                    strTargetPreviewFile = strTempPreviewFile
                    DC_LoadPage(DC_GetPageCount, strTempPreviewFile, strTempThumbFile)


                    SetAllPagesVisible()


                    UpdateLabelsAndTrackbar()
                    ' The last item, which is the preview just appended, becomes the current
                    ' selection.
                    DC_SelectLastItem()


                    m_bDirty = True


                Catch ex As Exception
                    ' Any failure while loading the page makes the function return "".
                    strTargetPreviewFile = ""
                    RaiseEvent Messages(0, "Can't add preview: " & ex.Message)
                End Try
            End If
        End If
        DebugOutput_Carousel("AddPreview 3")
        Return strTargetPreviewFile

    End Function
    Public Function ExportToJPG(ByVal strJPGFilename As String) As Boolean
        'Called by initiator

        ExportToJPG = False
        Dim bSuccessful As Boolean = False
        '   Prepare source and target files
        Dim strTiffFilename_Source As String = m_strTempPath & "\target\JPGSourceFile.tiff"
        ' The "*" is a placeholder: it is removed for a single page, or replaced by a page number
        ' such as " [003]".
        Dim strTiffFilename_Target As String = m_strTempPath & "\target\JPGFile*.jpg"
        If PrepareExportOfFile(strTiffFilename_Source, strTiffFilename_Target) Then
            bSuccessful = True
        End If
        If bSuccessful Then
            bSuccessful = False
            ' JPEG quality is m_SaveCompression times ten, so a setting of 8 gives quality 80.
            Dim jpgEncoder As New Atalasoft.Imaging.Codec.JpegEncoder(CInt(m_SaveCompression) * 10)
            jpgEncoder.DctMode = Atalasoft.Imaging.Codec.JpegDctMode.High
            If DC_GetPageCount() = 1 Then
                ' For a single page, the "*" is removed and the output is target\JPGFile.jpg.
                strTiffFilename_Target = strTiffFilename_Target.Replace("*", "")

                Try
                    Using ai As AtalaImage = New AtalaImage(DC_GetPageFilename(0))
                        ai.Save(strTiffFilename_Target, jpgEncoder, Nothing)
                    End Using
                    bSuccessful = True
                Catch ex As Exception
                    RaiseEvent Messages(0, "can't create jpg file: " & ex.Message)
                End Try
            Else
                '   Export to JPG-file series
                Dim iPageNumber As Integer = 1
                Try
                    For i As Integer = 0 To DC_GetPageCount() - 1
                        Dim sourceFilename As String = DC_GetPageFilename(i)
                        Using ai As AtalaImage = New AtalaImage(sourceFilename)
                            ' Page numbers start at 1 and use three digits. For example, the third
                            ' page becomes "JPGFile [003].jpg".
                            ai.Save(strTiffFilename_Target.Replace("*", String.Format(" [{0:000}]", iPageNumber)), jpgEncoder, Nothing)
                            iPageNumber += 1
                        End Using
                    Next
                    bSuccessful = True
                Catch ex As Exception
                    RaiseEvent Messages(0, "can't create jpg file: " & ex.Message)
                End Try
            End If
        End If
        If bSuccessful Then

            bSuccessful = False

            If DC_GetPageCount() = 1 Then
                Try
                    ' An existing strJPGFilename is overwritten, as the PDF export does.
                    File.Copy(strTiffFilename_Target, strJPGFilename, True)
                    bSuccessful = True
                Catch ex As Exception
                    RaiseEvent Messages(0, "can't copy file: " & ex.Message)
                End Try
            Else
                '   Must copy multipage file
                Dim strFileNameBase As String = GetFileNameFromFullName(strJPGFilename)
                ' The extension is cut off only when strJPGFilename contains a dot.
                If strFileNameBase.LastIndexOf(".") >= 0 Then strFileNameBase = strFileNameBase.Substring(0, strFileNameBase.LastIndexOf("."))
                Dim iPage As Integer = 1
                Try
                    ' Numbering follows the sorted names ("JPGFile [001].jpg", ...), so the pages
                    ' keep their order on any file system; it counts every .jpg in the folder.
                    For Each Filename As String In Directory.GetFiles(GetFolderNameFromFullName(strTiffFilename_Target), "*.jpg").OrderBy(Function(f) f, StringComparer.Ordinal)
                        Dim strSourceFile As String = Filename
                        ' The copies take the caller's folder and base name. For example,
                        ' "C:\out\scan.jpg" yields "C:\out\scan [001].jpg", "C:\out\scan
                        ' [002].jpg" and so on.
                        Dim strTargetFilename As String = GetFolderNameFromFullName(strJPGFilename) & "\" & strFileNameBase
                        ' A failed copy of a single file ends the export with a message.
                        File.Copy(strSourceFile, strTargetFilename & String.Format(" [{0:000}].jpg", iPage))
                        iPage += 1
                    Next
                    bSuccessful = True
                Catch ex As Exception
                    RaiseEvent Messages(0, "can't copy file: " & ex.Message)
                End Try
            End If
        End If
        ' True only when both the JPG creation step and the copy step succeed.
        If bSuccessful Then ExportToJPG = True
    End Function
    ''' <summary>
    ''' Messages are pumped before and after the progress update so the bar repaints during the OCR
    ''' run. For example, page 3 of 12 shows 25 percent.
    ''' </summary>
    Private Sub PDFPlusProgress(ByVal iCurrent As Integer, ByVal iMax As Integer)
        Application.DoEvents()
        PB_SetProgress(CInt(iCurrent / iMax * 100))
        Application.DoEvents()
    End Sub
    Public Function ExportToPDFPlus(ByVal strPDFFilename As String) As Boolean

        ExportToPDFPlus = False
        Dim pdfPlus As New clsOCR
        AddHandler pdfPlus.Progress, AddressOf PDFPlusProgress

        Dim bSuccessful As Boolean = False

        ' The empty PDF is created at the target path with the OCR language before any pages are
        ' collected.
        pdfPlus.CreateEmptyPDF(strPDFFilename, m_strOCRLanguage)

        Dim pageFileList As New List(Of String)

        If (DC_GetPageCount() > 0) Then
            ' Only carousel items whose tag isn't "Dummy" are exported, in carousel order. When
            ' the page count is zero, the list stays empty.
            For i As Integer = 0 To MyRadCarousel.Items.Count - 1
                Try
                    ' A failure reading one item's tag is reported, and that item is left out of
                    ' the list.
                    If Not CarouselGetTag(i).Equals("Dummy") Then pageFileList.Add(CarouselGetTag(i))
                Catch ex As Exception
                    RaiseEvent Messages(0, "Filename collision: " & ex.Message)
                End Try
            Next
        End If

        Cursor = Cursors.WaitCursor
        PB_SetText(GetLanguage("MPV_ExportToPDFPlus_Progress_Text", "Exporting PDFPlus"))

        ' The PDF counts as written only when both adding the pages and committing succeed.
        If pdfPlus.AddPages(pageFileList) Then
            If pdfPlus.CommitPDF() Then bSuccessful = True
        End If

        ' The progress bar is set to 100 whether or not the export succeeded.
        PB_SetProgress(100)

        pdfPlus = Nothing
        Cursor = Cursors.Default
        If bSuccessful Then ExportToPDFPlus = True
    End Function

End Class
