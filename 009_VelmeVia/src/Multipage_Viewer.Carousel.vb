' Drives a Telerik carousel of page thumbnails inside the viewer control, together with the
' control's private temp folder and the progress and waiting overlays shown during long work. Each
' page is a button element whose Tag holds its image path, and hidden placeholder buttons tagged
' "Dummy" pad both ends of the carousel. Page index i maps to carousel item PageOffset + i, and
' CarouselSetIndex and CarouselGetIndex convert between the two numbering schemes. Every rebuild
' follows the same steps: copy the items into a RadItemCollection, clear and hide the carousel,
' edit the copy, then add it back between BeginUpdate and EndUpdate. Thumbnails are cached in the
' temp folder's thumbs subfolder, and a timer keeps that folder marked as recently accessed so the
' age-based cleanup of sibling folders leaves it alone.
Imports System.Windows.Forms
Imports System.Text
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.AtalaTypesEnum
Imports Atalasoft.Imaging.Print
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.ImageProcessing

Partial Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Refreshes the last-access time of the current temp folder on every tick.
    ''' InitDefaultTempFolder turns it on, and SetTempFolder turns it off again at its end.
    ''' </summary>
    Private WithEvents m_tmrTempFolderUpdate As System.Windows.Forms.Timer

    '-------------------------  Carousel ---------------------------------
#Region "Carousel unmanaged function call via char handle"

    ''' <summary>
    ''' Translates a page index into its carousel item by skipping the leading placeholders. Returns
    ''' an empty string when the index is outside the page range.
    ''' </summary>
    Public Function DC_GetPageFilename(ByVal iIndex As Integer) As String
        Dim strRet As String = ""

        If iIndex >= 0 And iIndex < DC_GetPageCount() Then
            strRet = MyRadCarousel.Items(PageOffset + iIndex).Tag
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' Takes a page index, not a raw item index. Out-of-range values are ignored, so the selection
    ''' can never land on a placeholder through this path.
    ''' </summary>
    Public Sub DC_SelectItem(ByVal Index As Integer)
        If Index >= 0 And Index < DC_GetPageCount() Then
            CarouselSetIndex(False, Index)
        End If
    End Sub

    Public Sub DC_SelectFirstItem()
        DC_SelectItem(0)
    End Sub

    Public Sub DC_SelectLastItem()
        DC_SelectItem(DC_GetPageCount() - 1)
    End Sub

    ''' <summary>
    ''' Builds one thumbnail button per file, placed between two runs of three placeholders. The
    ''' list is ByRef but is only read. If the carousel starts empty, the result is three
    ''' placeholders, the pages, then three placeholders. Any thumbnail missing from the thumbs
    ''' folder is generated first, so later loads reuse the cached files.
    ''' </summary>
    Public Sub DC_LoadPages(ByRef strFilenameList As List(Of String))
        Try
            Dim col As Telerik.WinControls.RadItemCollection
            col = New Telerik.WinControls.RadItemCollection(MyRadCarousel.Items)

            Dim iCounter As Integer = 0
            ' Remove dummy items
            For iCounter = col.Count - 1 To 0 Step -1
                Dim itm As Telerik.WinControls.RadItem
                itm = col.Item(iCounter)
                If itm.Tag = "Dummy" Then
                    col.RemoveAt(iCounter)
                End If
            Next

            MyRadCarousel.Visible = False
            MyRadCarousel.Items.Clear()

            MyRadCarousel.CarouselElement.BeginUpdate()

            Dim strFilename As String = ""
            Dim strFullFilename As String = ""
            Dim strThumbFilename As String = ""
            Dim RadButton As Telerik.WinControls.UI.RadButtonElement
            ' The progress step per file, e.g. 3 files gives 33.33, so the bar receives 33, 67 and
            ' 100 after Integer conversion. An empty list makes this Double infinity rather than
            ' throwing, and the loop then never runs.
            Dim fStepPerFile As Double = 100 / (strFilenameList.Count)

            DC_AddDummyButton(col, -1, "Dummy")
            DC_AddDummyButton(col, -1, "Dummy")
            DC_AddDummyButton(col, -1, "Dummy")

            For iCounter = 0 To strFilenameList.Count - 1
                strFilename = strFilenameList.Item(iCounter)

                PB_SetText(GetLanguage("MPV_LoadFile_Progress_Text", "loading page") & " " & (iCounter + 1).ToString)
                PB_SetProgress((iCounter + 1) * fStepPerFile)
                ' Generate filenames
                strFullFilename = m_strTempPath + GetFileNameFromFullName(strFilename)
                strThumbFilename = m_strTempPath + "\thumbs\" + GetFileNameFromFullName(strFilename)
                ' Create Thumbnail
                If IO.File.Exists(strThumbFilename) = False Then
                    GetThumbFromOriginalFile(strFullFilename, strThumbFilename)
                End If

                Dim img As Image = CreateNewThumb(strThumbFilename)
                ' Add RadButton for the image
                RadButton = New Telerik.WinControls.UI.RadButtonElement

                DC_InitRadButtonElement(RadButton, True)
                With RadButton
                    ' New buttons start hidden; the carousel's own display logic decides which
                    ' ones are shown.
                    .Visibility = Telerik.WinControls.ElementVisibility.Hidden
                    .Image = img
                    .Tag = strFullFilename
                    .TextImageRelation = TextImageRelation.TextAboveImage
                    .TextElement.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    .Font = New System.Drawing.Font("Verdana", 10)
                    .ForeColor = Color.WhiteSmoke
                    .Text = m_PagePrefix & " " & (iCounter + 1).ToString
                    ' Opens the image file when tooltips are enabled. An unreadable file throws
                    ' here and is rethrown to the caller by the Catch below.
                    .ToolTipText = DC_GetImageInfo(strFullFilename)
                End With

                col.Add(RadButton)
            Next

            DC_AddDummyButton(col, -1, "Dummy")
            DC_AddDummyButton(col, -1, "Dummy")
            DC_AddDummyButton(col, -1, "Dummy")

            MyRadCarousel.Items.AddRange(col)

            MyRadCarousel.CarouselElement.EndUpdate()
            MyRadCarousel.Visible = True
            col = Nothing

            UpdateLabelsAndTrackbar()
        Catch ex As Exception
            Beep()
            ' The update batch is closed and the carousel shown again; the caller reports the failure.
            MyRadCarousel.CarouselElement.EndUpdate()
            MyRadCarousel.Visible = True
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a single thumbnail button before the page currently at Index, or appends it after
    ''' every existing item (trailing placeholders included) when Index is -1. Unlike DC_LoadPages,
    ''' it sets no caption or font. Errors are not rethrown: the caller only hears a beep.
    ''' </summary>
    Public Sub DC_LoadPage(ByVal Index As Integer, ByVal strImgPath As String, ByVal strThumbPath As String)
        DebugOutput_Carousel("DC_LoadPage 1")
        ' An empty carousel gets its placeholders first, so that Index + PageOffset refers to a
        ' valid insertion point.
        If MyRadCarousel.Items.Count = 0 Then
            DC_LoadDummyButtons()
        End If
        DebugOutput_Carousel("DC_LoadPage 2")

        Dim col As Telerik.WinControls.RadItemCollection = Nothing
        Try
            col = New Telerik.WinControls.RadItemCollection(MyRadCarousel.Items)

            MyRadCarousel.Visible = False
            MyRadCarousel.Items.Clear()

            MyRadCarousel.CarouselElement.BeginUpdate()

            Dim Img As Image = CreateNewThumb(strThumbPath)
            Dim RadButton = New Telerik.WinControls.UI.RadButtonElement
            DC_InitRadButtonElement(RadButton, True)
            With RadButton
                .Visibility = Telerik.WinControls.ElementVisibility.Hidden
                .ToolTipText = DC_GetImageInfo(strImgPath)
                .AutoToolTip = True
                .Image = Img
                .Tag = strImgPath
            End With

            If Index = -1 Then
                col.Add(RadButton)
            Else
                ' Index is a page index; PageOffset turns it into the item position, so the new
                ' page takes number Index and later pages shift up by one.
                col.Insert(Index + PageOffset, RadButton)
            End If

            MyRadCarousel.Items.AddRange(col)

            MyRadCarousel.CarouselElement.EndUpdate()
            col = Nothing

            MyRadCarousel.Visible = True
            UpdateLabelsAndTrackbar()
        Catch ex As Exception
            Beep()
            ' The pages taken out are put back, the update batch is closed and the carousel shown
            ' again.
            If col IsNot Nothing AndAlso MyRadCarousel.Items.Count = 0 Then MyRadCarousel.Items.AddRange(col)
            MyRadCarousel.CarouselElement.EndUpdate()
            MyRadCarousel.Visible = True
        End Try

        DebugOutput_Carousel("DC_LoadPage 3")
    End Sub

    Public Sub DC_ShowScanButton(ByVal bVisible As Boolean, Optional ByVal ButtonText As String = "")
        Button1.Text = ButtonText
        Button1.Visible = bVisible
    End Sub

    ''' <summary>
    ''' Empties the carousel back to front, after clearing the selection with the raw index -1.
    ''' Switching to one visible item in virtual mode happens before removal, and any failure is
    ''' swallowed with a beep.
    ''' </summary>
    Public Sub DC_ReleasePages()
        Try
            MyRadCarousel.VisibleItemCount = 1
            MyRadCarousel.VirtualMode = True

            CarouselSetIndex(True, -1)
            For i As Integer = MyRadCarousel.Items.Count - 1 To 0 Step -1
                MyRadCarousel.Items.Remove(MyRadCarousel.Items(i))
            Next
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Placeholders have no border and show the empty thumbnail. Their Tag is the given Name, and
    ''' DC_LoadPages removes items tagged "Dummy" on reload. An Index of -1 appends; any other value
    ''' inserts at that raw position.
    ''' </summary>
    Private Sub DC_AddDummyButton(ByRef aCol As Telerik.WinControls.RadItemCollection, ByVal Index As Integer, ByVal Name As String)
        Dim RadButton = New Telerik.WinControls.UI.RadButtonElement
        DC_InitRadButtonElement(RadButton, False)
        RadButton.Image = ImageList.Images(1) ' Empty thumb
        RadButton.Tag = Name
        RadButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        If Index = -1 Then
            aCol.Add(RadButton)
        Else
            aCol.Insert(Index, RadButton)
        End If

    End Sub

    Private Sub DC_AddDummyButton(ByVal Index As Integer, ByVal Name As String)
        DC_AddDummyButton(MyRadCarousel.Items, Index, Name)
    End Sub

    ''' <summary>
    ''' Sets the shared look of both page and placeholder buttons. SuspendLayout and
    ''' ResumeLayout(True) make the property changes cost one layout pass. Callers override the
    ''' image and text settings afterwards.
    ''' </summary>
    Private Sub DC_InitRadButtonElement(ByRef RadButton As Telerik.WinControls.UI.RadButtonElement, Optional ByVal ShowBorder As Boolean = True)
        With RadButton
            .SuspendLayout()
            .ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
            .TextAlignment = System.Drawing.ContentAlignment.TopCenter
            .DisplayStyle = DisplayStyle.Text
            .TextImageRelation = TextImageRelation.ImageAboveText
            .ShowBorder = ShowBorder
            .ForeColor = Color.WhiteSmoke
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .BackColor = System.Drawing.Color.Transparent
            .ResumeLayout(True)
        End With
    End Sub

    ''' <summary>
    ''' Searches from the first page onward and selects the first item whose Tag matches, converting
    ''' back to a page index. A match among the trailing placeholders is rejected by the range check
    ''' in DC_SelectItem.
    ''' </summary>
    Private Sub DC_SelectItemByTag(ByVal strTag As String)
        For i As Integer = PageOffset To MyRadCarousel.Items.Count - 1
            If CarouselGetTag(i) = strTag Then
                DC_SelectItem(i - PageOffset)
                Exit For
            End If
        Next
    End Sub

    Private Sub DC_RemoveItemByTag(ByVal strTag As String)
        ' Scans backwards from the last page, skipping the trailing dummies. The matching item is
        ' selected, and that selected item is what gets removed; without a match nothing is.
        Dim bFound As Boolean = False
        For i As Integer = MyRadCarousel.Items.Count - 1 - PageOffset To PageOffset Step -1
            If CarouselGetTag(i) = strTag Then
                MyRadCarousel.SelectedItem = MyRadCarousel.Items(i)
                bFound = True
                Exit For
            End If
        Next

        ' All pages are hidden during the rebuild and shown again afterwards, even when nothing
        ' was removed.
        SetAllPagesInvisible()
        If bFound Then
            Dim col As Telerik.WinControls.RadItemCollection
            col = New Telerik.WinControls.RadItemCollection(MyRadCarousel.Items)

            ' Removes from the copy by reference. The carousel is then refilled from that copy
            ' while hidden and batched, the same pattern used by the loaders.
            col.Remove(MyRadCarousel.SelectedItem)
            MyRadCarousel.Visible = False
            MyRadCarousel.Items.Clear()

            MyRadCarousel.CarouselElement.BeginUpdate()
            MyRadCarousel.Items.AddRange(col)
            MyRadCarousel.CarouselElement.EndUpdate()

            MyRadCarousel.Visible = True
        End If
        SetAllPagesVisible()
    End Sub

    ''' <summary>
    ''' Produces a three-line tooltip, e.g. "Resolution:\t300 dpi", "Color depth:\t1 bit/pixel",
    ''' "Size:\t\t2480x3508 Pixel", with labels taken from GetLanguage. When tooltips are off it
    ''' returns at once without opening the file.
    ''' </summary>
    Private Function DC_GetImageInfo(ByVal strFilename As String) As String
        If m_bShowPageTooltip = False Then
            Return ""
        End If

        Dim sb As New StringBuilder

        'read file information
        Using img As New AtalaImage(strFilename)

            'append resolution
            sb.Append(GetLanguage("MPV_Tooltip_Resolution", "Resolution:") & vbTab)
            ' Only the horizontal resolution is reported.
            sb.Append(img.Resolution.X)
            sb.Append(" " & GetLanguage("MPV_Tooltip_dpi", "dpi"))
            sb.Append(vbNewLine)

            'append color depth
            sb.Append(GetLanguage("MPV_Tooltip_ColorDepth", "Color depth:") & vbTab)
            sb.Append(img.ColorDepth)
            ' Singular unit for 1-bit images, plural for any other depth.
            If img.ColorDepth = 1 Then
                sb.Append(" " & GetLanguage("MPV_Tooltip_bitperpixel", "bit/pixel"))
            Else
                sb.Append(" " & GetLanguage("MPV_Tooltip_bitsperpixel", "bits/pixel"))
            End If
            sb.Append(vbNewLine)

            'append size
            sb.Append(GetLanguage("MPV_Tooltip_Size", "Size:") & vbTab & vbTab)
            sb.Append(String.Format("{0}x{1} " & GetLanguage("MPV_Tooltip_pixel", "Pixel"), img.Width, img.Height))

        End Using

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Ctrl with the numeric keypad plus or minus zooms in or out. Both are ignored while
    ''' m_bLockCarousel is set.
    ''' </summary>
    Private Sub MyRadCarousel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyRadCarousel.KeyDown
        If e.Control Then
            If e.KeyCode = Keys.Add Then
                If m_bLockCarousel Then
                    Exit Sub
                End If

                ZoomIn()
            End If
            If e.KeyCode = Keys.Subtract Then
                If m_bLockCarousel Then
                    Exit Sub
                End If

                ZoomOut()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selection by iDelta raw items. A result outside -1 to Count-1 is silently ignored
    ''' by CarouselSetIndex.
    ''' </summary>
    Private Sub CarouselChangeIndex(ByVal iDelta As Integer)
        CarouselSetIndex(True, CarouselGetIndex(-1) + iDelta)
    End Sub

    ''' <summary>
    ''' With bRealIndex the value is a raw item index, and -1 clears the selection. Otherwise it is
    ''' a page index. The range test is applied to the value as passed, so page-index callers check
    ''' the page range themselves first.
    ''' </summary>
    Private Sub CarouselSetIndex(ByVal bRealIndex As Boolean, ByVal iIndex As Integer)
        If iIndex >= -1 And iIndex < MyRadCarousel.Items.Count Then
            If bRealIndex Then
                MyRadCarousel.SelectedIndex = iIndex
            Else
                ' Selecting the neighbouring item first makes the final assignment a real change,
                ' so SelectedIndexChanged handling runs even if the page was already selected.
                ' DoEvents lets each change be processed before the next one.
                MyRadCarousel.SelectedIndex = iIndex + PageOffset + 1
                Application.DoEvents()
                MyRadCarousel.SelectedIndex = iIndex + PageOffset
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The parameter is an Integer despite its name. -1 returns the raw item index and any other
    ''' value returns the page index; e.g. a raw index of PageOffset + 2 gives page 2.
    ''' </summary>
    Private Function CarouselGetIndex(ByVal bRealIndex As Integer) As Integer
        If bRealIndex = -1 Then
            Return MyRadCarousel.SelectedIndex
        Else
            Return MyRadCarousel.SelectedIndex - PageOffset
        End If

    End Function

    ''' <summary>
    ''' Steps forward and back to retrigger selection handling on the same item. At the last item
    ''' the forward step is rejected, so the net effect is one step back.
    ''' </summary>
    Private Sub CarouselSwitchIndex()
        CarouselChangeIndex(+1)
        CarouselChangeIndex(-1)
    End Sub

    Private Function CarouselGetCurrentTag() As String
        Return CarouselGetTag(CarouselGetIndex(-1))
    End Function

    Private Function CarouselGetTag(ByVal iIndex As Integer) As String
        ' Assumes a Tag is set. Items created in this file always carry one, either a path or the
        ' placeholder name.
        Return MyRadCarousel.Items(iIndex).Tag.ToString()
    End Function

    Private Sub DC_SetFocusCurrentElement()
        ' TryCast skips focusing when the selection is missing or is not a button element.
        Dim RadButton As Telerik.WinControls.UI.RadButtonElement = TryCast(MyRadCarousel.SelectedItem, Telerik.WinControls.UI.RadButtonElement)
        If RadButton IsNot Nothing Then
            RadButton.Focus()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Deletes every subfolder under the shared base folder whose last access is more than 10
    ''' minutes old, including its contents. Folders that cannot be deleted, such as ones in use,
    ''' are skipped silently. The folder in use here stays recent only while m_tmrTempFolderUpdate
    ''' keeps touching it.
    ''' </summary>
    Private Sub CleanupOldTempFolders()
        Dim strBaseFolder As String
        strBaseFolder = My.Computer.FileSystem.SpecialDirectories.Temp + "\sceye_DC\"

        If System.IO.Directory.Exists(strBaseFolder) = True Then
            Dim dtLastAccess As DateTime
            Dim dtCurrentime As DateTime

            For Each m_strFolder As String In System.IO.Directory.GetDirectories(strBaseFolder)
                dtLastAccess = System.IO.Directory.GetLastAccessTime(m_strFolder)
                dtCurrentime = DateTime.Now
                If DateDiff(DateInterval.Minute, dtLastAccess, dtCurrentime) > 10 Then
                    ' This folder is older than 10 minutes. It can be considered as inactive/not in use folder
                    ' Can be deleted
                    Try
                        System.IO.Directory.Delete(m_strFolder, True)
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Cleanup runs before this control's own folder exists, the GUID gives each
    ''' control a separate folder, and the timer is enabled only after SetTempFolder, because
    ''' SetTempFolder disables it.
    ''' </summary>
    Private Sub InitDefaultTempFolder()
        CleanupOldTempFolders()

        Dim strDefaultTemp = My.Computer.FileSystem.SpecialDirectories.Temp + "\sceye_DC\"
        strDefaultTemp = strDefaultTemp & GenerateGUID()
        SetTempFolder(strDefaultTemp)
        m_tmrTempFolderUpdate.Enabled = True
    End Sub

    Private Sub m_tmrTempFolderUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrTempFolderUpdate.Tick
        Try
            IO.Directory.SetLastAccessTime(m_strTempPath, DateTime.Now)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates the folder and then the thumbs, source and target subfolders, each one only if the
    ''' previous step succeeded. Every failure raises an ERROR message. m_strTempPath changes only
    ''' when all four exist; otherwise the previous path stays and False is returned.
    ''' </summary>
    Private Function SetTempFolder(ByVal strFolder As String) As Boolean
        Dim bRet As Boolean = False
        Dim bSubFolder As Boolean = False

        If IO.Directory.Exists(strFolder) = False Then
            Try
                IO.Directory.CreateDirectory(strFolder)
            Catch ex As Exception
                RaiseEvent Messages(ViewerMessages.ERROR, "Can't create folder: " & ex.Message)
            End Try
        End If

        If IO.Directory.Exists(strFolder) Then
            bSubFolder = False
            Try
                IO.Directory.CreateDirectory(strFolder & "\thumbs")
                bSubFolder = True
            Catch ex As Exception
                RaiseEvent Messages(ViewerMessages.ERROR, "Can't create folder: " & ex.Message)
            End Try

            If bSubFolder Then
                bSubFolder = False
                Try
                    IO.Directory.CreateDirectory(strFolder & "\source")
                    bSubFolder = True
                Catch ex As Exception
                    RaiseEvent Messages(ViewerMessages.ERROR, "Can't create folder: " & ex.Message)
                End Try

                If bSubFolder Then
                    bSubFolder = False
                    Try
                        IO.Directory.CreateDirectory(strFolder & "\target")
                        bSubFolder = True
                    Catch ex As Exception
                        RaiseEvent Messages(ViewerMessages.ERROR, "Can't create folder: " & ex.Message)
                    End Try
                End If

            End If

            If bSubFolder Then
                m_strTempPath = strFolder
                bRet = True
            End If
        End If

        If bRet Then
            ' The trailing backslash is required because callers build paths by appending a bare
            ' file name to m_strTempPath.
            If m_strTempPath.EndsWith("\") = False Then
                m_strTempPath = m_strTempPath & "\"
            End If

            CleanupFolders()
        End If

        ' Runs on success and failure alike, so the refresh timer is stopped until a caller
        ' re-enables it.
        m_tmrTempFolderUpdate.Enabled = False
        Return bRet
    End Function


#Region "Carousel events"

    Private Sub DC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyRadCarousel.SelectedIndexChanged
        ' Keeps the page trackbar in step with the carousel, using the page index rather than the
        ' raw index.
        RadTrackBar_Page.Value = CarouselGetIndex(0)
        ' Do not process this event when moving the trackbar programmatically in the viewer mode
        If m_bLockSelectedIndexChangedEvent = False Then
            ' In viewer mode, a user-driven page change resets the zoom. The lock flag suppresses
            ' this during programmatic moves, but labels and the trackbar are updated either way.
            If m_bViewerMode Then
                ResetZoomValue()
            End If
        End If

        UpdateLabelsAndTrackbar()
    End Sub

    Private Sub DC_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyRadCarousel.MouseClick
        If m_bLockCarousel Then
            Exit Sub
        End If

        ' Right-click opens the context menu at the click point, in carousel coordinates. All
        ' clicks are ignored while m_bLockCarousel is set.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim aPt As Point

            aPt = e.Location
            RadContextMenu.Show(MyRadCarousel, aPt)
        End If
    End Sub

#End Region

    '-------------------------  Progress NEW ---------------------------------
#Region "Progress Bar"
    Private Sub PB_InitTheme()
    End Sub

    ''' <summary>
    ''' Recreates the progress bar from scratch, centred over the control at 250 by 35 pixels. Any
    ''' previous instance is disposed first, so only one exists.
    ''' </summary>
    Private Sub PB_Init()
        If MyProgressbar IsNot Nothing Then
            MyProgressbar.Dispose()
            MyProgressbar = Nothing
        End If

        MyProgressbar = New RadProgressBar
        With MyProgressbar
            .Padding = New System.Windows.Forms.Padding(0)
            .Parent = Me
            .Width = 250
            .Height = 35
            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Dock = DockStyle.None
            .Anchor = AnchorStyles.None
            .BackColor = System.Drawing.Color.Transparent
            .ForeColor = System.Drawing.Color.Black
            .Margin = New System.Windows.Forms.Padding(0)
            .BackColor = System.Drawing.Color.Transparent
            .Text = ""
            .Visible = True
            .BringToFront()
        End With

        ' Outline just inside the 250 by 35 bar with each corner cut by a short diagonal; clipping
        ' the bar's region to it gives bevelled corners.
        Dim pn() As Point = _
            {New Point(2, 4), New Point(3, 3), New Point(4, 2), _
            New Point(246, 2), New Point(247, 3), New Point(248, 4), _
            New Point(248, 31), New Point(247, 32), New Point(246, 33), _
            New Point(4, 33), New Point(3, 32), New Point(2, 31), New Point(2, 4)}

        Dim path = New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        path.AddPolygon(pn)
        Dim aRegion As Region = New Region(path)

        MyProgressbar.Region = New Region(path)
    End Sub

    Private Sub PB_DeInit()
        If MyProgressbar IsNot Nothing Then
            MyProgressbar.Visible = False
            MyProgressbar.Dispose()
            MyProgressbar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates the bar on demand and clamps the value to 0..100. Reaching 100 starts PB_Timer,
    ''' whose tick disposes the bar, so the finished bar stays visible briefly.
    ''' </summary>
    Public Sub PB_SetProgress(ByVal percent As Integer)
        If MyProgressbar Is Nothing Then
            PB_Init()
        End If

        If percent < 0 Then
            percent = 0
        End If
        If percent > 100 Then
            percent = 100
        End If
        If percent = 100 Then
            PB_Timer.Enabled = True
        End If

        If MyProgressbar.Visible = False Then
            MyProgressbar.Visible = True
        End If
        MyProgressbar.Value1 = percent

        ' Repaints and pumps messages only at multiples of 5 or above 90, limiting repaint cost;
        ' e.g. 37 does not repaint, while 40 and 93 do.
        If percent Mod 5 = 0 Then ' Only refresh the progress bar if the percent value diviseable by 5
            MyProgressbar.Refresh()
            Application.DoEvents()
        Else
            If percent > 90 Then ' But near the end update the progress bar irrelevant of the percent value to avoid "jumping"
                MyProgressbar.Refresh()
                Application.DoEvents()
            End If
        End If
    End Sub

    Public Sub PB_SetText(ByVal Text As String)
        If MyProgressbar Is Nothing Then
            PB_Init()
        End If
        MyProgressbar.Text = Text
    End Sub

    ''' <summary>
    ''' Acts as a one-shot timer: it disables itself before removing the bar.
    ''' </summary>
    Private Sub PB_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Timer.Tick
        PB_Timer.Enabled = False
        If MyProgressbar IsNot Nothing Then
            PB_DeInit()
        End If
    End Sub

#End Region

    '-------------------------  waitingbar ---------------------------------
#Region "Waiting bar"
    Private Sub WB_InitTheme()
    End Sub

    ''' <summary>
    ''' Same creation, centring and bevelled region as PB_Init, applied to the waiting bar.
    ''' </summary>
    Private Sub WB_Init()
        If MyRadWaitingBar IsNot Nothing Then
            MyRadWaitingBar.Dispose()
            MyRadWaitingBar = Nothing
        End If

        MyRadWaitingBar = New RadWaitingBar

        With MyRadWaitingBar
            .Padding = New System.Windows.Forms.Padding(0)
            .Parent = Me
            .Width = 250
            .Height = 35

            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Dock = DockStyle.None
            .Anchor = AnchorStyles.None
            .BackColor = System.Drawing.Color.Transparent
            .ForeColor = System.Drawing.Color.Black
            .Margin = New System.Windows.Forms.Padding(0)
            .BackColor = System.Drawing.Color.Transparent
            .Text = ""
            .Visible = True
            .BringToFront()
        End With

        Dim pn() As Point = _
            {New Point(2, 4), New Point(3, 3), New Point(4, 2), _
            New Point(246, 2), New Point(247, 3), New Point(248, 4), _
            New Point(248, 31), New Point(247, 32), New Point(246, 33), _
            New Point(4, 33), New Point(3, 32), New Point(2, 31), New Point(2, 4)}

        Dim path = New System.Drawing.Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        path.AddPolygon(pn)
        Dim aRegion As Region = New Region(path)

        MyRadWaitingBar.Region = New Region(path)
    End Sub

    Public Sub WB_SetText(ByVal Text As String)
        If MyRadWaitingBar Is Nothing Then
            WB_Init()
        End If
        MyRadWaitingBar.Text = Text
    End Sub

    Public Sub WB_StartWaiting()
        If MyRadWaitingBar Is Nothing Then
            WB_Init()
        End If

        MyRadWaitingBar.Visible = True
        MyRadWaitingBar.StartWaiting()
    End Sub

    ''' <summary>
    ''' Creates the bar if none exists only so that it can be stopped and then disposed; afterwards
    ''' no waiting bar remains.
    ''' </summary>
    Public Sub WB_StopWaiting()
        If MyRadWaitingBar Is Nothing Then
            WB_Init()
        End If

        MyRadWaitingBar.Visible = False
        MyRadWaitingBar.EndWaiting()

        WB_DeInit()
    End Sub

    Public Sub WB_DeInit()
        If MyRadWaitingBar IsNot Nothing Then
            ' Detaches the bar from the control before disposing it, so the control's Controls
            ' collection no longer holds it.
            MyRadWaitingBar.Parent = Nothing

            MyRadWaitingBar.Dispose()
            MyRadWaitingBar = Nothing
        End If
    End Sub

#End Region

End Class
