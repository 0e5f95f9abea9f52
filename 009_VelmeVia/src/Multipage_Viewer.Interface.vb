' Partial class code for a multipage image viewer control that shows pages as buttons in a Telerik
' carousel and edits them in an Atalasoft workspace viewer. DC_GetPageCount subtracts PageOffset *
' 2 reserved carousel items from the item count, and most commands check that count first and do
' nothing on an empty document. Commands branch on m_bViewerMode: in carousel mode they work on
' the image file named by the current carousel tag, in viewer mode on WorkspaceViewer1. PDF export
' runs PrepareExportOfFile, which clears temp files and writes every page to a TIFF, before it
' encodes the PDF and copies it to the target. UI texts come from m_strDictLanguage through
' GetLanguage, and failures in export and clipboard steps are reported through the Messages event.
#Region " Imports "

Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Codec.Pdf
Imports Atalasoft.Imaging.Drawing
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Drawing
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.WinControls

Imports Telerik.WinControls
Imports Telerik.WinControls.Commands
Imports Telerik.WinControls.Styles
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.CommandBars
Imports Telerik.WinControls.Paint

#End Region

Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Writes all pages to a PDF at strPDFFilename and returns True only if preparing the TIFF,
    ''' encoding and copying all succeed. The PDF is first built under fixed names in
    ''' m_strTempPath\target and then copied over any existing target file, so a failed encode never
    ''' touches strPDFFilename.
    ''' </summary>
    Public Function ExportToPDF(strPDFFilename As String) As Boolean
        ExportToPDF = False

        Dim bRes As Boolean = False

        Dim strTargetFilename As String = ""

        Dim strTmpFilename As String = m_strTempPath & "\target\" & "PDFSourceFile.tiff"
        strTargetFilename = m_strTempPath & "\target\" & "PDFFile.pdf"

        ' prepare folder
        If PrepareExportOfFile(strTmpFilename, strTargetFilename) = True Then bRes = True

        If bRes = True Then
            bRes = False

            Dim pdfImages As New Pdf.PdfImageCollection
            ' The source is the TIFF that PrepareExportOfFile has just written from the current
            ' pages, with JPEG compression inside the PDF.
            Dim pdfImage As New Pdf.PdfImage(strTmpFilename, -1, Pdf.PdfCompressionType.Jpeg)
            pdfImages.Add(pdfImage)

            ' The stream is opened before the Try, and the Finally closes it whether Save succeeds
            ' or throws.
            Dim strmPdf As New FileStream(strTargetFilename, FileMode.Create, FileAccess.Write)
            Dim pdfEnc As New Pdf.PdfEncoder

            ' DoEvents lets the wait cursor show before the long encode blocks the UI thread.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Try
                ' Quality is 85 for the Original setting; otherwise it is the enum value times
                ' ten, so a member whose value is 7 gives quality 70.
                If m_SaveCompression = SaveCompression.Original Then
                    pdfEnc.JpegQuality = 85
                Else
                    pdfEnc.JpegQuality = CInt(m_SaveCompression) * 10
                End If
                pdfEnc.Metadata = New Pdf.PdfMetadata("sceye PDF-File", "Telratro Software AG", "document", "", "", "sceye 5.5", DateTime.Now, DateTime.Now)
                pdfEnc.SizeMode = Pdf.PdfPageSizeMode.FitToPage
                pdfEnc.PageSize = New Size(595, 842)	' a4 

                ' PDFProgressEvent is called during Save and pumps messages so the control keeps
                ' repainting.
                pdfEnc.Save(strmPdf, pdfImages, AddressOf PDFProgressEvent)

                ' This is reached only if Save returned without an exception. Otherwise bRes
                ' stays False, the error is reported, and the copy step is skipped.
                bRes = True

            Catch ex As Exception
                RaiseEvent Messages(LogMessageType.ErrorMessage, "can't create pdf file: " & ex.Message)

            Finally
                strmPdf.Close()
                pdfEnc = Nothing
            End Try

            ' The cursor is reset and messages pumped once, then the wait cursor is shown again
            ' for the copy step.
            Me.Cursor = Cursors.Default
            Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor

            If bRes = True Then
                bRes = False

                Try
                    ' Copying overwrites an existing file, so an earlier export to the same name
                    ' is replaced.
                    IO.File.Copy(strTargetFilename, strPDFFilename, True)
                    bRes = True
                Catch ex As Exception
                    RaiseEvent Messages(LogMessageType.ErrorMessage, "can't copy pdf file: " & ex.Message)
                End Try
            End If

            Me.Cursor = Cursors.Default

            If bRes = True Then
                ExportToPDF = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears old export files, then saves all pages to strTempTiffFilename through
    ''' AS_SaveTiffFile. Each step runs only if the one before succeeded, and the result is False
    ''' when a delete fails, when the target folder name is empty, or when there are no pages.
    ''' </summary>
    Private Function PrepareExportOfFile(strTempTiffFilename As String, strTempTargetFilename As String) As Boolean
        PrepareExportOfFile = False

        Dim bRes As Boolean = False

        ' A missing TIFF counts as success; only a failed delete stops the export.
        If System.IO.File.Exists(strTempTiffFilename) = True Then
            Try
                System.IO.File.Delete(strTempTiffFilename)
                bRes = True
            Catch ex As Exception
                RaiseEvent Messages(LogMessageType.ErrorMessage, "Can't delete tiff file: " & ex.Message)
            End Try
        Else
            bRes = True
        End If

        If bRes = True Then
            bRes = False

            ' A "*" in the target name removes a whole series of files instead of one file.
            If strTempTargetFilename.Contains("*") Then
                ' check if folder exists
                Try
                    Dim strFolderName As String = GetFolderNameFromFullName(strTempTargetFilename)
                    ' An empty folder name leaves bRes False, so the export stops here.
                    If strFolderName.Trim.Length > 0 Then
                        Dim strExtension As String = GetExtension(strTempTargetFilename)
                        Dim strFilename As String = GetFileNameFromFullName(strTempTargetFilename)
                        ' The prefix is everything before the last "*": for "page*.tif" it is
                        ' "page", so "page1.tif" and "page_02.tif" are deleted if they end with
                        ' the extension GetExtension returns.
                        Dim strBareFilename As String = strFilename.Substring(0, strFilename.LastIndexOf("*"))

                        For Each strItem In Directory.GetFiles(strFolderName)
                            Dim strCurrentItemShort As String = GetFileNameFromFullName(strItem)
                            If strCurrentItemShort.StartsWith(strBareFilename) And strCurrentItemShort.EndsWith(strExtension) Then
                                File.Delete(strItem)
                            End If
                        Next
                        bRes = True
                    End If
                Catch ex As Exception
                    RaiseEvent Messages(LogMessageType.ErrorMessage, "Can't delete file: " & ex.Message)
                End Try
            Else
                ' Without a wildcard only the exact file is removed, and a missing file counts as
                ' success.
                If System.IO.File.Exists(strTempTargetFilename) Then
                    Try
                        System.IO.File.Delete(strTempTargetFilename)
                        bRes = True
                    Catch ex As Exception
                        RaiseEvent Messages(LogMessageType.ErrorMessage, "Can't delete file: " & ex.Message)
                    End Try
                Else
                    bRes = True
                End If
            End If
        End If

        If bRes = True Then
            bRes = False
            ' With zero pages no TIFF is written and the method returns False, even though old
            ' files were already deleted.
            If DC_GetPageCount() > 0 Then
                If AS_SaveTiffFile(strTempTiffFilename) = True Then bRes = True
            End If
        End If

        If bRes = True Then
            PrepareExportOfFile = True
        End If
    End Function

    Private Sub PDFProgressEvent(ByVal sender As Object, ByVal e As Atalasoft.Imaging.ProgressEventArgs)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region " Thumbnails & Highlighting "

    ''' <summary>
    ''' Makes every page button visible again and skips placeholder buttons tagged "Dummy". A hidden
    ''' button is switched through Collapsed to Visible and its layout is updated right away;
    ''' buttons that are already visible are left alone.
    ''' </summary>
    Private Sub SetAllPagesVisible()
        For Each item As Telerik.WinControls.UI.RadButtonElement In MyRadCarousel.Items
            If item.Tag <> "Dummy" Then
                If item.Visibility <> ElementVisibility.Visible Then
                    item.Visibility = ElementVisibility.Collapsed
                    item.Visibility = ElementVisibility.Visible
                    item.UpdateLayout()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hides every page button except the "Dummy" placeholders, and only touches buttons not
    ''' already Hidden.
    ''' </summary>
    Private Sub SetAllPagesInvisible()
        For Each item As Telerik.WinControls.UI.RadButtonElement In MyRadCarousel.Items
            If item.Tag <> "Dummy" Then
                If item.Visibility <> ElementVisibility.Hidden Then
                    item.Visibility = ElementVisibility.Hidden
                End If
            End If
        Next
    End Sub

#End Region

#Region " interface MultipageViewer "

    Public Sub ClearAll()
        DC_ReleasePages()
        m_strLoadedFilename = ""
        m_strLoadedPageFilename = ""
        ' A viewer that never held a page has no temp folder yet, so there is nothing to clean.
        If m_strTempPath.Length > 0 Then CleanupFolders()
        ' A cleared viewer is not dirty, so IsDocumentDirty reports False until pages are changed
        ' again.
        m_bDirty = False
        Label1.Visible = False
        Application.DoEvents()
    End Sub

    Public WriteOnly Property ShowScanButton As Boolean
        Set(value As Boolean)
            ' The tooltip comes from the language dictionary and is empty when the key is missing.
            Dim strTooltipText As String = GetLanguage("MPV_ScanButton_Text")
            DC_ShowScanButton(value, strTooltipText)
        End Set
    End Property

    Public Property ScanButtonEnabled As Boolean
        Get
            Return Button1.Enabled
        End Get
        Set(value As Boolean)
            Button1.Enabled = value
        End Set
    End Property

    Public WriteOnly Property ScanButtonPosition As System.Drawing.Point
        Set(value As Drawing.Point)
            Button1.Location = value
        End Set
    End Property

    Public ReadOnly Property PageCount As Integer
        Get
            Return DC_GetPageCount()
        End Get
    End Property

    Public Property FileSaveFormat As SaveFormat
        Get
            Return m_SaveFormat
        End Get
        Set(value As SaveFormat)
            m_SaveFormat = value
        End Set
    End Property

    Public Property FileSaveCompression As SaveCompression
        Get
            Return m_SaveCompression
        End Get
        Set(value As SaveCompression)
            m_SaveCompression = value
        End Set
    End Property

    Public WriteOnly Property ThumbnailSize As Size
        Set(value As Size)
            m_ThumbSize = value
        End Set
    End Property

    Public WriteOnly Property FastAnimation As Boolean
        Set(value As Boolean)
            DC_SetFastAnimation(value)
        End Set
    End Property

    Public ReadOnly Property LoadedFilename As String
        Get
            Return m_strLoadedFilename
        End Get
    End Property

    Public ReadOnly Property LoadedPageFilename As String
        Get
            Return m_strLoadedPageFilename
        End Get
    End Property

    ''' <summary>
    ''' The current carousel tag is used as a file path. If that file does not exist, nothing is
    ''' copied and no message is raised. The image is converted to a Bitmap for the clipboard inside
    ''' a Using block, so the AtalaImage is disposed afterwards.
    ''' </summary>
    Public Sub CopyCurrentPageToClipboard()
        If DC_GetPageCount() <= 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim strCurrentTag As String = CarouselGetCurrentTag()

        If File.Exists(strCurrentTag) = True Then
            Try
                Using bmp As AtalaImage = New AtalaImage(strCurrentTag)
                    Clipboard.SetImage(bmp.ToBitmap)
                End Using
            Catch ex As Exception
                RaiseEvent Messages(LogMessageType.ErrorMessage, "Error loading bitmap: " & ex.Message)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Public Function SetLanguage(strToken As String, strText As String) As Boolean
        SetLanguage = False
    End Function

    ''' <summary>
    ''' Merges strDictionary into m_strDictLanguage. On a duplicate key the existing entry is kept,
    ''' so bClearDictionary = True is needed to replace texts. The control texts are then reapplied
    ''' through the private SetLanguage overload, whose result is returned.
    ''' </summary>
    Public Function SetLanguage(ByRef strDictionary As Dictionary(Of String, String), Optional bClearDictionary As Boolean = False) As Boolean
        SetLanguage = False

        If bClearDictionary = True Then m_strDictLanguage.Clear()

        For Each strToken In strDictionary.Keys
            If m_strDictLanguage.ContainsKey(strToken) = False Then
                m_strDictLanguage.Add(strToken, strDictionary(strToken))
            End If
        Next

        SetLanguage = SetLanguage()

    End Function

    Public Function ReloadLanguage() As Boolean
        ReloadLanguage = False
    End Function

    ''' <summary>
    ''' Returns False in carousel mode and with no pages; only viewer mode delegates to
    ''' Viewer_CopySelectionToClipboard.
    ''' </summary>
    Public Function CopySelectionToClipboard(Optional bClearSelection As Boolean = True) As Boolean
        CopySelectionToClipboard = False
        If DC_GetPageCount() <= 0 Then Exit Function

        If m_bViewerMode = True Then
            CopySelectionToClipboard = Viewer_CopySelectionToClipboard(bClearSelection)
        End If

    End Function

#Region " Print "

    Public ReadOnly Property IsDocumentDirty As Boolean
        Get
            Return m_bDirty
        End Get
    End Property

    ''' <summary>
    ''' Offers pages 1 to Items.Count minus both reserved blocks, the same as the page count.
    ''' Returns True once the dialog is confirmed and printing has started, and False if the user
    ''' cancels or there are no pages.
    ''' </summary>
    Public Function AS_PrintPages() As Boolean
        If DC_GetPageCount() <= 0 Then
            Return False
        End If

        PrintDialog1.AllowSomePages = True
        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = MyRadCarousel.Items.Count - (PageOffset * 2)
        PrintDialog1.PrinterSettings.MinimumPage = 1
        PrintDialog1.PrinterSettings.MaximumPage = MyRadCarousel.Items.Count - (PageOffset * 2)

        If PrintDialog1.ShowDialog(Me) = DialogResult.OK Then
            ImagePrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings

            ' Each page is scaled to fit the printer margins.
            ImagePrintDocument1.ScaleMode = PrintScaleMode.FitToMargins

            ImagePrintDocument1.Print()
            Return True
        End If

        Return False
    End Function

#End Region

#Region " Clipboard "

    ''' <summary>
    ''' In carousel mode the whole current page image is copied; in viewer mode only the selection
    ''' is copied.
    ''' </summary>
    Public Sub Clipboard_Copy(Optional bClearSelection As Boolean = True)
        If DC_GetPageCount() <= 0 Then Exit Sub

        If m_bViewerMode = False Then
            Me.CopyCurrentPageToClipboard()
        Else
            Me.CopySelectionToClipboard(bClearSelection)
        End If
    End Sub

    ''' <summary>
    ''' The content is copied before it is removed so the clipboard holds it afterwards. In carousel
    ''' mode the page is deleted and a neighbour selected; in viewer mode the selection is copied
    ''' without clearing it, because Viewer_CutSelection still needs it.
    ''' </summary>
    Public Sub Clipboard_Cut()
        If DC_GetPageCount() <= 0 Then Exit Sub

        If m_bViewerMode = False Then
            CopyCurrentPageToClipboard()
            DeleteCurrentPage(True)
        Else
            CopySelectionToClipboard(False)
            Viewer_CutSelection()
        End If
    End Sub

#End Region

    Public Sub AS_CropToSelection()
        If DC_GetPageCount() <= 0 Then Exit Sub

        Viewer_CropSelection()
    End Sub

    Public Sub CropSelection()
        If DC_GetPageCount() <= 0 Then Exit Sub

        Viewer_CutSelection()
    End Sub

    ''' <summary>
    ''' The index is read before removal, because removing the item by its tag shifts the later
    ''' items into that position. The page label and trackbar are refreshed and the document is
    ''' marked dirty whether or not a neighbour is selected.
    ''' </summary>
    Public Sub DeleteCurrentPage(bSelectNeighbour As Boolean)
        If DC_GetPageCount() <= 0 Then Exit Sub

        Dim nSelIndex As Integer = CarouselGetIndex(-1)
        Dim strTag As String = CarouselGetCurrentTag()

        DC_RemoveItemByTag(strTag)

        If bSelectNeighbour = True Then
            If DC_GetPageCount() > 0 Then
                CarouselSetIndex(True, nSelIndex)
                CarouselChangeIndex(-1)

                While CarouselGetIndex(-1) < 3
                    CarouselChangeIndex(1)
                End While
            End If
        End If

        UpdateLabelsAndTrackbar()
        m_bDirty = True
    End Sub

    ''' <summary>
    ''' In carousel mode the dialog previews the image loaded from the current tag's file; in viewer
    ''' mode it previews the viewer's image. The text box starts at "0.0", and non-numeric input
    ''' falls back to 0, so no rotation is applied. The dialog is disposed on both OK and cancel.
    ''' </summary>
    Public Sub ShowRotateDialog()
        If DC_GetPageCount() = 0 Then Exit Sub

        Dim dlgRotate As New frmRotate
        dlgRotate.StartPosition = FormStartPosition.CenterParent
        If m_bViewerMode = False Then
            Dim image1 As AtalaImage = Nothing
            image1 = New AtalaImage(CarouselGetCurrentTag)
            dlgRotate.LoadImage(image1)
        Else
            With WorkspaceViewer1
                dlgRotate.LoadImage(.Image)
            End With
        End If
        dlgRotate.TextBox1.Text = "0.0"

        dlgRotate.ShowDialog(Me)

        If dlgRotate.m_bOK = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim dAngle As Double = 0.0
            Try
                If IsNumeric(dlgRotate.TextBox1.Text) = True Then
                    dAngle = CDbl(dlgRotate.TextBox1.Text)
                End If
            Catch ex As Exception
                dAngle = 0.0
            End Try

            If dAngle <> 0.0 Then
                AS_RotatePage(dAngle)
            End If

            Me.Cursor = Cursors.Default
        End If

        dlgRotate.Hide()
        dlgRotate.Close()
        dlgRotate.Dispose()
        dlgRotate = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Moves through pages by key command using the carousel index, and clamps jumps to the first
    ''' and last page. For example, with 25 pages, Next10 from index 12 goes to 22, but from index
    ''' 16 it goes to the last page (24). Prev10 goes to index 0 from any index up to 10.
    ''' </summary>
    Public Sub ProcessKeyCommand(aKeyCommand As KeyCommand)

        If DC_GetPageCount() = 0 Then Exit Sub

        Dim nIndex As Integer = Me.CarouselGetIndex(0)

        Select Case aKeyCommand
            Case KeyCommand.key_CarouselNext
                If nIndex < DC_GetPageCount() - 1 Then DC_SelectItem(nIndex + 1)

            Case KeyCommand.key_CarouselNext10
                If nIndex < (DC_GetPageCount() - 10) Then
                    DC_SelectItem(nIndex + 10)
                Else
                    DC_SelectItem(DC_GetPageCount() - 1)
                End If
                CarouselSwitchIndex()

            Case KeyCommand.key_CarouselPrev
                If nIndex > 0 Then DC_SelectItem(nIndex - 1)

            Case KeyCommand.key_CarouselPrev10
                If nIndex > 10 Then
                    DC_SelectItem(nIndex - 10)
                Else
                    DC_SelectItem(0)
                End If
                CarouselSwitchIndex()

            ' Open has no action here.
            Case KeyCommand.key_CarouselOpen

            Case KeyCommand.key_ViewerRotateLeft
                AS_RotatePage(-90.0)

            Case KeyCommand.key_ViewerRotateRight
                AS_RotatePage(90.0)

            Case KeyCommand.key_ViewerZoomIn
                ZoomIn()

            Case KeyCommand.key_ViewerZoomOut
                ZoomOut()

            Case KeyCommand.key_CarouselPos1
                DC_SelectItem(0)
                CarouselSwitchIndex()

            Case KeyCommand.key_CarouselEnd
                DC_SelectItem(DC_GetPageCount() - 1)
                CarouselSwitchIndex()

        End Select
    End Sub

    ''' <summary>
    ''' The tool is stored and also applied straight to the workspace viewer.
    ''' </summary>
    Public WriteOnly Property MouseTool As MouseToolType
        Set(value As MouseToolType)
            m_MouseTool = value
            WorkspaceViewer1.MouseTool = m_MouseTool
        End Set
    End Property

    Public WriteOnly Property ShowPageTooltip As Boolean
        Set(value As Boolean)
            m_bShowPageTooltip = value
        End Set
    End Property


    ''' <summary>
    ''' The theme is loaded before the carousel and the other parts are initialised. The viewer
    ''' starts in carousel mode with an empty trackbar range, which UpdateLabelsAndTrackbar widens
    ''' once pages exist.
    ''' </summary>
    Private Sub MultipageViewer_Load(sender As System.Object, e As System.EventArgs)
        InitTheme()
        DC_Init()
        NSB_Init()
        DDB_Init()
        WorkspaceViewer1.Dock = DockStyle.None

        m_bViewerMode = False
        ResetZoomValue()

        RadTrackBar_Page.Minimum = 0
        RadTrackBar_Page.Maximum = 0
    End Sub

    ''' <summary>
    ''' Loads the carousel theme file from the folder that FindThemeDirectory locates, then reads
    ''' three display options through the ReadRegistry event. strAppState is preset to "0" before
    ''' each read, so if no handler changes it, big thumbs, reflection and the background image are
    ''' all turned off.
    ''' </summary>
    Public Sub InitTheme()
        FindThemeDirectory()
        With RadThemeManager_Carousel
            .LoadedThemes.Clear()

            LoadThemeFile(RadThemeManager_Carousel, "sceye4th_theme_Repository.xml")
        End With

        DC_InitTheme()
        PB_InitTheme()
        WB_InitTheme()

        NSB_InitTheme()
        DDB_InitTheme()

        Dim strAppState As String
        strAppState = "0"
        RaiseEvent ReadRegistry(strRegistryFolderName, "ShowBigThumbs", strAppState, "1")
        If strAppState = "1" Then
            UseBigThumbs(True)
        Else
            UseBigThumbs(False)
        End If

        strAppState = "0"
        RaiseEvent ReadRegistry(strRegistryFolderName, "ShowReflection", strAppState, "1")
        If strAppState = "1" Then
            UseReflection(True)
        Else
            UseReflection(False)
        End If

        strAppState = "0"
        RaiseEvent ReadRegistry(strRegistryFolderName, "ShowBackgroundImage", strAppState, "0")
        If strAppState = "1" Then
            UseCarouselBackgroundImage(True)
        Else
            UseCarouselBackgroundImage(False)
        End If

        MyRadCarousel.AnimationDelay = 10
    End Sub

    ''' <summary>
    ''' Searches for the theme repository file in this order: the suggested folder, the application
    ''' folder, then fixed fallback paths. The first match is stored with a trailing backslash,
    ''' because LoadThemeFile appends the file name directly. If nothing matches, m_strThemePath is
    ''' left unchanged.
    ''' </summary>
    Private Sub FindThemeDirectory(Optional strSuggestedFolder As String = "")
        Dim strFilename As String = "sceye4th_theme_Repository.xml"

        If strSuggestedFolder.Length > 0 Then
            If CheckFolder4File(strSuggestedFolder, strFilename) = True Then
                m_strThemePath = strSuggestedFolder
                If m_strThemePath.EndsWith("\") = False Then m_strThemePath = m_strThemePath & "\"
                Exit Sub
            End If
        End If

        If CheckFolder4File(My.Application.Info.DirectoryPath, strFilename) = True Then
            m_strThemePath = My.Application.Info.DirectoryPath
            If m_strThemePath.EndsWith("\") = False Then m_strThemePath = m_strThemePath & "\"
        ElseIf CheckFolder4File("C:\Users\JaneRoe\svn\P09-33_(sceye_3rd)\sceye_3\themes\sceye4th_theme", strFilename) = True Then
            m_strThemePath = "C:\Users\JaneRoe\svn\P09-33_(sceye_3rd)\sceye_3\themes\sceye4th_theme"
            If m_strThemePath.EndsWith("\") = False Then m_strThemePath = m_strThemePath & "\"
        ElseIf CheckFolder4File("todo", strFilename) = True Then
            m_strThemePath = "todo"
            If m_strThemePath.EndsWith("\") = False Then m_strThemePath = m_strThemePath & "\"
        End If
    End Sub

    ''' <summary>
    ''' Joins the folder and file name with exactly one backslash: "C:\a" and "C:\a\" both give
    ''' "C:\a\x.xml".
    ''' </summary>
    Private Function CheckFolder4File(strFolderPath As String, strFilename As String) As Boolean
        Dim strFileNameandPath = strFolderPath
        If strFolderPath.EndsWith("\") = True Then
            strFileNameandPath = strFileNameandPath & strFilename
        Else
            strFileNameandPath = strFileNameandPath & "\" & strFilename
        End If

        Return File.Exists(strFileNameandPath)
    End Function

    ''' <summary>
    ''' A missing theme file is skipped silently, so the manager keeps no theme.
    ''' </summary>
    Private Sub LoadThemeFile(ByRef MyRadThemeManager As RadThemeManager, strThemeFilename As String)
        If File.Exists(m_strThemePath & strThemeFilename) = True Then
            Dim ts As New Telerik.WinControls.ThemeSource
            ts.StorageType = Telerik.WinControls.ThemeStorageType.File
            ts.ThemeLocation = m_strThemePath & strThemeFilename
            MyRadThemeManager.LoadedThemes.Add(ts)
            ts = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Maximum becomes -1 when there are no pages. The trackbar only appears above 10 pages, and
    ''' with 12 pages at index 2 the label reads "Page: 3 / 12". The label is centred horizontally
    ''' and placed 50 pixels above the carousel's bottom edge.
    ''' </summary>
    Private Sub UpdateLabelsAndTrackbar()
        Dim nImageCount As Integer = DC_GetPageCount()
        RadTrackBar_Page.Maximum = nImageCount - 1
        RadTrackBar_Page.Visible = If(nImageCount > 10, True, False)

        If nImageCount > 0 Then
            Label1.Text = m_PagePrefix & " " & String.Format("{0} / {1}", CarouselGetIndex(0) + 1, nImageCount)
            Label1.Visible = True
        Else
            Label1.Visible = False
        End If
        Label1.Left = (MyRadCarousel.Width - Label1.Width) / 2
        Label1.Top = (MyRadCarousel.Height - Label1.Height) - 50
    End Sub

    ''' <summary>
    ''' Scales the image to fit m_ThumbSize while keeping its aspect ratio, relative to the larger
    ''' side. For example, a 2000x1000 image with a 200x200 thumb size gives 200 * 2000 / 2000 = 200
    ''' wide and 200 * 1000 / 2000 = 100 high. The source image is disposed, and the caller owns the
    ''' returned thumbnail.
    ''' </summary>
    Private Function CreateNewThumb(FilenamePath As String) As Image
        Dim sourceImage As Image
        Dim bigDimension As Double
        Dim thumbHeight As Integer
        Dim thumbWidth As Integer

        ' The file is read through a stream, so the path is resolved like every other file access
        ' of the viewer (also where System.Drawing opens files natively, as under Mono).
        sourceImage = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(FilenamePath)))

        bigDimension = sourceImage.Size.Height
        If sourceImage.Size.Width > bigDimension Then
            bigDimension = sourceImage.Size.Width
        End If

        thumbWidth = CInt(m_ThumbSize.Width * sourceImage.Size.Width / bigDimension)

        thumbHeight = CInt(m_ThumbSize.Height * sourceImage.Size.Height / bigDimension)

        Dim result As Image
        result = sourceImage.GetThumbnailImage(thumbWidth, thumbHeight, Nothing, IntPtr.Zero)

        If Not (sourceImage Is Nothing) Then
            sourceImage.Dispose()
            sourceImage = Nothing
        End If

        Return result
    End Function

#Region " translation "

    Private Function GetLanguage(strKey As String, Optional strDefaultText As String = "") As String
        ' The key is upper-cased before the lookup, so entries are found under their upper-case
        ' form. A missing key returns strDefaultText, which is empty unless the caller passes one.
        If m_strDictLanguage.ContainsKey(strKey.ToUpper) = True Then
            Return m_strDictLanguage(strKey.ToUpper)
        Else
            Return strDefaultText
        End If
    End Function

#End Region

    Public Sub SetOCRLanguage(strLanguage As String)
        m_strOCRLanguage = strLanguage
    End Sub

    ''' <summary>
    ''' Applies the dictionary texts to the page prefixes, menu items and scan button, using English
    ''' defaults for missing keys. The cut, crop and scan button labels default to empty text.
    ''' </summary>
    Private Function SetLanguage() As Boolean
        SetLanguage = False

        m_TotalPagesPrefix = GetLanguage("MPV_TotalPagesPrefix_Text", "Total pages: ")
        m_PagePrefix = GetLanguage("MPV_PagePrefix_Text", "Page: ")

        RMI_DelPage.Text = GetLanguage("MPV_DeletePage_Text", "delete page")
        RMI_MovePage.Text = GetLanguage("MPV_MovePage_Text", "move page")
        RMI_Print.Text = GetLanguage("MPV_PrintPage_Text", "print page")
        RMI_RotatePageLeft.Text = GetLanguage("MPV_RotatePageLeft_Text", "rotate page left")
        RMI_RotatePageRight.Text = GetLanguage("MPV_RotatePageRight_Text", "rotate page right")
        RMI_SelectionCopy.Text = GetLanguage("MPV_CopyPageToClipboard_Text", "copy page to clipboard")
        RMI_CropToSelection.Text = GetLanguage("MPV_CropToSelection_Text", "crop to selection")
        RMI_SelectionCut.Text = GetLanguage("MPV_CutSelection_Text", "cut selection")
        RMI_RotatePageAngle.Text = GetLanguage("MPV_RotatePageAngle_Text", "rotate page by arbitrary angle")
        Button1.Text = GetLanguage("MPV_ScanButton_Text", "")

        AusschneidenToolStripMenuItem.Text = GetLanguage("MPV_Cut_Text", "")
        ZuschneidenToolStripMenuItem.Text = GetLanguage("MPV_Crop_Text", "")

        ZoomToolStripMenuItem.Text = GetLanguage("MPV_Options_Zoom_Text", "Zoom")
        ZoomToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_Zoom_TooltipText", "Zoom")

        OverviewToolStripMenuItem.Text = GetLanguage("MPV_Options_Overview_Text", "Overview")
        OverviewToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_Overview_TooltipText", "Overview")

        PageHeightToolStripMenuItem.Text = GetLanguage("MPV_Options_ZoomHeight_Text", "Page height")
        PageHeightToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ZoomHeight_TooltipText", "Page height")

        PageWidthToolStripMenuItem.Text = GetLanguage("MPV_Options_ZoomWidth_Text", "Page width")
        PageWidthToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ZoomWidth_TooltipText", "Page width")

        ToolStripMenuItem2.Text = GetLanguage("MPV_Options_100Percent_Text", "100 %")
        ToolStripMenuItem2.ToolTipText = GetLanguage("MPV_Options_100Percent_TooltipText", "100%")

        ZoomInToolStripMenuItem.Text = GetLanguage("MPV_Options_ZoomIn_Text", "Zoom in")
        ZoomInToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ZoomIn_TooltipText", "Zoom in")

        ZoomOutToolStripMenuItem.Text = GetLanguage("MPV_Options_ZoomOut_Text", "Zoom out")
        ZoomOutToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ZoomOut_TooltipText", "Zoom out")

        ZoomByUsingScrollWheelToolStripMenuItem.Text = GetLanguage("MPV_Options_ZoomByMouseWheel_Text", "Zoom by using mouse wheel")
        ZoomByUsingScrollWheelToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ZoomByMouseWheel_TooltipText", "Zoom by using mouse wheel")

        ViewerOptionsToolStripMenuItem.Text = GetLanguage("MPV_Options_Viewer_Text", "Viewer options")
        ViewerOptionsToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_Viewer_TooltipText", "Viewer options")

        ShowBackgroundImageToolStripMenuItem.Text = GetLanguage("MPV_Options_ShowBackgroundImage_Text", "show background image")
        ShowBackgroundImageToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ShowBackgroundImage_TooltipText", "show background image")

        ShowReflectionToolStripMenuItem.Text = GetLanguage("MPV_Options_ShowReflection_Text", "show reflection")
        ShowReflectionToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ShowReflection_TooltipText", "show reflection")

        ShowBigThumbsToolStripMenuItem.Text = GetLanguage("MPV_Options_ShowBigThumbs_Text", "show big thumbs")
        ShowBigThumbsToolStripMenuItem.ToolTipText = GetLanguage("MPV_Options_ShowBigThumbs_TooltipText", "show big thumbs")

        SetLanguage = True

    End Function

    ''' <summary>
    ''' Fast mode uses half the delay and half the frames and drops the Colorize animation.
    ''' </summary>
    Private Sub DC_SetFastAnimation(bFast As Boolean)
        If bFast = True Then
            With MyRadCarousel
                .AnimationDelay = 10
                .AnimationFrames = 15
                .AnimationsToApply = Animations.Rotate3D Or Animations.Opacity
            End With
        Else
            With MyRadCarousel
                .AnimationDelay = 20
                .AnimationFrames = 30
                .AnimationsToApply = Animations.Rotate3D Or Animations.Opacity Or Animations.Colorize
            End With
        End If
    End Sub

#Region " page carousel "

    Private Sub DC_InitTheme()
    End Sub

    ''' <summary>
    ''' Setting VisibleItemCount to 7 also marks the carousel as initialised, so repeated calls
    ''' return early and keep the animation settings made since.
    ''' </summary>
    Private Sub DC_Init()
        If MyRadCarousel.VisibleItemCount = 7 Then Exit Sub
        MyRadCarousel.VisibleItemCount = 7
        MyRadCarousel.VirtualMode = True

        MyRadCarousel.AnimationDelay = 1
        MyRadCarousel.AnimationFrames = 20
        MyRadCarousel.AnimationsToApply = Animations.Opacity Or Animations.Rotate3D

    End Sub

    ''' <summary>
    ''' Adds six placeholder buttons tagged "Dummy", which the visibility helpers skip.
    ''' </summary>
    Private Sub DC_LoadDummyButtons()
        DC_AddDummyButton(0, "Dummy")
        DC_AddDummyButton(1, "Dummy")
        DC_AddDummyButton(2, "Dummy")
        DC_AddDummyButton(3, "Dummy")
        DC_AddDummyButton(4, "Dummy")
        DC_AddDummyButton(5, "Dummy")
    End Sub

    ''' <summary>
    ''' Subtracts the reserved items and clamps at zero. For example, with a PageOffset of 2, 10
    ''' items give 6 pages, while 3 items are raised to 4 and give 0.
    ''' </summary>
    Public Function DC_GetPageCount() As Integer
        ' return count of relevant images
        Dim nCount As Integer = MyRadCarousel.Items.Count
        If nCount < PageOffset * 2 Then nCount = PageOffset * 2
        Return nCount - PageOffset * 2
    End Function

#End Region

End Class
