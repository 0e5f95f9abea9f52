' Shows one carousel page enlarged in an Atalasoft WorkspaceViewer laid over the Telerik carousel,
' sized by an integer zoom level held in m_iZoomValue. ChangeZoomValue clamps that level and
' starts m_tmrZoom, whose tick calls UpdateOnZoomChanged; that closes the viewer when the level is
' below 1 and otherwise opens it with OpenWorkspaceViewer and sizes it with Viewer_SetZoom. Cut
' and crop edit the viewer's image, then RefreshCurrentPage writes it over the page file, rebuilds
' the thumbnail and replaces the carousel item. Viewer size and position come from the selected
' carousel button's scaled size, so a valid carousel selection is needed before opening. The fit
' routines step the level repeatedly and call UpdateOnZoomChanged directly after each step instead
' of waiting for the timer.
Imports System.IO

Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Document
Imports Atalasoft.Imaging.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Keyboard

Imports Atalasoft.Imaging
Imports System.Threading

Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' open DotImage viewer
    ''' </summary>
    Private Sub OpenWorkspaceViewer(ByVal zoomfactor As Double)
        ' Static flag that keeps its value between calls and blocks re-entry while a page is being
        ' opened; it is cleared on the early return for an already loaded page and at the end.
        Static bInProgress As Boolean = False

        Dim strTag As String
        Dim RatioThumb As Double
        Dim MaxThumb As Integer

        ' Without a selected carousel item there is no page to show.
        If CarouselGetIndex(-1) < 0 Then Return

        If bInProgress = True Then Return
        bInProgress = True

        strTag = CarouselGetCurrentTag()

        m_iOpenedIndex = CarouselGetIndex(-1)

        ' The same file is already in the viewer, so no second image is added to Images and the
        ' size is left alone; CloseWorkspaceViewer clears m_strLoadedPageFilename so the page can
        ' be loaded again after closing.
        If strTag.Equals(m_strLoadedPageFilename) = True Then
            bInProgress = False
            Return
        End If

        Viewer_LoadPage(strTag)

        Viewer_SetPosition()

        ' Viewer_SetZoom's own comments give 1 as ScrollBarVisibility.Disabled, so the viewer
        ' opens without scrollbars.
        WorkspaceViewer1.ScrollBarStyle = 1

        WorkspaceViewer1.Visible = True

        ' The viewer starts with the thumbnail's aspect ratio and longest side, e.g. thumb 200x300
        ' gives ratio 0.667, max 300 and size 200x300, and thumb 300x200 gives ratio 1.5 and size
        ' 300x200; with no button both sides are 100, giving 100x100.
        RatioThumb = GetSelectedButtonWidth / GetSelectedButtonHeight()
        MaxThumb = Math.Max(GetSelectedButtonWidth(), GetSelectedButtonHeight)

        If RatioThumb < 1 Then
            WorkspaceViewer1.Size = New Size(MaxThumb * RatioThumb, MaxThumb)
        Else
            WorkspaceViewer1.Size = New Size(MaxThumb, MaxThumb / RatioThumb)
        End If

        WorkspaceViewer1.AutoZoom = 1
        WorkspaceViewer1.AutoZoom = 0

        WorkspaceViewer1.BringToFront()

        ' Turns on the selection tool; Viewer_SetSelectionMode also cancels any selection left
        ' from an earlier page.
        Viewer_SetSelectionMode(True)

        ' A freshly loaded page has no unsaved edits; m_bViewerMode tells UpdateOnZoomChanged and
        ' the fit routines that the viewer is already open.
        m_bWorkspaceViewerDirty = False
        m_bViewerMode = True
        bInProgress = False

        WorkspaceViewer1.Focus()

    End Sub

    ''' <summary>
    ''' close DotImage viewer
    ''' </summary>
    Private Sub CloseWorkspaceViewer()
        ' With no image loaded nothing is reset, and the mode flags keep their values.
        If WorkspaceViewer1.Images.Count > 0 Then
            ' Unsaved edits are written back before the images are disposed, because
            ' RefreshCurrentPage reads WorkspaceViewer1.Image.
            If m_bWorkspaceViewerDirty Then
                RefreshCurrentPage(False)
            End If

            For ii As Integer = 0 To WorkspaceViewer1.Images.Count - 1
                If WorkspaceViewer1.Images(ii) IsNot Nothing Then
                    WorkspaceViewer1.Images(ii).Dispose()
                    WorkspaceViewer1.Images(ii) = Nothing
                End If
            Next
            ' After the list and undo history are cleared, m_iOpenedIndex = -1 turns any later
            ' RefreshCurrentPage into a no-op until a page is opened again.
            WorkspaceViewer1.Images.Clear()
            WorkspaceViewer1.Undos.Clear()
            m_strLoadedPageFilename = ""
            WorkspaceViewer1.Visible = False
            m_bViewerMode = False
            m_iOpenedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' save loaded page, replace orginal page, create new thumb in carousel
    ''' </summary>
    Private Sub RefreshCurrentPage(ByVal bLockEvents As Boolean)
        Dim iIndexOrg As Integer
        Dim strTagOrg As String

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' No page is open in the viewer, so there is nothing to write back.
        If m_iOpenedIndex = -1 Then Return

        iIndexOrg = m_iOpenedIndex

        ' Save Original Tag
        strTagOrg = CarouselGetTag(iIndexOrg)

        ' Save Page
        AS_SavePageToTiffFile(WorkspaceViewer1.Image, strTagOrg & "edited.tiff")
        ' The image is saved to a sibling file first (page.tif becomes page.tifedited.tiff), and
        ' the original is deleted and replaced by a rename only after that save has returned.
        System.IO.File.Delete(strTagOrg)
        System.IO.File.Move(strTagOrg & "edited.tiff", strTagOrg)

        ' Create and Save new ThumbNail
        AS_ExtractThumbnail(strTagOrg)

        ' Replace page
        DC_RemoveItemByTag(strTagOrg)

        ' The thumbnail path is m_strTempPath & "thumbs\" & the page's file name, e.g. page.tif
        ' gives <temp>thumbs\page.tif; the index passed is iIndexOrg - 3, as written.
        DC_LoadPage(iIndexOrg - 3, strTagOrg, m_strTempPath & "thumbs\" & GetFileNameFromFullName(strTagOrg))

        ' With bLockEvents True, m_bLockSelectedIndexChangedEvent is raised only while
        ' CarouselSwitchIndex runs; the cut and crop paths pass True.
        If bLockEvents = False Then
            CarouselSwitchIndex()
        Else
            m_bLockSelectedIndexChangedEvent = True
            CarouselSwitchIndex()
            m_bLockSelectedIndexChangedEvent = False
        End If
        SetAllPagesVisible()

        ' Marks the whole document as changed, separate from the viewer-only
        ' m_bWorkspaceViewerDirty.
        m_bDirty = True
        Me.Cursor = System.Windows.Forms.Cursors.Default

        MyRadCarousel.Refresh()
    End Sub

    ''' <summary>
    ''' VIEWER - Zoom out
    ''' </summary>
    Private Sub ZoomOut()
        ' Lowers the level by one, clamped at m_iZoomMinimum, and starts the timer that later
        ' applies it.
        ChangeZoomValue(-1)
    End Sub

    ''' <summary>
    ''' VIEWER - Zoom in
    ''' </summary>
    Private Sub ZoomIn()
        Static bInProgress As Boolean = False

        If bInProgress = True Then Return
        bInProgress = True
        ' Raises the level by one, clamped at m_iZoomMaximum; the redraw happens on the timer
        ' tick, not here.
        ChangeZoomValue(+1)

        bInProgress = False
    End Sub


    ''' <summary>
    ''' VIEWER - Zoom to best fit
    ''' </summary>
    Private Sub ZoomFit()
        ' No pages loaded, so there is nothing to fit.
        If DC_GetPageCount() = 0 Then Return
        ZoomRunBestFit()
    End Sub

    ''' <summary>
    ''' VIEWER - handle the scroll wheel event
    ''' </summary>
    Private Sub Multipage_Viewer_MouseWheel(sender As Object, e As MouseEventArgs)

        ' Wheel forward zooms in and wheel back zooms out, one level per event; a zero delta does
        ' nothing, and several events can change m_iZoomValue before one tick applies it.
        If e.Delta > 0 Then
            ZoomIn()
        ElseIf e.Delta < 0 Then
            ZoomOut()
        End If

    End Sub

    ''' <summary>
    ''' JUMP TO TAG
    ''' </summary>
    Private Sub PB_RadTrackBar_Page_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadTrackBar_Page.ValueChanged

        ' The track bar value is used directly as the carousel index.
        CarouselSetIndex(False, RadTrackBar_Page.Value)

    End Sub

    ''' <summary>
    ''' load requested page
    ''' </summary>
    Private Sub Viewer_LoadPage(ByVal strFilename As String)
        ' The filename is recorded before the file is read, so it stays set even when image
        ' decoding fails.
        m_strLoadedPageFilename = strFilename

        ' Opened read-only with FileShare.None; decoding errors are swallowed, which can leave
        ' Images empty, and later methods check Images.Count or Image for that.
        Using strm As New FileStream(strFilename, FileMode.Open, FileAccess.Read, FileShare.None)

            Try
                WorkspaceViewer1.Images.Add(New AtalaImage(strm))
            Catch ex As Exception
                ' do nothing   
            End Try
            strm.Close()
        End Using

        Viewer_CenterPic()
    End Sub

    Private Sub Viewer_SavePage(ByVal strFilename As String)


    End Sub

    ''' <summary>
    ''' Sets the picture position in the viewer tool
    ''' </summary>
    Private Sub Viewer_SetPosition()
        Dim PosLeft As Integer
        Dim PosTop As Integer

        ' Centers the viewer horizontally over the carousel, e.g. carousel 1000 and viewer 400
        ' give left 300.
        PosLeft = (MyRadCarousel.Width - WorkspaceViewer1.Width) / 2

        ' Vertical position comes from CalcTopValue, which blends the thumbnail's center with the
        ' control's center.
        PosTop = CalcTopValue(Me.Height, _
                              WorkspaceViewer1.Height, _
                              GetSelectedButtonHeight(), _
                              GetSelectedButtonTop)

        WorkspaceViewer1.Location = New Point(PosLeft, PosTop)

    End Sub

    ''' <summary>
    ''' set zoomvalue of the current page
    ''' </summary>
    Private Sub Viewer_SetZoom(ByVal iZoomValue As Integer)
        Dim dblZoom As Double
        Dim bSetScroll As Boolean = False
        Dim bVFit As Boolean
        Dim bHFit As Boolean
        Dim dblFaktor As Double
        Dim PicRatio As Double
        Dim maxthumb As Integer
        Dim newSize As Size

        If WorkspaceViewer1.Images.Count = 0 Then Return

        ' The argument is replaced by the shared m_iZoomValue, so the zoom follows that level
        ' whatever the caller passes.
        iZoomValue = m_iZoomValue
        WorkspaceViewer1.AutoZoom = 0

        ' Zoom = (thumb max side / image's longer side) x faktor^(level+2), so each level
        ' multiplies the zoom by faktor; e.g. with m_iZoomMaximum 10, faktor is 1.3, and a
        ' 3000-wide landscape image with a 300 thumb gives 0.1 x 1.3^3 = 0.2197 at level 1.
        dblFaktor = (m_iZoomMaximum + 3) / m_iZoomMaximum
        maxthumb = Math.Max(GetSelectedButtonWidth(), GetSelectedButtonHeight)

        If WorkspaceViewer1.Image.Width > WorkspaceViewer1.Image.Height Then
            PicRatio = maxthumb / WorkspaceViewer1.Image.Width
            dblZoom = PicRatio * (dblFaktor ^ (iZoomValue + 2))
        Else
            PicRatio = maxthumb / WorkspaceViewer1.Image.Height
            dblZoom = PicRatio * (dblFaktor ^ (iZoomValue + 2))
        End If

        ' Calculate Zoom Percent change
        bSetScroll = False
        bVFit = False
        bHFit = False
        ' The three flags start False; only bSetScroll is read afterwards to choose the scrollbar
        ' style.
        newSize = CalcNewViewerSize(iZoomValue, bHFit, bVFit, bSetScroll)

        ' Layout is suspended while zoom and size change, so the viewer lays out once at
        ' ResumeLayout(True).
        WorkspaceViewer1.SuspendLayout()
        WorkspaceViewer1.Zoom = dblZoom

        WorkspaceViewer1.Size = newSize

        ' Scrollbars appear only when CalcNewViewerSize reports they are needed, and the style is
        ' written only when it differs from the current one.
        If bSetScroll = True Then
            If WorkspaceViewer1.ScrollBarStyle <> ScrollBarVisibility.Both Then ' 2 Then
                WorkspaceViewer1.ScrollBarStyle = ScrollBarVisibility.Both '2 '
            End If
        Else
            If WorkspaceViewer1.ScrollBarStyle <> ScrollBarVisibility.Disabled Then ' 1 Then
                WorkspaceViewer1.ScrollBarStyle = ScrollBarVisibility.Disabled ' 1 '
            End If
        End If

        WorkspaceViewer1.ResumeLayout(True)

        ' Recenters the image first and then repositions the viewer, because its size has just
        ' changed.
        Viewer_CenterPic()
        Viewer_SetPosition()

        m_bViewerMode = True

    End Sub

    ''' <summary>
    ''' Center the choosen picture in the Viewport
    ''' </summary>
    Private Sub Viewer_CenterPic()
        Dim ImagePosx As Integer
        Dim ImagePosy As Integer
        Dim ImageWidth As Integer
        Dim ImageHeight As Integer
        Dim ViewportWidth As Integer
        Dim ViewportHeight As Integer
        Dim ZoomFactor As Double

        ' Nothing to center without an image.
        If WorkspaceViewer1.Images Is Nothing Then Return
        If WorkspaceViewer1.Images.Count = 0 Then Return

        ImageWidth = WorkspaceViewer1.Images(0).Width
        ImageHeight = WorkspaceViewer1.Images(0).Height

        ViewportWidth = WorkspaceViewer1.Width
        ViewportHeight = WorkspaceViewer1.Height

        ImagePosx = (ViewportWidth - ImageWidth) / 2
        ImagePosy = (ViewportHeight - ImageHeight) / 2

        ZoomFactor = WorkspaceViewer1.Zoom

        ' The scroll offset is half the gap between viewport and zoomed image, e.g. viewport 400
        ' and a 1000-wide image at zoom 0.5 give (400-500)/2 = -50; only the first image is
        ' measured.
        WorkspaceViewer1.ScrollPosition = New Point( _
                                                    (ViewportWidth - ImageWidth * ZoomFactor) / 2, _
                                                    (ViewportHeight - ImageHeight * ZoomFactor) / 2)

    End Sub

    ''' <summary>
    ''' enable/disable selection tools
    ''' </summary>
    Private Sub Viewer_SetSelectionMode(ByVal bEnabled As Boolean)

        ' Any open selection is cancelled before the tool changes, so no old rectangle stays on
        ' screen.
        If WorkspaceViewer1.Selection IsNot Nothing Then
            WorkspaceViewer1.Selection.Cancel()
        End If

        If bEnabled = True Then
            WorkspaceViewer1.MouseTool = MouseToolType.Selection
        Else
            WorkspaceViewer1.MouseTool = MouseToolType.None
        End If

    End Sub

    ''' <summary>
    ''' displays context menu for selection
    ''' </summary>
    Private Sub Viewer_ContextMenu(ByVal bShow As Boolean, ByVal aPosition As Point)

        ' The menu is only shown or hidden while a selection object exists.
        If WorkspaceViewer1.Selection Is Nothing Then Return

        If bShow Then
            ContextMenuStrip1.Show(Me, aPosition)
        Else
            ContextMenuStrip1.Hide()
        End If
    End Sub

    ''' <summary>
    ''' WORKSPACE VIEWER - Cut selection
    ''' </summary>
    Private Sub AusschneidenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AusschneidenToolStripMenuItem.Click

        ' The menu is hidden before cutting; the Nothing position is not used when hiding.
        Viewer_ContextMenu(False, Nothing)
        Viewer_CutSelection()

    End Sub

    ''' <summary>
    ''' WORKSPACE VIEWER - Crop selection
    ''' </summary>
    Private Sub ZuschneidenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZuschneidenToolStripMenuItem.Click

        Viewer_ContextMenu(False, Nothing)
        Viewer_CropSelection()

    End Sub


    '****************************************************************
    ' MOUSE TOOLS
    '****************************************************************

    Private Sub WorkspaceViewer1_KeyDown(sender As Object, e As KeyEventArgs) Handles WorkspaceViewer1.KeyDown

        ' Holding Ctrl while the magnifier is active switches to rectangle selection.
        If e.Control = True Then
            If m_MouseTool = MouseToolType.Magnifier Then
                m_MouseTool = MouseToolType.Selection
                WorkspaceViewer1.MouseTool = m_MouseTool
            End If
        End If
    End Sub

    Private Sub WorkspaceViewer1_KeyUp(sender As Object, e As KeyEventArgs) Handles WorkspaceViewer1.KeyUp

        ' Releasing any key returns the tool to the magnifier.
        If m_MouseTool <> MouseToolType.Magnifier Then
            m_MouseTool = MouseToolType.Magnifier
            WorkspaceViewer1.MouseTool = m_MouseTool
        End If

    End Sub

    Private Sub WorkspaceViewer1_MouseDown(sender As Object, e As MouseEventArgs) Handles WorkspaceViewer1.MouseDown
        ' Focus is taken on click so the KeyDown and KeyUp handlers above receive keys.
        WorkspaceViewer1.Focus()
    End Sub

    Private Sub WorkspaceViewer1_MouseToolChanged(sender As Object, e As EventArgs) Handles WorkspaceViewer1.MouseToolChanged

    End Sub

    Private Sub WorkspaceViewer1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WorkspaceViewer1.MouseUp
        Dim m_RightClickPoint As Point

        ' Releasing the left button with the selection tool opens the selection menu; e.X/e.Y are
        ' moved into this control's coordinates by adding the viewer's Left and Top. A right click
        ' opens RadContextMenu relative to the viewer.
        If e.Button = MouseButtons.Left And WorkspaceViewer1.MouseTool = MouseToolType.Selection Then

            Viewer_ContextMenu(True, New Point(WorkspaceViewer1.Left + e.X, WorkspaceViewer1.Top + e.Y))

        ElseIf e.Button = MouseButtons.Right Then

            m_RightClickPoint = e.Location
            RadContextMenu.Show(WorkspaceViewer1, m_RightClickPoint)

        End If

    End Sub



    ''' <summary>
    ''' WORKSPACE VIEWER - cut the selection
    ''' </summary>
    Private Sub Viewer_CutSelection()
        Dim selectionRectangle As Rectangle

        ' Edits apply only while the viewer is open.
        If m_bViewerMode = False Then Return
        ' Get the current selection rectangle
        selectionRectangle = WorkspaceViewer1.Selection.Bounds

        ' Selections under 5 pixels wide or high are discarded as accidental clicks.
        If selectionRectangle.Width < 5 Or WorkspaceViewer1.Selection.Bounds.Height < 5 Then
            WorkspaceViewer1.Selection.Cancel()
        Else
            ' "Cut" paints the selected area white and keeps the image size.
            WorkspaceViewer1.Image.FillRectangle(WorkspaceViewer1.Selection.Bounds, Color.White)

            WorkspaceViewer1.ApplyCommand(New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(90))
            WorkspaceViewer1.ApplyCommand(New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(-90))

            WorkspaceViewer1.Update()

            ' Raises the level by one without starting the timer.
            ChangeZoomValue(1, False)

            WorkspaceViewer1.Selection.Cancel()

            Viewer_CenterPic()

            ' Both dirty flags are set, then RefreshCurrentPage(True) writes the edit to disk and
            ' swaps the carousel item while carousel events are locked.
            m_bWorkspaceViewerDirty = True
            m_bDirty = True
            RefreshCurrentPage(True)
        End If

        ' The magnifier is restored whether or not anything was cut.
        If m_MouseTool <> MouseToolType.Magnifier Then
            m_MouseTool = MouseToolType.Magnifier
            WorkspaceViewer1.MouseTool = m_MouseTool
        End If
    End Sub

    ''' <summary>
    ''' WORKSPACE VIEWER - crop the selection
    ''' </summary>
    Private Sub Viewer_CropSelection()
        Dim selectionRectangle As Rectangle

        If m_bViewerMode = False Then Return
        ' Get the current selection rectangle
        selectionRectangle = WorkspaceViewer1.Selection.Bounds

        If selectionRectangle.Width < 5 Or WorkspaceViewer1.Selection.Bounds.Height < 5 Then
            WorkspaceViewer1.Selection.Cancel()
        Else
            ' The crop is applied with the undo name "CropToSelection".
            WorkspaceViewer1.ApplyCommand(New Atalasoft.Imaging.ImageProcessing.CropCommand(WorkspaceViewer1.Selection.Bounds), "CropToSelection")

            ' Clean up the selection after a crop
            WorkspaceViewer1.Selection.Cancel()
            ' The viewer is resized to the cropped image at the current zoom, e.g. a 600x400 crop
            ' at zoom 0.5 gives 300x200.
            WorkspaceViewer1.Width = WorkspaceViewer1.Image.Width * WorkspaceViewer1.Zoom
            WorkspaceViewer1.Height = WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom

            WorkspaceViewer1.Refresh()

            ' Unlike cut, the one-level increase is applied at once by UpdateOnZoomChanged instead
            ' of by the timer.
            ChangeZoomValue(1, False)
            UpdateOnZoomChanged()

            're-center the image within the viewer
            Viewer_CenterPic()

            m_bWorkspaceViewerDirty = True
            m_bDirty = True
            RefreshCurrentPage(True)
        End If

        If m_MouseTool <> MouseToolType.Magnifier Then
            m_MouseTool = MouseToolType.Magnifier
            WorkspaceViewer1.MouseTool = m_MouseTool
        End If
    End Sub

    ''' <summary>
    ''' WORKSPACE VIEWER - Copy selection to clipboard
    ''' </summary>
    Private Function Viewer_CopySelectionToClipboard(Optional bClearSelection As Boolean = True) As Boolean
        Dim selectionRectangle As Rectangle

        ' Returns False unless a bitmap was placed on the clipboard.
        Viewer_CopySelectionToClipboard = False

        If WorkspaceViewer1.Selection Is Nothing Then Return Viewer_CopySelectionToClipboard

        ' Get the current selection rectangle
        selectionRectangle = WorkspaceViewer1.Selection.Bounds

        ' Uses the same 5-pixel threshold; the crop runs on a clone in a temporary Workspace, so
        ' the viewer's image and undo history stay unchanged.
        If selectionRectangle.Width >= 5 And selectionRectangle.Height >= 5 Then
            Using T_Workspace = New Workspace
                T_Workspace.Image = WorkspaceViewer1.Image.Clone
                T_Workspace.ApplyCommand(New Atalasoft.Imaging.ImageProcessing.CropCommand(selectionRectangle))
                Clipboard.SetImage(T_Workspace.Image.ToBitmap())
                T_Workspace.Images.Clear()
                If T_Workspace.Image IsNot Nothing Then
                    T_Workspace.Image.Dispose()
                End If
            End Using
            Viewer_CopySelectionToClipboard = True
        End If

        ' The selection is cleared by default even when it was too small to copy.
        If bClearSelection = True Then WorkspaceViewer1.Selection.Cancel()

    End Function


    ''' <summary>
    ''' change the zoomvalue and display
    ''' </summary>
    Private Sub UpdateOnZoomChanged()

        ' No file has been loaded. Simply return
        If m_strLoadedFilename Is Nothing Then Return

        ' Levels below 1 mean carousel mode: the viewer is closed and the carousel shown.
        If m_iZoomValue < 1 Then

            If m_bViewerMode = True Then
                m_bViewerMode = False
                CloseWorkspaceViewer()
            End If
            MyRadCarousel.Visible = True

        Else

            ' Opens the viewer when the mode flag is off, and again when the flag is on but no
            ' image is loaded, e.g. after a failed decode.
            If m_bViewerMode = False Then OpenWorkspaceViewer(m_iZoomValue)
            If WorkspaceViewer1.Image Is Nothing Then OpenWorkspaceViewer(m_iZoomValue)

            Viewer_SetZoom(m_iZoomValue)
            ' Magnifier setup errors are swallowed so a zoom change still completes.
            Try
                SetMagnifierMouseToolZoom()
                WorkspaceViewer1.MouseTool = MouseToolType.Magnifier
            Catch ex As Exception
                'do nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' calculate the top position
    ''' </summary>
    Private Function CalcTopValue(ByVal HeightParent As Integer, _
                                  ByVal HeightImg As Integer, _
                                  ByVal HeightThumb As Integer, _
                                  ByVal PosThumb As Integer) As Integer

        Dim PosMitte As Integer
        Dim faktor As Double
        Dim pos As Integer


        ' Midpoint of the selected thumbnail on the vertical axis.
        PosMitte = PosThumb + HeightThumb / 2


        ' An image shorter than the thumbnail is centered on the thumbnail's midpoint.
        If HeightImg < HeightThumb Then
            Return PosMitte - HeightImg / 2
        End If

        ' An image taller than the parent is pinned to the top.
        If HeightParent < HeightImg Then
            Return 0
        End If

        ' Otherwise the center moves from the thumbnail midpoint toward the parent's middle in
        ' proportion to the image height, e.g. parent 800, image 400, midpoint 300: faktor 0.5,
        ' pos = 150 + 200 = 350, top = 350 - 200 = 150.
        faktor = HeightImg / HeightParent

        pos = (1 - faktor) * PosMitte + HeightParent / 2 * faktor

        Return pos - HeightImg / 2

    End Function

    ''' <summary>
    ''' returns the width of the selected button, 100 if there is none
    ''' </summary>
    Private Function GetSelectedButtonWidth() As Integer
        Dim size As System.Drawing.Size
        Dim iThumbZoom As Integer = 100

        size = GetSelectedButtonSize()
        ' GetSelectedButtonSize returns an empty Size when nothing is selected, which equals
        ' Nothing here, so the default 100 is used; a zero-sized button also gets 100.
        If size <> Nothing Then iThumbZoom = size.Width

        GetSelectedButtonWidth = iThumbZoom

    End Function

    ''' <summary>
    ''' returns the height of the selected button, 100 if there is none
    ''' </summary>
    Private Function GetSelectedButtonHeight() As Integer
        Dim size As System.Drawing.Size
        Dim iThumbZoom As Integer = 100

        size = GetSelectedButtonSize()
        ' Same fallback as the width: an empty size gives 100.
        If size <> Nothing Then iThumbZoom = size.Height

        GetSelectedButtonHeight = iThumbZoom
    End Function

    ''' <summary>
    ''' determines the size of choosen button  from the carousel
    ''' </summary>
    Private Function GetSelectedButtonSize() As System.Drawing.Size

        GetSelectedButtonSize = Nothing
        If CarouselGetIndex(-1) < 0 Then Return GetSelectedButtonSize

        ' The displayed size is the item's image size multiplied by its current scale transform in
        ' the carousel.
        Dim element As RadButtonElement = TryCast(MyRadCarousel.Items(CarouselGetIndex(-1)), RadButtonElement)
        GetSelectedButtonSize = New Size( _
                                 element.Image.Width * element.ScaleTransform.Width, _
                                 element.Image.Height * element.ScaleTransform.Height)
    End Function

    ''' <summary>
    ''' calculates the position of choosen button from the carousel
    ''' </summary>
    Private Function GetSelectedButtonPosition() As System.Drawing.Point
        ' An empty Point is returned when no carousel item is selected.
        GetSelectedButtonPosition = Nothing

        If CarouselGetIndex(-1) < 0 Then Return GetSelectedButtonPosition

        GetSelectedButtonPosition = New Point(GetSelectedButtonLeft, GetSelectedButtonTop)

    End Function

    ''' <summary>
    ''' calculates the left position of choosen thumb from the carousel
    ''' </summary>
    Private Function GetSelectedButtonLeft() As Integer
        ' Centers the thumbnail horizontally in this control.
        Return (Me.Width - GetSelectedButtonWidth()) / 2
    End Function

    ''' <summary>
    ''' calculates the top position of choosen thumb from the carousel
    ''' </summary>
    Private Function GetSelectedButtonTop() As Integer
        Dim ThumbHeight As Integer
        Dim topdis As Integer

        ThumbHeight = GetSelectedButtonHeight()

        ' The thumbnail center sits at carousel height x 666/1106, and half the thumb height is
        ' subtracted, e.g. a carousel 1106 high and a 300-high thumb give 666 - 150 = 516.
        topdis = (MyRadCarousel.Height * 666 / 1106) - (ThumbHeight / 2)
        GetSelectedButtonTop = topdis

    End Function


    '***********************************************************
    ' Zoom
    '***********************************************************

    ''' <summary>
    ''' VIEWER - Timer Zoom
    ''' </summary>
    Private Sub m_tmrZoom_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrZoom.Tick
        ' The timer is one-shot: it disables itself and then applies the accumulated zoom level
        ' once.
        m_tmrZoom.Enabled = False
        UpdateOnZoomChanged()
    End Sub

    ''' <summary>
    ''' set the Zoomvalue and enable the selection menu items
    ''' </summary>
    Private Sub ChangeZoomValue(ByVal iDelta As Integer, _
                                Optional bEnableTimer As Boolean = True)

        ' The level is clamped to m_iZoomMinimum..m_iZoomMaximum, e.g. maximum 10, value 9, delta
        ' +2 gives 10; a zero delta goes through the zoom-out branch.
        If iDelta > 0 Then
            ' Zoom In
            If m_iZoomValue + iDelta <= m_iZoomMaximum Then
                m_iZoomValue = m_iZoomValue + iDelta
            Else
                m_iZoomValue = m_iZoomMaximum
            End If
        Else
            ' Zoom Out
            If m_iZoomValue + iDelta >= m_iZoomMinimum Then
                m_iZoomValue = m_iZoomValue + iDelta
            Else
                m_iZoomValue = m_iZoomMinimum
            End If
        End If

        ' The selection menu items are enabled only at levels above 0, where the viewer is shown.
        If m_iZoomValue > 0 Then
            RMI_CropToSelection.Enabled = True
            RMI_SelectionCut.Enabled = True
            RMI_SelectionCopy.Enabled = True
        Else
            RMI_CropToSelection.Enabled = False
            RMI_SelectionCut.Enabled = False
            RMI_SelectionCopy.Enabled = False
        End If

        ' With bEnableTimer False the caller must apply the new level itself, as the fit routines
        ' and crop do through UpdateOnZoomChanged.
        If bEnableTimer = True Then m_tmrZoom.Enabled = True

    End Sub

    ''' <summary>
    ''' reset Zoomparameter for carousel and viewer
    ''' </summary>
    Private Sub ResetZoomValue()

        ' Level 0 makes UpdateOnZoomChanged close the viewer and show the carousel.
        m_iZoomValue = 0
        UpdateOnZoomChanged()

        MyRadCarousel.Refresh()

        'Context Menu - Disable Crop Selection
        RMI_CropToSelection.Enabled = False
        RMI_SelectionCut.Enabled = False
        RMI_SelectionCopy.Enabled = False
    End Sub

    ''' <summary>
    ''' calculates the best fit zoom for the viewer
    ''' </summary>
    Private Sub ZoomRunBestFit()
        Dim nIndex As Integer

        If DC_GetPageCount() = 0 Then Return

        nIndex = CarouselGetIndex(-1)
        If nIndex < 0 Then Return

        ' Reset

        If m_bViewerMode = False Then
            ' From carousel mode, the viewer is first opened at level 1 to get a zoom to measure.
            m_iZoomValue = 1
            OpenWorkspaceViewer(m_iZoomValue)
            Viewer_SetZoom(m_iZoomValue)
        End If

        If WorkspaceViewer1.Image Is Nothing Then Return

        ' If the zoomed image is larger than the carousel in either direction it shrinks, first by
        ' one level and then by two while the level is above 2 and it still does not fit.
        If WorkspaceViewer1.Image.Width * _
            WorkspaceViewer1.Zoom > MyRadCarousel.Width Or _
               WorkspaceViewer1.Image.Height * _
            WorkspaceViewer1.Zoom > MyRadCarousel.Height Then

            ChangeZoomValue(-1, False)
            UpdateOnZoomChanged()
            Do While m_iZoomValue > 2 AndAlso _
               (WorkspaceViewer1.Image.Width * WorkspaceViewer1.Zoom > MyRadCarousel.Width Or _
                WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom > MyRadCarousel.Height)
                ChangeZoomValue(-2, False)
                UpdateOnZoomChanged()
            Loop
        Else
            ' Otherwise it grows by two levels while the viewer is smaller than the carousel in
            ' both directions and below the maximum, stopping when CalcNewViewerSize reports that
            ' level+2 would need scrollbars.
            ChangeZoomValue(+1, False)
            UpdateOnZoomChanged()
            Do While WorkspaceViewer1.Width < MyRadCarousel.Width And _
                      WorkspaceViewer1.Height < MyRadCarousel.Height And _
                      m_iZoomValue < m_iZoomMaximum
                ChangeZoomValue(+2, False)
                UpdateOnZoomChanged()
                Dim bSetScroll As Boolean = False
                Dim bVFit As Boolean = False
                Dim bHFit As Boolean = False
                Dim newSize As Size = CalcNewViewerSize(m_iZoomValue + 2, bHFit, bVFit, bSetScroll)

                If bSetScroll = True Then Exit Do

            Loop
        End If


        ' A final apply, then the stored mouse tool and magnifier zoom are restored, since each
        ' UpdateOnZoomChanged sets the magnifier tool.
        UpdateOnZoomChanged()

        WorkspaceViewer1.MouseTool = m_MouseTool
        SetMagnifierMouseToolZoom()

    End Sub

    ''' <summary>
    ''' calculates the fit width zoom for the viewer
    ''' </summary>
    Private Sub ZoomRunFitWidth()
        Dim nIndex As Integer

        If DC_GetPageCount() = 0 Then Return

        nIndex = CarouselGetIndex(-1)
        If nIndex < 0 Then Return

        ' Reset
        If m_bViewerMode = False Then
            ' As in best fit, carousel mode first opens the viewer at level 1.
            m_iZoomValue = 1
            OpenWorkspaceViewer(m_iZoomValue)
            Viewer_SetZoom(m_iZoomValue)
        End If

        ' The shrink test looks at both dimensions, but the shrink loop below checks only the
        ' width.
        If WorkspaceViewer1.Image.Width * WorkspaceViewer1.Zoom > MyRadCarousel.Width Or _
            WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom > MyRadCarousel.Height Then

            ChangeZoomValue(-1, False)
            UpdateOnZoomChanged()
            Dim bStepped As Boolean = False
            Do While m_iZoomValue > 2 AndAlso _
                  (WorkspaceViewer1.Image.Width * WorkspaceViewer1.Zoom > MyRadCarousel.Width)
                ChangeZoomValue(-2, False)
                UpdateOnZoomChanged()
                bStepped = True
            Loop

            ' This undoes the last 2-step, if one was taken. It takes effect at the
            ' UpdateOnZoomChanged below, because the timer is not started.
            If bStepped Then ChangeZoomValue(+2, False)
        Else
            ' Grows by two levels while the viewer is narrower than the carousel, stopping when
            ' CalcNewViewerSize reports a horizontal fit for level+2.
            ChangeZoomValue(+1, False)
            UpdateOnZoomChanged()
            Do While WorkspaceViewer1.Width < MyRadCarousel.Width And _
                      m_iZoomValue < m_iZoomMaximum
                ChangeZoomValue(+2, False)
                UpdateOnZoomChanged()

                Dim bSetScroll As Boolean = False
                Dim bVFit As Boolean = False
                Dim bHFit As Boolean = False
                Dim newSize As Size = CalcNewViewerSize(m_iZoomValue + 2, bHFit, bVFit, bSetScroll)
                If bHFit = True Then Exit Do
            Loop
        End If

        ' Applies the final level, including any step undone by bStepped.
        UpdateOnZoomChanged()

        WorkspaceViewer1.MouseTool = m_MouseTool
        SetMagnifierMouseToolZoom()

    End Sub

    ''' <summary>
    ''' calculates the fit height zoom for the viewer
    ''' </summary>
    Private Sub ZoomRunFitHeight()
        Dim nIndex As Integer

        If DC_GetPageCount() = 0 Then Return

        nIndex = CarouselGetIndex(-1)
        If nIndex < 0 Then Return

        ' Reset
        If m_bViewerMode = False Then
            ' As in best fit, carousel mode first opens the viewer at level 1.
            m_iZoomValue = 1
            OpenWorkspaceViewer(m_iZoomValue)
            Viewer_SetZoom(m_iZoomValue)
        End If

        ' Grows while the carousel is taller than the zoomed image, stopping when
        ' CalcNewViewerSize reports a vertical fit for level+2; otherwise it shrinks by height
        ' only.
        If MyRadCarousel.Height > WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom Then
            ChangeZoomValue(+1, False)
            UpdateOnZoomChanged()
            Do While WorkspaceViewer1.Height < MyRadCarousel.Height And _
                                m_iZoomValue < m_iZoomMaximum
                ChangeZoomValue(+2, False)
                UpdateOnZoomChanged()
                Dim bSetScroll As Boolean = False
                Dim bVFit As Boolean = False
                Dim bHFit As Boolean = False
                Dim newSize As Size = CalcNewViewerSize(m_iZoomValue + 2, bHFit, bVFit, bSetScroll)
                If bVFit = True Then Exit Do

            Loop
        Else

            ChangeZoomValue(-1, False)
            UpdateOnZoomChanged()
            Dim bStepped As Boolean = False
            Do While m_iZoomValue > 2 AndAlso _
                  WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom > MyRadCarousel.Height
                ChangeZoomValue(-2, False)
                UpdateOnZoomChanged()
                bStepped = True
            Loop

            ' This undoes the last 2-step, if one was taken. It takes effect at the
            ' UpdateOnZoomChanged below, because the timer is not started.
            If bStepped Then ChangeZoomValue(+2, False)

        End If

        ' Applies the final level, including any step undone by bStepped.
        UpdateOnZoomChanged()

        WorkspaceViewer1.MouseTool = m_MouseTool
        SetMagnifierMouseToolZoom()

    End Sub

    Private Sub PageHeightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PageHeightToolStripMenuItem.Click
        ' The page-height menu item runs the fit-height routine.
        ZoomRunFitHeight()
    End Sub
End Class
