' Handles the viewer's menus, file dialogs and carousel display options: file commands (new, open,
' save, save as, export, print, undo), page context-menu actions, carousel toggles and keyboard
' navigation. The file commands follow one pattern: if pages exist and m_bDirty is set, the user
' is asked whether to save, a save dialog supplies the filename, and then SaveFile, LoadFile or an
' export routine does the work. An empty dialog result counts as cancel. The display toggles
' change the carousel, set the menu check mark to match, and raise WriteRegistry so the host can
' store the choice. A lock flag, set through CarouselLock and cleared by a five-second timer,
' blocks key navigation and double-click zoom while it is set.
Imports System.IO
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.Codec
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One-shot timer: its Tick handler disables it before raising ScanRequest, so each time it is
    ''' enabled the event is raised once.
    ''' </summary>
    Private WithEvents m_TimerScanRequest As System.Windows.Forms.Timer

    Public Enum SaveFormat
        LZW = 0
        JPEG = 1
    End Enum

    ''' <summary>
    ''' The values are multiplied by 10 to give the TIFF JPEG quality, so quality_80 (8) becomes 80.
    ''' quality_normal shares the value 7 with quality_70, so the two compare equal.
    ''' </summary>
    Public Enum SaveCompression
        quality_min = 1
        quality_20 = 2
        quality_30 = 3
        quality_40 = 4
        quality_50 = 5
        quality_60 = 6
        quality_70 = 7
        quality_80 = 8
        quality_90 = 9
        quality_max = 10
        quality_normal = 7
        ''' <summary>
        ''' Original keeps the JPEG quality of the export at 85 instead of a compression level.
        ''' </summary>
        Original = 0
    End Enum

    ''' <summary>
    ''' Commands passed to ProcessKeyCommand by MyRadCarousel_PreviewKeyDown; each navigation key
    ''' maps to one of these values.
    ''' </summary>
    Public Enum KeyCommand
        key_CarouselNext = 0
        key_CarouselPrev = 1
        key_CarouselNext10 = 2
        key_CarouselPrev10 = 3
        key_CarouselOpen = 4
        key_ViewerZoomIn = 5
        key_ViewerZoomOut = 6
        key_ViewerRotateLeft = 7
        key_ViewerRotateRight = 8
        key_CarouselPos1 = 9
        key_CarouselEnd = 10
    End Enum

    ''' <summary>
    ''' Message ids raised through Messages; errors use 0, as the plain RaiseEvent Messages(0, ...) do.
    ''' </summary>
    Public Enum LogMessageType
        ErrorMessage = 0
    End Enum

    ''' <summary>
    ''' Has the same numeric value as LogMessageType.ErrorMessage, so either can be passed as the
    ''' message id for an error.
    ''' </summary>
    Public Enum ViewerMessages
        [ERROR] = 0
    End Enum
    ''' <summary>
    ''' Both coordinates are ByRef, so a handler passes the position back by writing into them.
    ''' </summary>
    Public Delegate Sub GetCurrentWindowPositionEventHandler(ByRef x As Integer, ByRef y As Integer)
    Public Delegate Sub MessagesEventHandler(iMsgID As Integer, strMsg As String)
    ''' <summary>
    ''' strValue is ByRef: the handler writes the stored value into it, and strDefaultValue is
    ''' available for when nothing is stored.
    ''' </summary>
    Public Delegate Sub ReadRegistryEventHandler(strRegSubFolder As String, strKey As String, ByRef strValue As String, strDefaultValue As String)
    Public Delegate Sub ScanRequestEventHandler()
    Public Delegate Sub WriteRegistryEventHandler(strRegSubFolder As String, strKey As String, strValue As String)

    ''' <summary>
    ''' Writes one page as a single-image TIFF and stores a JPEG thumbnail of that page in a custom
    ''' tag on the first directory. It returns True whenever no exception is thrown. atImage is only
    ''' read here, never reassigned.
    ''' </summary>
    Private Function AS_SavePageToTiffFile(ByRef atImage As AtalaImage, strfilename As String) As Boolean
        Dim ms As Byte()
        Dim ari As AtalaImage

        ' create compressed tiff file
        Dim enc_cktiff As New TiffEncoder()
        Dim enc_uktiff As New TiffEncoder()

        ' Group 4 fax encoding is bilevel and is given no strip limit (StripSize -1). The JPEG
        ' encoder below uses strips of 32.
        enc_uktiff.Compression = TiffCompression.Group4FaxEncoding
        enc_uktiff.Append = False
        enc_uktiff.StripSize = -1

        enc_cktiff.Compression = TiffCompression.JpegCompression
        ' compression factor x10
        enc_cktiff.JpegQuality = CType(m_SaveCompression, Integer) * 10
        enc_cktiff.Append = False
        enc_cktiff.StripSize = 32

        '-----------------------------------------------------
        ' Manual Thumbnails (Databasing)
        '-----------------------------------------------------
        Dim tsize As New Size(200, 200)

        ' The thumbnail is generated to fit a 200x200 box, the same size as the small carousel
        ' thumbnails set in UseBigThumbs.
        Dim thumb As New Thumbnail(tsize)
        ari = thumb.Create(atImage)

        ' The thumbnail is encoded as a low-quality (30) JPEG byte array. The intermediate image
        ' is disposed once its bytes are taken, because only the bytes go into the tag.
        ms = ari.ToByteArray(New JpegEncoder(30))
        ari.Dispose()


        ' Tag id 0 with Byte data type stores the raw JPEG bytes, so a reader can rebuild the
        ' thumbnail without decoding the full page.
        Dim tag As New Atalasoft.Imaging.Metadata.TiffTag(0, ms, _
                                                          Atalasoft.Imaging.Metadata.TiffTagDataType.Byte)

        '-----------------------------------------------------------
        ' Save Image
        '-----------------------------------------------------------
        Dim tif As New Atalasoft.Imaging.Codec.Tiff.TiffFile()
        Dim td As Atalasoft.Imaging.Codec.Tiff.TiffDirectory

        If (m_SaveFormat = SaveFormat.JPEG) Then
            td = New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(atImage, enc_cktiff)
        Else
            td = New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(atImage, enc_uktiff)
        End If

        td = New Atalasoft.Imaging.Codec.Tiff.TiffDirectory(atImage, enc_cktiff)
        tif.Images.Add(td)
        ' The thumbnail tag is attached to the first (and only) directory before the file is
        ' written.
        tif.Images(0).Tags.Add(tag)

        tif.Save(strfilename)


        Return True
    End Function


    Private Sub AS_InsertPage()

    End Sub


    ''' <summary>
    ''' Rotates the file behind the current carousel item, then rebuilds that item: it deletes the
    ''' page without the user prompt (False), reloads it at the same position with the same tag, and
    ''' selects it again.
    ''' </summary>
    Private Sub AS_RotatePage(dRotationAngle As Double)

        ' The index is read before DeleteCurrentPage, because deleting changes the current item.
        ' Subtracting PageOffset converts it into the position DC_LoadPage expects.
        Dim i As Integer = CarouselGetIndex(-1)

        Dim strCurrentFileTag As String = CarouselGetCurrentTag()

        AS_RotateFile(strCurrentFileTag, dRotationAngle)

        ' load the page again
        DeleteCurrentPage(False)

        DC_LoadPage(i - PageOffset, strCurrentFileTag, m_strTempPath & "thumbs\" & GetFileNameFromFullName(strCurrentFileTag))

        SetAllPagesVisible()

        ' The reloaded item is found again by its file tag, since deleting and reinserting it
        ' leaves the previous selection unreliable.
        DC_SelectItemByTag(strCurrentFileTag)


        CarouselSwitchIndex()
        UpdateLabelsAndTrackbar()
        ' A rotation counts as an unsaved change, so New and Open will ask whether to save.
        m_bDirty = True

    End Sub

    ''' <summary>
    ''' Cancels any active rubber-band selection in the workspace viewer, then clears it, so no
    ''' selection is left running when the host leaves the control.
    ''' </summary>
    Public Sub ExitControl()
        If WorkspaceViewer1.Selection IsNot Nothing Then
            WorkspaceViewer1.Selection.Cancel()
        End If
        WorkspaceViewer1.Selection = Nothing
    End Sub
    ''' <summary>
    ''' Passes True to DeleteCurrentPage, unlike the rotate path, which reloads the page and passes
    ''' False.
    ''' </summary>
    Private Sub RMI_DelPage_Click(sender As System.Object, e As System.EventArgs) Handles RMI_DelPage.Click

        DeleteCurrentPage(True)
    End Sub
    Private Sub RMI_MovePage_Click(sender As System.Object, e As System.EventArgs) Handles RMI_MovePage.Click
        MoveCurrentPage()
    End Sub
    Private Sub RMI_CropToSelection_Click(sender As System.Object, e As System.EventArgs) Handles RMI_CropToSelection.Click
        AS_CropToSelection()
    End Sub
    Private Sub RMI_Print_Click(sender As System.Object, e As System.EventArgs) Handles RMI_Print.Click
        AS_PrintPages()
    End Sub
    ''' <summary>
    ''' Both rotate items use quarter turns: -90 for left, 90 for right. Any other angle goes
    ''' through the rotate dialog.
    ''' </summary>
    Private Sub RMI_RotatePageLeft_Click(sender As System.Object, e As System.EventArgs) Handles RMI_RotatePageLeft.Click
        AS_RotatePage(-90)
    End Sub
    Private Sub RMI_RotatePageRight_Click(sender As System.Object, e As System.EventArgs) Handles RMI_RotatePageRight.Click
        AS_RotatePage(90)
    End Sub
    Private Sub RMI_SelectionCopy_Click(sender As System.Object, e As System.EventArgs) Handles RMI_SelectionCopy.Click
        Clipboard_Copy(True)
    End Sub
    Private Sub RMI_SelectionCut_Click(sender As System.Object, e As System.EventArgs) Handles RMI_SelectionCut.Click
        Clipboard_Cut()
    End Sub
    Private Sub RMI_RotatePageAngle_Click(sender As System.Object, e As System.EventArgs) Handles RMI_RotatePageAngle.Click
        ShowRotateDialog()
    End Sub

    ''' <summary>
    ''' Returns False without showing a dialog when there are no pages, and also when the dialog is
    ''' cancelled (empty filename). Otherwise the result of ExportToJPG is returned.
    ''' </summary>
    Public Function FileMenu_ExportToJPG(strPredefinedFilename As String, strPredefinedFolder As String) As Boolean
        Dim result As Boolean = False
        If DC_GetPageCount() > 0 Then
            Dim strJPGfilename As String = FileMenu_ExportToJPGDialog(strPredefinedFilename, strPredefinedFolder)
            If strJPGfilename.Trim().Length > 0 Then
                result = ExportToJPG(strJPGfilename)
            End If
        End If
        Return result
    End Function
    Public Function FileMenu_ExportToPDF(strPredefinedFilename As String, strPredefinedFolder As String) As Boolean
        Dim result As Boolean = False

        If DC_GetPageCount() > 0 Then
            ' DoEvents processes pending window messages before and after the dialog, and the 50
            ' ms sleeps give repainting a moment before the export blocks the UI thread.
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            Dim strPDFfilename As String = FileMenu_ExportToPDFDialog(strPredefinedFilename, strPredefinedFolder)
            If strPDFfilename.Trim().Length > 0 Then
                result = ExportToPDF(strPDFfilename)
            End If
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End If

        Return result
    End Function
    ''' <summary>
    ''' Same flow as FileMenu_ExportToPDF, except the message pump runs after the dialog closes, so
    ''' its area is repainted before ExportToPDFPlus starts.
    ''' </summary>
    Public Function FileMenu_ExportToPDFPlus(strPredefinedFilename As String, strPredefinedFolder As String) As Boolean
        Dim result As Boolean = False

        If DC_GetPageCount() > 0 Then
            Dim strPDFfilename As String = FileMenu_ExportToPDFDialog(strPredefinedFilename, strPredefinedFolder)
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            If strPDFfilename.Trim().Length > 0 Then
                result = ExportToPDFPlus(strPDFfilename)
            End If
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns False only when the user cancels the save question or a chosen save fails. In every
    ''' other case the control is cleared and True is returned, even when the user declines to save.
    ''' </summary>
    Public Function FileMenu_New(strPredefinedFilename As String, strPredefinedFolder As String) As Boolean
        Dim result As Boolean = False

        ' Makes sure a temp folder exists before any later step builds thumbnail paths from
        ' m_strTempPath.
        If m_strTempPath.Trim().Length = 0 Then
            InitDefaultTempFolder()
        End If

        ' Check pages
        If DC_GetPageCount() > 0 Then
            ' Is Dirty ?
            If m_bDirty Then
                ' Question 'Save Changes ?
                Dim mrSaveChanges As MsgBoxResult = FileMenu_QuestionSave()
                If mrSaveChanges = MsgBoxResult.Cancel Then Return result
                ' Only Yes saves. No skips saving, and an empty save-dialog result does too;
                ' Cancel keeps the document.
                If mrSaveChanges = MsgBoxResult.Yes Then
                    Dim strSaveFilename As String = Me.FileMenu_SaveDialog(strPredefinedFilename, strPredefinedFolder)
                    If strSaveFilename.Trim().Length > 0 Then
                        ' Save Changes
                        If Not SaveFile(strSaveFilename) Then Return result
                    End If
                End If

            End If
        End If
        ClearAll()
        result = True
        Return result
    End Function

    ''' <summary>
    ''' Uses the same save question as FileMenu_New. The current document is cleared only after a
    ''' file is picked that exists, so cancelling the open dialog keeps the current pages, though a
    ''' save chosen earlier has already happened.
    ''' </summary>
    Public Function FileMenu_Open(strPredefinedFilename As String, strPredefinedFolder As String) As Boolean

        Dim result As Boolean = False
        If m_strTempPath.Trim().Length = 0 Then
            InitDefaultTempFolder()
        End If

        ' Check pages
        If DC_GetPageCount() > 0 Then
            ' Is Dirty ?
            If m_bDirty Then
                ' Question 'Save Changes ?
                Dim mrSaveChanges As MsgBoxResult = FileMenu_QuestionSave()
                If mrSaveChanges = MsgBoxResult.Cancel Then Return result
                If mrSaveChanges = MsgBoxResult.Yes Then
                    Dim strSaveFilename As String = FileMenu_SaveDialog(strPredefinedFilename, strPredefinedFolder)
                    If strSaveFilename.Trim().Length > 0 Then
                        ' Save Changes
                        If Not SaveFile(strSaveFilename) Then Return result
                    End If
                End If

            End If
        End If

        Dim dd As New OpenFileDialog()
        dd.AddExtension = True
        dd.DefaultExt = m_strDefaultExtension
        ' The default extension's filter comes first, so the dialog opens filtered on it: ".tif"
        ' lists *.tif first, and anything else lists *.tiff first.
        If m_strDefaultExtension = ".tif" Then
            dd.Filter = "*.tif|*.tif|*.tiff|*.tiff|*.*|*.*"
        Else
            dd.Filter = "*.tiff|*.tiff|*.tif|*.tif|*.*|*.*"
        End If
        If strPredefinedFolder.Trim.Length > 0 Then
            dd.InitialDirectory = strPredefinedFolder
        End If
        If dd.ShowDialog(Me) = DialogResult.OK Then
            ' Repaints the control and processes pending messages so the closed dialog's area is
            ' redrawn before ClearAll and LoadFile block the UI.
            Me.Refresh()
            Application.DoEvents()
            If File.Exists(dd.FileName) = True Then
                ClearAll()
                result = LoadFile(dd.FileName)
            End If

        End If

        dd.Dispose()
        dd = Nothing

        Return result


    End Function

    ''' <summary>
    ''' Reuses m_strLoadedFilename when set, so a loaded document is saved in place without a
    ''' dialog. strSavedFilename is written only after a successful save; on failure or cancel the
    ''' caller's value stays as it was.
    ''' </summary>
    Public Function FileMenu_Save(strPredefinedFilename As String, strPredefinedFolder As String, ByRef strSavedFilename As String) As Boolean
        Dim result As Boolean = False
        ' Init SaveFilename
        Dim strSaveFilename As String
        ' Already Saved ? Take the loaded filename
        strSaveFilename = m_strLoadedFilename
        If strSaveFilename.Trim().Length = 0 Then
            ' New: ask for a filename 
            strSaveFilename = Me.FileMenu_SaveDialog(strPredefinedFilename, strPredefinedFolder)
        End If

        If strSaveFilename.Trim().Length > 0 Then
            result = SaveFile(strSaveFilename)
            If result Then
                strSavedFilename = strSaveFilename
            End If

        End If
        Return result
    End Function

    ''' <summary>
    ''' Always asks for a filename, ignoring m_strLoadedFilename. Like FileMenu_Save, it sets
    ''' strSavedFilename only on success.
    ''' </summary>
    Public Function FileMenu_SaveAs(strPredefinedFilename As String, strPredefinedFolder As String, ByRef strSavedFilename As String) As Boolean
        ' Init SaveFilename
        Dim result As Boolean = False
        ' Ask for new filename 
        Dim strSaveFilename As String = FileMenu_SaveDialog(strPredefinedFilename, strPredefinedFolder)
        If strSaveFilename.Trim().Length > 0 Then
            result = SaveFile(strSaveFilename)
            If result Then
                strSavedFilename = strSaveFilename
            End If

        End If
        Return result
    End Function

    Public Function FileMenu_Print() As Boolean
        Dim result As Boolean = AS_PrintPages()
        Return result

    End Function

    ''' <summary>
    ''' Does nothing when there are no pages or the control is not in viewer mode, because the undo
    ''' history belongs to WorkspaceViewer1.
    ''' </summary>
    Public Sub FileMenu_Undo()
        If DC_GetPageCount() = 0 Then Exit Sub
        If m_bViewerMode = False Then
            Exit Sub
        End If
        WorkspaceViewer1.Undos.Undo()

    End Sub

    ''' <summary>
    ''' Used by FileMenu_Open for the filter order and by FileMenu_SaveDialog to build the save
    ''' filter.
    ''' </summary>
    Public Sub SetDefaultExtension(strDefaultExtension As String)
        m_strDefaultExtension = strDefaultExtension
    End Sub
    Private Function FileMenu_QuestionSave() As MsgBoxResult
        Return MsgBox(GetLanguage("MPV_QuestionSave_Text", "Do you want to save current document ?"), _
                   MsgBoxStyle.YesNoCancel, Nothing)
    End Function
    ''' <summary>
    ''' Returns the chosen full path, or "" when the dialog is not confirmed. Callers treat "" as
    ''' cancel. Only the file name part of strPrefinedFilename is put into the dialog; the folder
    ''' comes from strPredefinedFolder.
    ''' </summary>
    Private Function SaveFilenameDialog(strDefaultExt As String, strFilter As String, strPrefinedFilename As String, strPredefinedFolder As String) As String
        Dim result As String = ""

        Dim dd As New SaveFileDialog()
        dd.AddExtension = True
        dd.DefaultExt = strDefaultExt
        dd.Filter = strFilter
        If strPrefinedFilename.Trim().Length > 0 Then
            dd.FileName = GetFileNameFromFullName(strPrefinedFilename)
        End If
        If strPredefinedFolder.Trim.Length > 0 Then
            dd.InitialDirectory = strPredefinedFolder
        End If

        Dim mr As DialogResult = dd.ShowDialog(Me)
        If mr = DialogResult.OK Then
            result = dd.FileName
        End If
        dd.Dispose()
        dd = Nothing

        Return result
    End Function
    Private Function FileMenu_SaveDialog(strPredefinedFilename As String, strPredefinedFolder As String) As String

        Dim strFilter As String
        Dim strFileExt As String

        strFileExt = m_strDefaultExtension
        ' Normalises the extension into a wildcard pattern: ".tif" becomes "*.tif", giving the
        ' filter "*.tif|*.tif|*.*|*.*". The pattern is also passed as DefaultExt.
        If strFileExt.StartsWith("*") = False Then strFileExt = "*" & strFileExt
        strFilter = strFileExt & "|" & strFileExt & "|*.*|*.*"
        Dim sResult As String = SaveFilenameDialog(strFileExt, strFilter, strPredefinedFilename, strPredefinedFolder)
        Return sResult
    End Function
    Private Function FileMenu_ExportToPDFDialog(strPredefinedFilename As String, strPredefinedFolder As String) As String
        Dim result As String
        ' The extension and filter come from GetLanguage with ".pdf" and "*.pdf|*.pdf" as the
        ' fallbacks.
        Dim strFileExt As String = GetLanguage("MPV_ExportPDFDefaultExt", ".pdf")
        Dim strFilter As String = GetLanguage("MPV_ExportPDFFilter_Text", "*.pdf|*.pdf")
        result = SaveFilenameDialog(strFileExt, strFilter, strPredefinedFilename, strPredefinedFolder)
        Return result
    End Function
    Private Function FileMenu_ExportToJPGDialog(strPredefinedFilename As String, strPredefinedFolder As String) As String
        Dim result As String
        Dim strFileExt As String = GetLanguage("MPV_ExportJPGDefaultExt", ".jpg")
        Dim strFilter As String = GetLanguage("MPV_ExportJPGFilter_Text", "*.jpg|*.jpg")
        result = SaveFilenameDialog(strFileExt, strFilter, strPredefinedFilename, strPredefinedFolder)
        Return result
    End Function
    Private Sub ShowContextMenu()

        ' Opens the options menu at the top-right corner of OptionsButton, in the control's own
        ' client coordinates.
        Dim x As Integer = OptionsButton.Left + OptionsButton.Width
        Dim y As Integer = OptionsButton.Top

        ContextMenuStrip_Options.Show(Me, New Point(x, y))
    End Sub

    ''' <summary>
    ''' When turned off, the first child of the carousel element is cast to a fill primitive and its
    ''' painting is switched off, the background bitmap is disposed, and the back colour is set to
    ''' white. When turned on, the image is loaded only if Carousel_Background.png exists next to
    ''' the application, but "1" is stored and the item is checked either way.
    ''' </summary>
    Private Sub UseCarouselBackgroundImage(bEnabled As Boolean)
        Dim element As Telerik.WinControls.Primitives.FillPrimitive

        If bEnabled = False Then

            element = TryCast(MyRadCarousel.CarouselElement.Children(0), Telerik.WinControls.Primitives.FillPrimitive)

            element.ShouldPaint = False
            If MyRadCarousel.BackgroundImage IsNot Nothing Then
                MyRadCarousel.BackgroundImage.Dispose()
                MyRadCarousel.BackgroundImage = Nothing
            End If
            ' Set background color
            MyRadCarousel.BackColor = Color.White

            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowBackgroundImage", "0")
        Else
            ' Set background image
            Dim strFilename As String = My.Application.Info.DirectoryPath & "\Carousel_Background.png"
            If File.Exists(strFilename) Then
                element = TryCast(MyRadCarousel.CarouselElement.Children(0), Telerik.WinControls.Primitives.FillPrimitive)

                element.ShouldPaint = False
                ' The bitmap is created from the file; the disabled branch disposes it when the
                ' option is turned off.
                MyRadCarousel.BackgroundImage = New System.Drawing.Bitmap(strFilename)
                MyRadCarousel.BackgroundImageLayout = ImageLayout.Stretch

            End If
            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowBackgroundImage", "1")


        End If
        ShowBackgroundImageToolStripMenuItem.Checked = bEnabled
    End Sub
    ''' <summary>
    ''' Reflection is set to a third of the item height (0.333) or 0. Each item is invalidated so
    ''' the change is drawn without waiting for a rebuild.
    ''' </summary>
    Private Sub UseReflection(bEnabled As Boolean)
        If bEnabled Then
            MyRadCarousel.ItemReflectionPercentage = 0.333
            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowReflection", "1")
        Else
            MyRadCarousel.ItemReflectionPercentage = 0
            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowReflection", "0")
        End If

        ' Refresh items
        For i As Integer = 0 To MyRadCarousel.Items.Count - 1

            MyRadCarousel.Items(i).Invalidate()
        Next
        ShowReflectionToolStripMenuItem.Checked = bEnabled
        MyRadCarousel.Refresh()
        MyRadCarousel.Invalidate()

    End Sub
    ''' <summary>
    ''' Thumbnail edge is 300 when enabled and 200 when disabled; the new size applies to thumbnails
    ''' created afterwards.
    ''' </summary>
    Private Sub UseBigThumbs(bEnabled As Boolean)
        ' Only the size is set here; the caller rebuilds the thumbnails with DC_RefreshCarousel.
        If bEnabled Then
            m_ThumbSize = New System.Drawing.Size(300, 300)
            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowBigThumbs", "1")
        Else
            m_ThumbSize = New System.Drawing.Size(200, 200)
            RaiseEvent WriteRegistry(strRegistryFolderName, "ShowBigThumbs", "0")
        End If
        ShowBigThumbsToolStripMenuItem.Checked = bEnabled
    End Sub

    Private Sub ShowBackgroundImageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowBackgroundImageToolStripMenuItem.Click

        ' The current check state decides the new value: a checked item turns the option off. The
        ' Use* method then updates the check mark itself.
        If ShowBackgroundImageToolStripMenuItem.Checked Then
            UseCarouselBackgroundImage(False)
        Else
            UseCarouselBackgroundImage(True)
        End If
    End Sub

    Private Sub ShowReflectionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowReflectionToolStripMenuItem.Click
        If ShowReflectionToolStripMenuItem.Checked Then
            UseReflection(False)
        Else
            UseReflection(True)
        End If
    End Sub

    Private Sub ShowBigThumbsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowBigThumbsToolStripMenuItem.Click
        If ShowBigThumbsToolStripMenuItem.Checked Then
            UseBigThumbs(False)
        Else
            UseBigThumbs(True)
        End If

        ' After the size change, every thumbnail is regenerated and the zoom is reset. Selecting
        ' the last item, pausing 200 ms and then selecting the first makes the carousel end on the
        ' first page.
        Cursor = Cursors.WaitCursor
        DC_RefreshCarousel()
        ResetZoomValue()

        SetAllPagesVisible()

        DC_SelectLastItem()
        System.Threading.Thread.Sleep(200)

        DC_SelectFirstItem()
        Me.Refresh()
        Cursor = Cursors.Default
    End Sub
    Private Sub ZoomInToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ZoomInToolStripMenuItem.Click
        ZoomIn()
    End Sub
    Private Sub ZoomOutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ZoomOutToolStripMenuItem.Click
        ZoomOut()
    End Sub
    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ZoomFit()
    End Sub

    Private Sub Multipage_Viewer_Resize(sender As System.Object, e As System.EventArgs)

        ' AnimationFrames is taken from the control width through LinearRescale, with the
        ' arguments 300–2000 for width and 15–40 for frames.
        MyRadCarousel.AnimationFrames = LinearRescale(Me.Width, 300, 2000, 15, 40, True)
    End Sub
    Private Sub MyRadCarousel_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MyRadCarousel.MouseDoubleClick

        ' Ignored while the carousel lock is set, like the navigation keys.
        If m_bLockCarousel Then Exit Sub

        ZoomFit()

    End Sub
    Private Sub MyRadCarousel_SizeChanged(sender As System.Object, e As System.EventArgs) Handles MyRadCarousel.SizeChanged
        ' Keeps Label1 50 px above the bottom of the carousel when it is resized.
        Label1.Top = CInt(Me.MyRadCarousel.Height - Label1.Height - 50)

        If m_bViewerMode = True Then
            ' Zooming in one step and back out one step leaves m_iZoomValue unchanged, but
            ' UpdateOnZoomChanged runs twice, so the view is laid out again for the new size.
            ChangeZoomValue(1, False)
            UpdateOnZoomChanged()
            ChangeZoomValue(-1, False)
            UpdateOnZoomChanged()
        End If

        If Not MyProgressbar Is Nothing Then
            Try

                ' Centres the progress bar in the control: a width of 800 with a 200 px bar gives
                ' Left = 300. Layout errors here are swallowed so a resize never throws.
                MyProgressbar.Left = CInt((Me.Width - MyProgressbar.Width) / 2)
                MyProgressbar.Top = CInt((Me.Height - MyProgressbar.Height) / 2)
            Catch ex As Exception

            End Try
        End If
        If Not MyRadWaitingBar Is Nothing Then
            Try
                MyRadWaitingBar.Left = CInt((Me.Width - MyRadWaitingBar.Width) / 2)
                MyRadWaitingBar.Top = CInt((Me.Height - MyRadWaitingBar.Height) / 2)
            Catch ex As Exception

            End Try
        End If

        ' Button1 is kept 10 px in from the carousel's bottom-right corner, and OptionsButton 10
        ' px in from its bottom-left corner.
        Button1.Location = New Point(CInt(Me.MyRadCarousel.Width) - CInt(Button1.Width) - 10, CInt(Me.MyRadCarousel.Height) - CInt(Button1.Height) - 10)

        ' Options button location
        OptionsButton.Location = New Point(10, CInt(Me.MyRadCarousel.Height) - CInt(OptionsButton.Height) - 10)

    End Sub

    Private Sub DebugOutput_Carousel(strMethodName As String)

    End Sub

    ''' <summary>
    ''' Each key first checks the carousel lock and exits while it is set, so no navigation or zoom
    ''' key takes effect during a lock. Keys not listed fall through without action.
    ''' </summary>
    Private Sub MyRadCarousel_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MyRadCarousel.PreviewKeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Left
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselPrev)
            Case System.Windows.Forms.Keys.Right
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselNext)
            Case System.Windows.Forms.Keys.Up
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_ViewerZoomIn)
            Case System.Windows.Forms.Keys.Down
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_ViewerZoomOut)
            Case System.Windows.Forms.Keys.Home
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselPos1)
            Case System.Windows.Forms.Keys.[End]
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselEnd)
            Case System.Windows.Forms.Keys.PageUp
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselPrev10)
            Case System.Windows.Forms.Keys.PageDown
                If m_bLockCarousel Then Exit Sub
                ProcessKeyCommand(KeyCommand.key_CarouselNext10)
            Case System.Windows.Forms.Keys.Enter
                If m_bLockCarousel Then Exit Sub
                ZoomFit()
                Exit Select


        End Select
    End Sub

    Private Sub OverviewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OverviewToolStripMenuItem.Click
        ' Steps out one zoom level at a time, updating after each step, until m_iZoomValue is 0 or
        ' below: a zoom of 3 takes three steps. It depends on ChangeZoomValue(-1) lowering
        ' m_iZoomValue.
        While m_iZoomValue > 0
            ChangeZoomValue(-1, False)
            UpdateOnZoomChanged()
        End While
    End Sub

    Private Sub OptionsButton_Click(sender As System.Object, e As System.EventArgs) Handles OptionsButton.Click
        ShowContextMenu()
    End Sub

    ''' <summary>
    ''' Rebuilds every item image at the current m_ThumbSize by regenerating each thumbnail file
    ''' from its original, then puts the same items back into the carousel. The carousel is hidden
    ''' and its element is in update mode while this runs.
    ''' </summary>
    Private Sub DC_RefreshCarousel()


        ' The items are copied into a separate collection first, because Items.Clear empties the
        ' live collection that the loop below reads.
        Dim m_CarouselItemsArray As New RadItemCollection(MyRadCarousel.Items)

        MyRadCarousel.Visible = False

        MyRadCarousel.Items.Clear()
        MyRadCarousel.CarouselElement.BeginUpdate()

        For i As Integer = 0 To m_CarouselItemsArray.Count - 1 Step 1
            ' Every item must be a RadButtonElement, or DirectCast throws. Items tagged "Dummy"
            ' keep their image and are added back unchanged.
            Dim itm As RadButtonElement = DirectCast(m_CarouselItemsArray.Item(i), RadButtonElement)
            ' Remove dummy page
            If (itm.Tag = "Dummy") = False Then
                ' load big thumbs (after a Thumbs_Refresh)
                Dim strCurrentFiletag As String = CType(itm.Tag, String)
                Dim strThumbFilename As String = m_strTempPath & "\thumbs\" & GetFileNameFromFullName(strCurrentFiletag)

                GetThumbFromOriginalFile(strCurrentFiletag, strThumbFilename)
                Dim img As Image = CreateNewThumb(strThumbFilename)

                ' The previous thumbnail is disposed only after the new one is assigned, and only
                ' when it is a different instance, so the item never holds a disposed image.
                Dim oldImg As Image = DirectCast(itm, RadButtonItem).Image
                DirectCast(itm, RadButtonItem).Image = img
                If oldImg IsNot Nothing AndAlso oldImg IsNot img Then oldImg.Dispose()
            End If

        Next

        MyRadCarousel.Items.AddRange(m_CarouselItemsArray)

        MyRadCarousel.CarouselElement.EndUpdate()

        MyRadCarousel.Visible = True

        UpdateLabelsAndTrackbar()
    End Sub
    Private Sub m_TimerScanRequest_Tick(sender As System.Object, e As System.EventArgs) Handles m_TimerScanRequest.Tick
        ' Disabled before raising the event, so a handler that runs long or re-enables the timer
        ' does not cause a second ScanRequest from this tick.
        m_TimerScanRequest.Enabled = False
        RaiseEvent ScanRequest()
    End Sub
#Region "Carousel Lock"



    ''' <summary>
    ''' Assigning a new timer to this WithEvents field connects its Tick to
    ''' m_tmrUnlockCarousel_Tick; setting the field to Nothing disconnects the previous timer.
    ''' </summary>
    Private WithEvents m_tmrUnlockCarousel As System.Windows.Forms.Timer
    ''' <summary>
    ''' Sets the lock and starts a 5000 ms timer that clears it. Calling it again while locked stops
    ''' the old timer and starts a new one, so the lock lasts five seconds from the last call.
    ''' </summary>
    Private Sub LockCarousel()

        ' REtrigger
        If m_tmrUnlockCarousel IsNot Nothing Then
            m_tmrUnlockCarousel.Enabled = False
            m_tmrUnlockCarousel = Nothing
        End If
        m_bLockCarousel = True
        m_tmrUnlockCarousel = New System.Windows.Forms.Timer()
        m_tmrUnlockCarousel.Interval = 5000
        m_tmrUnlockCarousel.Enabled = True

    End Sub
    ''' <summary>
    ''' Does nothing when not locked. Otherwise it stops and disposes the timer before clearing the
    ''' flag, so no Tick can arrive after an explicit unlock.
    ''' </summary>
    Private Sub UnlockCarousel()

        If m_bLockCarousel = False Then Exit Sub
        If m_tmrUnlockCarousel IsNot Nothing Then
            m_tmrUnlockCarousel.Enabled = False
            m_tmrUnlockCarousel.Dispose()
            m_tmrUnlockCarousel = Nothing
        End If
        m_bLockCarousel = False
    End Sub
    Private Sub m_tmrUnlockCarousel_Tick(sender As System.Object, e As System.EventArgs) Handles m_tmrUnlockCarousel.Tick
        UnlockCarousel()
    End Sub

    ''' <summary>
    ''' Public entry point for the host: True starts or extends the five-second lock, False clears
    ''' it immediately.
    ''' </summary>
    Public Sub CarouselLock(bEnabled As Boolean)
        If bEnabled = True Then
            LockCarousel()
        Else
            UnlockCarousel()
        End If
    End Sub

#End Region


End Class
