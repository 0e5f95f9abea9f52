' Drives a camera snapshot window: a list of stored capture profiles, a profile editor and a
' hotkey editor sit on three panels that are swapped in and out, while the camera control reports
' finished images and chosen settings back through events. Selecting a list row starts a 200 ms
' timer whose tick maps the row to a storage slot and pushes that profile's settings to the
' camera; the snapshot paths wait on m_bLockSelectedIndex until that tick has run. Editing works
' on a clone in m_tmpConfiguration, which camera setting events and editor controls update and
' which reaches m_storage only when the editor is confirmed. When an image arrives, the selected
' profile's TransferMode decides whether it goes to the clipboard as a bitmap, file or path, to
' the printer or to an external program, and clipboard modes then send the paste shortcut to the
' previously active window. The window paints its own title band and close button into a
' background bitmap and can be dragged by that band.
Imports AxSC_MenuCam
Imports norteTor.Module1

''' <summary>
''' The form's fields carry the state its handlers share: the active storage slot, the edit and
''' hotkey flags, the working copy and the selection lock.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Message and hit-test code sent together by the drag handler, so the system treats a press on
    ''' the painted title band like a press on a real caption.
    ''' </summary>
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const HT_CAPTION As Integer = &H2

    ''' <summary>
    ''' Frees the mouse from the panel before the caption message is sent, so the system's move loop
    ''' can take over the mouse.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("user32.dll")> _
    Private Shared Function ReleaseCapture() As Boolean
    End Function

    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As System.Runtime.InteropServices.HandleRef, ByVal Msg As UInteger, ByVal wParam As _
    System.IntPtr, ByVal lParam As String) As System.IntPtr


    ''' <summary>
    ''' Snapshot filter code last reported by the camera settings event (0 to 2); the constructor
    ''' starts it at 0.
    ''' </summary>
    Public iSnapshotFilter As Integer
    Public iSnapshotCompression As Integer
    ''' <summary>
    ''' Colour mode code 1 to 3 last reported by the camera settings event.
    ''' </summary>
    Public iColormode As Integer
    ''' <summary>
    ''' Follows the camera's sound setting: True when it reports 1, False when it reports 0,
    ''' unchanged for any other value.
    ''' </summary>
    Public bSnapshotSound As Boolean

    ''' <summary>
    ''' Storage slot of the active profile: 0 for the camera settings row at list index 1, 1 to 10
    ''' for list rows 3 to 12.
    ''' </summary>
    Public m_iSelectedProfile As Integer
    ''' <summary>
    ''' True while a profile or hotkey is being edited; double-click and Enter then take no snapshot
    ''' and Escape cancels instead of closing.
    ''' </summary>
    Public m_bEditMode As Boolean
    ''' <summary>
    ''' True only while the hotkey panel is shown; Form1_KeyDown then ignores digits and the Ctrl
    ''' shortcuts.
    ''' </summary>
    Public m_bHotkeyConfiguration As Boolean
    ''' <summary>
    ''' Set after Ctrl+L has switched the camera light by hand.
    ''' </summary>
    Public m_bOverwriteLightSwitch As Boolean
    ''' <summary>
    ''' Profile store; WithEvents so its GetLngText requests are answered from this form's
    ''' translation table.
    ''' </summary>
    Public WithEvents m_storage As clsProfileStorage
    ''' <summary>
    ''' Which hotkey box (0 or 1) received the last key press; decides which group is applied when
    ''' the hotkey panel is confirmed.
    ''' </summary>
    Dim m_iSelectedHotkey As Integer
    ''' <summary>
    ''' Last bitmap built by DrawBackground; it becomes the form's BackgroundImage and is disposed
    ''' when the next one replaces it.
    ''' </summary>
    Dim m_BackgroundImage As Bitmap
    ''' <summary>
    ''' Path of the latest image file from the camera, kept for the print handler, which loads it
    ''' when the print job asks for its page.
    ''' </summary>
    Dim m_strFilename As String

    ''' <summary>
    ''' Working copy of the profile being edited; Nothing outside edit mode. Settings events only
    ''' change it when it exists, and it reaches m_storage only through
    ''' Button_CloseEditProfile_Click.
    ''' </summary>
    Private WithEvents m_tmpConfiguration As clsProfileSettings


    ''' <summary>
    ''' One-shot debounce timer, replaced on every selection change; because the field is
    ''' WithEvents, assigning a new timer attaches the Tick handler to it.
    ''' </summary>
    Public WithEvents m_tmrListViewChanged As System.Windows.Forms.Timer
    ''' <summary>
    ''' True from a selection change until the timer tick has applied the new profile; the snapshot
    ''' paths poll it before reading m_iSelectedProfile.
    ''' </summary>
    Public m_bLockSelectedIndex As Boolean

    ''' <summary>
    ''' Remembers whether automatic white balance was last reported on, so switching it off runs the
    ''' manual calibration once per on-to-off change rather than on every event.
    ''' </summary>
    Dim m_bAutoWhiteBalanceActive As Boolean

    ''' <summary>
    ''' Rotation choice for captured images; None is -1 so the real rotations start at 0.
    ''' </summary>
    Public Enum Rotation As Integer
        None = -1
        Left90 = 0
        Right90 = 1
        UpsideDown180 = 2
    End Enum

    Public ImageRotation As Rotation
    Public iContrast As Integer

    ''' <summary>
    ''' Storage is created before InitializeComponent so it exists for any handler raised while the
    ''' designer code builds the controls; the flags then leave the form in plain profile mode with
    ''' no working copy.
    ''' </summary>
    Public Sub New()
        m_storage = New clsProfileStorage

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        iSnapshotFilter = 0
        iSnapshotCompression = 8
        iContrast = 0
        ImageRotation = Rotation.None

        m_bEditMode = False
        m_bHotkeyConfiguration = False
        m_bOverwriteLightSwitch = False

        m_tmpConfiguration = Nothing

        m_bLockSelectedIndex = False

    End Sub

    ''' <summary>
    ''' Runs only once a close has been let through, that is on a Windows shutdown or when
    ''' g_ForceClose is set.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EndApp()
    End Sub

    ''' <summary>
    ''' Every close request first hides the window; the close itself is cancelled unless Windows is
    ''' shutting down or g_ForceClose is True, so a normal close, Escape or the painted close button
    ''' only hides the form.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        HideApp(True, True)

        If e.CloseReason <> CloseReason.WindowsShutDown Then e.Cancel = Not g_ForceClose
    End Sub

    Private Sub AxCam1_NotifyImageReady(ByVal sender As Object, ByVal e As AxSC_MenuCam.__Cam_NotifyImageReadyEvent)
        ConsoleWrite("notifyimageready start")

        Dim strFilename As String = e.filename
        m_strFilename = strFilename
        Dim Profile As clsProfileSettings
        Profile = m_storage.GetItem(m_iSelectedProfile)

        HideTransfer()
        ConsoleWrite("after hide transfer")

        Dim bPastingNecessary As Boolean = False
        If Profile.TransferMode = 0 Then
            'bitmap
            CopyToClipboard(strFilename)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 1 Then
            'link
            System.Windows.Forms.Clipboard.Clear()
            Dim sc As New System.Collections.Specialized.StringCollection
            If Profile.Colormode = 3 Then
                'farbmodus
                If strFilename.EndsWith(".jpg") Then
                    If System.IO.File.Exists(strFilename.Replace(".jpg", ".tif")) Then System.IO.File.Delete(strFilename.Replace(".jpg", ".tif"))
                    System.IO.File.Move(strFilename, strFilename.Replace(".jpg", ".tif"))
                    strFilename = strFilename.Replace(".jpg", ".tif")
                End If
            Else
                'schwarz/weiß-modus
                If strFilename.EndsWith(".tif") Then
                    System.IO.File.Move(strFilename, strFilename.Replace(".tif", ".jpg"))
                    strFilename = strFilename.Replace(".tif", ".jpg")
                End If
            End If
            sc.Add(strFilename)
            System.Windows.Forms.Clipboard.SetFileDropList(sc)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 2 Then
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(strFilename)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 3 Then
            'print
            PrintDocument()
        ElseIf Profile.TransferMode = 4 Then
            'extern
            If Profile.Colormode = 1 Or Profile.Colormode = 2 Then
                'schwarz/weiß-modus
                Try
                    System.IO.File.Move(strFilename, strFilename.Replace(".tif", ".jpg"))
                    strFilename = strFilename.Replace(".tif", ".jpg")
                Catch ex As Exception
                End Try
            Else
                'farbmodus
                Try
                    If strFilename.EndsWith(".jpg") Then
                        System.IO.File.Move(strFilename, strFilename.Replace(".jpg", ".tif"))
                        strFilename = strFilename.Replace(".jpg", ".tif")
                    End If
                Catch ex As Exception
                End Try
            End If
            ExecExternalApp(strFilename, Profile)
        End If

        SetSysTrayText(g_Language.GetText("SR_SceyeSnapshot_Text", "Sceye snapshot"), g_Language.GetText("SR_Ready_Text", "ready."))

        If bPastingNecessary Then
            If Not m_ActiveWindow = Nothing Then
                SetForegroundWindow(m_ActiveWindow)
                Threading.Thread.Sleep(100)

                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.SendKeys.Send(LoadFromReg_PasteShortcut)

                Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(100)
            End If
        End If

        ConsoleWrite("notifyimageready end")
    End Sub

    Private Sub AxCam1_NotifyImageReadyOnMemory(ByVal sender As Object, ByVal e As AxSC_MenuCam.__Cam_NotifyImageReadyOnMemoryEvent)
        Dim lv = New SCLiveView.Class1

        If Not m_BitmapBuffer Is Nothing Then
            m_BitmapBuffer.Dispose()
            m_BitmapBuffer = Nothing
        End If


        Dim pixelformat As Atalasoft.Imaging.PixelFormat = Nothing

        Select Case e.bitperpixel
            Case 1
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel1bppIndexed
            Case 8
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel8bppIndexed
            Case 24
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel24bppBgr
        End Select

        m_BitmapBuffer = New Bitmap(e.width, e.height, pixelformat)
        lv.GetSnapshotBitmap(m_BitmapBuffer, "Sceye_OCX_NotifyImage", e.width, e.height, pixelformat)

        If pixelformat = Atalasoft.Imaging.PixelFormat.Pixel8bppIndexed Then
            Dim pal As Imaging.ColorPalette = m_BitmapBuffer.Palette

            Dim Colors() As Color = pal.Entries
            For i As Integer = 0 To Colors.GetLength(0) - 1
                Colors(i) = Color.FromArgb(255, i, i, i)
            Next
            m_BitmapBuffer.Palette = pal

        End If
        CopyToClipboard(m_BitmapBuffer)
        e.handled = True
    End Sub

    ''' <summary>
    ''' Drops TopMost so the two message boxes are not hidden behind this window; the camera call
    ''' between them runs only after the user confirms the first prompt, and TopMost comes back
    ''' after the second.
    ''' </summary>
    Private Sub PerformCalibration()


        Me.TopMost = False
        MsgBox(g_Language.GetText("SR_WhiteBalance_Text", "Please put a white sheet of paper under the camera."))

        CamControl1.SetSpecialFeatures(7, 0)

        MsgBox(g_Language.GetText("SR_WhiteBalanceSucceeded_Text", "White calibration succeeded."))
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Owner-draws column headers: the header alignment maps onto the string format (Left keeps the
    ''' default near alignment) and the text is drawn bold in a fixed font over the standard
    ''' background.
    ''' </summary>
    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        Using sf As New StringFormat()
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center
                    sf.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right
                    sf.Alignment = StringAlignment.Far
            End Select
            e.DrawBackground()
            Using f As Font = New Font("Helvetica", 10, FontStyle.Bold)
                Dim header As String = Me.ListView1.Columns(e.ColumnIndex).Text
                e.Graphics.DrawString(header, f, Brushes.Black, e.Bounds, sf)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Paints row backgrounds: selected rows get a grey-to-white horizontal gradient, rows without
    ''' a Tag (the two hotkey header rows) the opaque red of the title band, and profile rows a
    ''' mostly transparent white.
    ''' </summary>
    Private Sub ListView1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListView1.DrawItem

        If ((e.State And ListViewItemStates.Selected) <> 0) Then
            Dim lgb As New Drawing2D.LinearGradientBrush(e.Bounds, Color.FromArgb(255, 150, 150, 150), Color.White, Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(lgb, e.Bounds)
            e.DrawFocusRectangle()
        Else
            Dim bgb As New SolidBrush(Color.FromArgb(100, 255, 255, 255))
            Dim ibgb As New SolidBrush(Color.FromArgb(255, 204, 26, 54))
            Try
                If e.Item.Tag Is Nothing Then
                    e.Graphics.FillRectangle(ibgb, e.Bounds)
                Else
                    e.Graphics.FillRectangle(bgb, e.Bounds)
                End If
            Catch ex As Exception

            Finally
                bgb.Dispose()
                ibgb.Dispose()
            End Try

        End If

        ' In Details view the text comes from ListView1_DrawSubItem, so it is drawn here only in
        ' other views to avoid painting it twice.
        If Me.ListView1.View <> View.Details Then
            e.DrawText()
        End If
    End Sub

    ''' <summary>
    ''' Translation callback shared by the form, the storage and the working profile: known built-in
    ''' identifiers, matched case-insensitively, replace the caller's default text, and the result
    ''' is looked up under "SR_" &amp; identifier &amp; "_Text". Example: "profileName2" gets the
    ''' default "document" and the key "SR_profileName2_Text".
    ''' </summary>
    Private Sub GetLngText(strIdentifier As String, strDefaultText As String, ByRef strText As String)
        Select Case strIdentifier.ToLower
            Case "profilename0" : strDefaultText = "direct scan"
            Case "profilename1" : strDefaultText = "small draft"
            Case "profilename2" : strDefaultText = "document"
            Case "profilename3" : strDefaultText = "- empty -"
            Case "profilename4" : strDefaultText = "tif file"
            Case "profilename5" : strDefaultText = "jpg file"
            Case "profilename6" : strDefaultText = "- empty -"
            Case "profilename7" : strDefaultText = "picture upload (ebay/google docs)"
            Case "profilename8" : strDefaultText = "document upload"
            Case "profilename9" : strDefaultText = "- empty -"
            Case "profilename10" : strDefaultText = "black/white copy"
        End Select

        ' Identifiers outside the list keep whatever default the caller passed in.
        strText = g_Language.GetText("SR_" & strIdentifier & "_Text", strDefaultText)
    End Sub

    ''' <summary>
    ''' Draws each profile row as two lines beside a 32-pixel icon column: the translated name on
    ''' the upper half, the profile's ToString summary in a smaller grey font on the lower half, and
    ''' the hotkey digit at the right. Rows without a profile Tag are group headers and get their
    ''' text centred in white bold.
    ''' </summary>
    Private Sub ListView1_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        Dim actionImage As Image = Nothing

        Dim fontWidescreen As Font

        Dim fontFake As Font
        Dim fontSmall As Font

        Dim oProfile As clsProfileSettings = Nothing

        Dim actionIconSpace As Integer = 32

        ' Only tags whose runtime type is named clsProfileSettings count as profiles; header rows
        ' carry no Tag.
        If e.Item.Tag IsNot Nothing Then
            If e.Item.Tag.GetType().Name.Equals("clsProfileSettings") Then
                oProfile = e.Item.Tag
            End If
        End If

        If e.ColumnIndex = 0 And Not oProfile Is Nothing Then
            ' Removing before adding keeps exactly one subscription per profile even though this
            ' runs on every repaint.
            RemoveHandler oProfile.GetLngText, AddressOf GetLngText
            AddHandler oProfile.GetLngText, AddressOf GetLngText
            If m_bEditMode = False Then

                ' The icon shows how the profile hands over its image: state images 0, 3, 4 and 2
                ' stand for transfer modes 0 to 3, and mode 4 uses the icon of external.vbs in the
                ' startup folder when that file exists.
                Select Case oProfile.TransferMode
                    Case 0
                        actionImage = ListView1.StateImageList.Images(0)
                        ' Each icon is drawn 4 pixels in from the corner and shrunk by 8: a 32 by
                        ' 32 image lands as 24 by 24 at (X+4, Y+4).
                        e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
                    Case 1
                        actionImage = ListView1.StateImageList.Images(3)
                        e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
                    Case 2
                        actionImage = ListView1.StateImageList.Images(4)
                        e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
                    Case 3
                        actionImage = ListView1.StateImageList.Images(2)
                        e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
                    Case 4
                        Dim strFile As String = System.Windows.Forms.Application.StartupPath
                        strFile &= "\external.vbs"
                        If System.IO.File.Exists(strFile) Then
                            actionImage = Nothing
                            Try
                                ' A failed extraction leaves the row without an icon instead of
                                ' breaking the paint.
                                actionImage = System.Drawing.Icon.ExtractAssociatedIcon(strFile).ToBitmap()
                            Catch ex As Exception
                                actionImage = Nothing
                            End Try

                            If actionImage IsNot Nothing Then
                                e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
                            End If
                        End If
                End Select

            Else
                ' In edit mode every profile row shows the last image of the list instead of its
                ' transfer icon.
                actionImage = ListView1.StateImageList.Images(ListView1.StateImageList.Images.Count - 1)
                e.Graphics.DrawImage(actionImage, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, actionImage.Width - 8, actionImage.Height - 8), New Rectangle(0, 0, actionImage.Width, actionImage.Height), GraphicsUnit.Pixel)
            End If
        End If

        Dim flags As TextFormatFlags = TextFormatFlags.Default
        Dim sf As New StringFormat()
        fontWidescreen = New Font(ListView1.Font.FontFamily, ListView1.Font.Size + 1, FontStyle.Bold)
        fontFake = ListView1.Font
        fontSmall = New Font(ListView1.Font.FontFamily, ListView1.Font.Size - 1)

        Try
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center
                    sf.Alignment = StringAlignment.Center
                    flags = TextFormatFlags.HorizontalCenter
                Case HorizontalAlignment.Right
                    sf.Alignment = StringAlignment.Far
                    flags = TextFormatFlags.Right
            End Select

            ' The row is split in two halves; a 40-pixel row gives two 20-pixel text lines, both
            ' starting 35 pixels right of the row edge (icon space plus 3).
            Dim itemOneHeight As Integer = CInt(e.Bounds.Height / 2)
            Dim itemOneWidth As Integer = e.Bounds.Width
            Dim itemMain As String = e.SubItem.Text

            If Not oProfile Is Nothing Then
                If e.ColumnIndex = 0 Then
                    e.Graphics.DrawString(TranslateProfileName(oProfile.ProfileName), fontFake, Brushes.Black, New Rectangle(e.Bounds.X + actionIconSpace + 3, e.Bounds.Top + 3, e.Bounds.Width, itemOneHeight), sf)

                    e.Graphics.DrawString(oProfile.ToString(), fontSmall, Brushes.Gray, New Rectangle(e.Bounds.X + actionIconSpace + 3, e.Bounds.Top + itemOneHeight, e.Bounds.Width, itemOneHeight - 1), sf)

                    ' Only group-1 profiles carry a key number of 1 or more; RefreshListview gives
                    ' group-0 profiles -1.
                    If oProfile.KeyNumber >= 1 Then
                        Dim sf2 As New StringFormat()
                        sf2.Alignment = StringAlignment.Far

                        Dim num As Integer = oProfile.KeyNumber
                        ' The tenth profile is reached with the 0 key, so its number 10 is shown
                        ' as "[0]", matching Form1_KeyDown where 0 selects row 12.
                        If num = 10 Then num = 0

                        e.Graphics.DrawString("[" & num & "]", fontSmall, Brushes.Black, New Rectangle(e.Bounds.X + 5, e.Bounds.Top + 3, e.Bounds.Width - 10, e.Bounds.Height), sf2)
                    End If
                End If
            Else
                'header
                Dim sf2 As New StringFormat()
                sf2.Alignment = StringAlignment.Center
                e.Graphics.DrawString(e.Item.Text, fontWidescreen, Brushes.White, New Rectangle(e.Bounds.X + 3, e.Bounds.Top + 6, e.Bounds.Width - 6, e.Bounds.Height), sf2)
            End If
        Finally
            sf.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the single column as wide as the list less 4 pixels, but never under 32.
    ''' </summary>
    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Resize
        If Me.ListView1.Columns.Count > 0 Then
            Me.ListView1.Columns(0).Width = Math.Max(32, Me.ListView1.Width - 4)
        End If
    End Sub

    ''' <summary>
    ''' Each selection change restarts a 200 ms timer instead of switching profiles at once, so
    ''' quick arrow-key moves push only the final row's settings to the camera; m_bLockSelectedIndex
    ''' stays set until the tick has done so.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        m_bLockSelectedIndex = True
        ' The old timer is stopped and disposed first, so only one tick is ever pending.
        If Not m_tmrListViewChanged Is Nothing Then
            m_tmrListViewChanged.Enabled = False
            m_tmrListViewChanged.Dispose()
            m_tmrListViewChanged = Nothing
        End If
        m_tmrListViewChanged = New System.Windows.Forms.Timer
        m_tmrListViewChanged.Interval = 200
        m_tmrListViewChanged.Enabled = True

    End Sub

    ''' <summary>
    ''' Names stored as "#!#identifier#!#" are translation keys; any other name is returned
    ''' unchanged. Example: "#!#profilename5#!#" becomes the text for "SR_profilename5_Text", with
    ''' "jpg file" as default.
    ''' </summary>
    Private Function TranslateProfileName(strText As String) As String
        TranslateProfileName = strText
        If strText.StartsWith("#!#") And strText.EndsWith("#!#") Then
            ' The function's own return variable is passed ByRef, so GetLngText writes the
            ' translation straight into the result.
            GetLngText(strText.Replace("#!#", ""), "", TranslateProfileName)
        End If
    End Function

    ''' <summary>
    ''' Opens the profile editor on a clone of the selected profile so the stored one stays
    ''' untouched until confirmed; the panel only appears when m_bEditMode has already been set by
    ''' the menu handler.
    ''' </summary>
    Private Sub SwitchToEditMode()
        If m_tmpConfiguration Is Nothing Then
            m_tmpConfiguration = GetSelectedProfile.Clone
        End If

        If m_bEditMode And Not m_tmpConfiguration Is Nothing Then
            PanelProfile.Visible = False
            PanelHotkeyConfig.Visible = False
            PanelEditProfile.Visible = True
            PanelEditProfile.BringToFront()

            If Not m_tmpConfiguration Is Nothing Then
                TextBox_Profilename.Text = TranslateProfileName(m_tmpConfiguration.ProfileName)
                Label_CamSettings.Text = m_tmpConfiguration.ToString2
                ' All transfer radio buttons are cleared first so exactly one ends up checked from
                ' the working copy's TransferMode; the program button is enabled only for mode 4.
                RB_Transfer_Bitmap.Checked = False
                RB_Transfer_Link.Checked = False
                RB_Transfer_LinkTXT.Checked = False
                RB_Transfer_Printer.Checked = False
                RB_Transfer_External.Checked = False
                Button1.Enabled = False

                ' "-1" stands for no program chosen, in which case the tooltip shows the default
                ' external.vbs in the startup folder.
                If m_tmpConfiguration.PathExternalApp <> "-1" Then
                    ToolTip1.SetToolTip(Button1, m_tmpConfiguration.PathExternalApp)
                Else
                    ToolTip1.SetToolTip(Button1, System.Windows.Forms.Application.StartupPath & "\external.vbs")
                End If

                Select Case m_tmpConfiguration.TransferMode
                    Case 0
                        RB_Transfer_Bitmap.Checked = True
                    Case 1
                        RB_Transfer_Link.Checked = True
                    Case 2
                        RB_Transfer_LinkTXT.Checked = True
                    Case 3
                        RB_Transfer_Printer.Checked = True
                    Case 4
                        RB_Transfer_External.Checked = True
                        Button1.Enabled = True
                End Select
            End If

            ShowApp(True, True, True, False)

        End If
    End Sub
    ''' <summary>
    ''' Updates the settings label from the working copy after a camera settings event; does nothing
    ''' when no copy exists.
    ''' </summary>
    Private Sub RefreshProfile(aProfile As clsProfileSettings)

        If Not aProfile Is Nothing Then
            Label_CamSettings.Text = aProfile.ToString2
        End If


    End Sub

    ''' <summary>
    ''' Leaves edit mode and shows the profile list; the list is redrawn because DrawSubItem picks
    ''' its icons by m_bEditMode.
    ''' </summary>
    Private Sub SwitchToProfileMode()
        If m_bEditMode Then
            m_bEditMode = False
        End If
        PanelHotkeyConfig.Visible = False
        PanelProfile.Visible = True
        PanelEditProfile.Visible = False
        ShowApp(True, False, True, False)
        PanelProfile.BringToFront()

        Me.ListView1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the hotkey editor for the header row under the selection: row 0 edits group 0 and row
    ''' 2 group 1. The group's current hotkey goes through HotKey.RemoveHotKey first, and its text
    ''' box is centred vertically in its group box and focused with its text selected.
    ''' </summary>
    Private Sub SwitchToHotkeyConfigMode()

        If m_bEditMode Then
            m_bHotkeyConfiguration = True
            PanelHotkeyConfig.Visible = True
            PanelProfile.Visible = False
            PanelEditProfile.Visible = False

            TextBox_Hotkey_Group0.Width = GroupBox_Group0.Width - 20
            TextBox_Hotkey_Group0.Left = 10
            ' Example: a 60-pixel group box and a 20-pixel text box give a top of (60 - 20) / 2 +
            ' 5 = 25.
            TextBox_Hotkey_Group0.Top = Math.Max(0, (GroupBox_Group0.Height - TextBox_Hotkey_Group0.Height) / 2) + 5

            TextBox_Hotkey_Group1.Width = GroupBox_Group1.Width - 20
            TextBox_Hotkey_Group1.Left = 10
            TextBox_Hotkey_Group1.Top = Math.Max(0, (GroupBox_Group1.Height - TextBox_Hotkey_Group1.Height) / 2) + 5

            TextBox_Hotkey_Group0.Text = m_HotkeyDescription(0)
            TextBox_Hotkey_Group1.Text = m_HotkeyDescription(1)
            TextBox_Hotkey_Group0.TextAlign = HorizontalAlignment.Center
            TextBox_Hotkey_Group1.TextAlign = HorizontalAlignment.Center


            If ListView1.SelectedIndices(0) = 0 Then
                HotKey.RemoveHotKey("Group0")

                GroupBox_Group0.Visible = True
                GroupBox_Group1.Visible = False

                TextBox_Hotkey_Group0.Focus()
                TextBox_Hotkey_Group0.SelectAll()
                TextBox_Hotkey_Group0.Focus()

            ElseIf ListView1.SelectedIndices(0) = 2 Then
                HotKey.RemoveHotKey("Group1")

                GroupBox_Group0.Visible = False
                GroupBox_Group1.Visible = True

                TextBox_Hotkey_Group1.Focus()
                TextBox_Hotkey_Group1.SelectAll()
                TextBox_Hotkey_Group1.Focus()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Pushes either the stored profile at m_iSelectedProfile or the working copy to the camera,
    ''' showing the wait cursor meanwhile; a missing profile changes nothing.
    ''' </summary>
    Sub SwitchProfile(bSetToTmpConfiguration As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Dim Profile As clsProfileSettings = Nothing
        If bSetToTmpConfiguration = False Then
            Profile = m_storage.GetItem(m_iSelectedProfile)
        Else
            Profile = m_tmpConfiguration
        End If

        If Not Profile Is Nothing Then
            ' In edit mode a profile whose DPI is -1 is replaced by a copy of profile 0 placed in
            ' group 1 with the selected slot as key number, and that copy is applied instead
            ' through the recursive call.
            If Profile.DPI = -1 And m_bEditMode Then
                m_tmpConfiguration = m_storage.GetItem(0).Clone
                m_tmpConfiguration.Group = 1
                m_tmpConfiguration.KeyNumber = m_iSelectedProfile
                SwitchProfile(True)
            Else
                SetCamToProfileSettings(Profile)
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies the selected profile and snapshots it; before reading the profile it pumps messages
    ''' for up to 10 rounds of 50 ms (about half a second) so a pending selection timer can set
    ''' m_iSelectedProfile.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If Not m_bEditMode Then
            If ListView1.SelectedItems.Count = 1 Then
                SwitchProfile(False)

                Dim i As Integer = 0
                Do While (m_bLockSelectedIndex And i < 10)
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(50)
                    i += 1
                Loop

                Dim Profile As clsProfileSettings = GetSelectedProfile()
                MakeSnapshot(Profile.TransferMode, Profile)
            End If
        End If
    End Sub
    Private Function GetSelectedProfile() As clsProfileSettings
        Return m_storage.GetItem(m_iSelectedProfile)
    End Function

    ''' <summary>
    ''' Rebuilds the list from scratch: row 0 is the group-0 header, then each group-0 profile, then
    ''' the group-1 header and each group-1 profile, all in storage order over slots 0 to 11. The
    ''' row text is a placeholder; DrawSubItem paints from the Tag.
    ''' </summary>
    Private Sub RefreshListview()
        Me.ListView1.Items.Clear()
        Me.ListView1.Columns.Clear()
        Me.ListView1.View = View.Details
        Me.ListView1.Columns.Add("")
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.StateImageList = Me.ImageList1
        Me.ListView1.Columns(0).Width = ListView1.Width
        ListView1.ShowGroups = True

        Dim grp As ListViewItem

        grp = ListView1.Items.Add(m_HotkeyDescription(0))
        Dim aprofile As clsProfileSettings
        For i As Integer = 0 To 11
            aprofile = m_storage.GetItem(i)
            If aprofile.Group = 0 Then
                grp = ListView1.Items.Add("dummy")

                ' Group-0 profiles get key number -1, so no digit is drawn for them.
                aprofile.KeyNumber = -1
                grp.Tag = aprofile
            End If
        Next

        grp = ListView1.Items.Add(m_HotkeyDescription(1))
        Dim counter As Integer = 1
        Dim aprofile2 As clsProfileSettings
        For i As Integer = 0 To 11
            aprofile2 = m_storage.GetItem(i)
            If aprofile2.Group = 1 Then
                grp = ListView1.Items.Add("dummy")

                ' Group-1 profiles are numbered 1, 2, 3 and so on in storage order; these are the
                ' digits shown in each row and used by Form1_KeyDown.
                aprofile2.KeyNumber = counter
                counter += 1
                grp.Tag = aprofile2
            End If
        Next

    End Sub

    ''' <summary>
    ''' Outside the editors, a key pressed while m_bGroup1Active is set picks a group-1 profile by
    ''' digit and snapshots it, clearing the flag so only one key is taken; otherwise Ctrl+K
    ''' calibrates, Ctrl+L switches the camera light, Escape closes and F1 opens help. Inside an
    ''' editor, Escape cancels whichever editor is active.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not m_bEditMode And Not m_bHotkeyConfiguration Then
            If m_bGroup1Active Then
                'selects the other profiles
                m_bGroup1Active = False

                ' All rows are deselected first so the digit leaves a single row selected.
                For i As Integer = 0 To ListView1.Items.Count - 1
                    ListView1.Items(i).Selected = False
                Next

                Select Case e.KeyCode
                    ' Digit n selects row n + 2 (1 selects row 3), and 0 selects row 12, the tenth
                    ' group-1 profile; these fixed rows hold only while exactly one group-0
                    ' profile sits above them.
                    Case Keys.D0, Keys.NumPad0
                        ListView1.Items(12).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D1, Keys.NumPad1
                        ListView1.Items(3).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D2, Keys.NumPad2
                        ListView1.Items(4).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D3, Keys.NumPad3
                        ListView1.Items(5).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D4, Keys.NumPad4
                        ListView1.Items(6).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D5, Keys.NumPad5
                        ListView1.Items(7).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D6, Keys.NumPad6
                        ListView1.Items(8).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D7, Keys.NumPad7
                        ListView1.Items(9).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D8, Keys.NumPad8
                        ListView1.Items(10).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.D9, Keys.NumPad9
                        ListView1.Items(11).Selected = True
                        DoSnapshotAfterKeyPressed()

                    Case Keys.Escape
                        Me.Close()
                    Case Keys.F1
                        If e.Control Or e.Alt Or e.Shift Then
                            'nop
                        Else
                            ShowHelp()
                        End If
                End Select
            Else
                If e.KeyCode = Keys.K Then
                    If e.Control And Not e.Alt And Not e.Shift Then PerformCalibration()
                ElseIf e.KeyCode = Keys.L Then
                    If e.Control And Not e.Alt And Not e.Shift Then
                        ' A light status of 1 is treated as on, so the key turns it off, and 0 or
                        ' any other status turns it on; either way the override flag is set.
                        If CamControl1.GetLEDStatus() = 1 Then
                            CamControl1.LEDSwitch(0) 'off
                            m_bOverwriteLightSwitch = True
                        Else
                            CamControl1.LEDSwitch(1) 'on
                            m_bOverwriteLightSwitch = True
                        End If
                    End If
                ElseIf e.KeyCode = Keys.Escape Then
                    Me.Close()
                ElseIf e.KeyCode = Keys.F1 And (Not e.Alt) And (Not e.Control) And (Not e.Shift) Then
                    ShowHelp()
                End If
            End If
        Else
            If m_bHotkeyConfiguration And e.KeyCode = Keys.Escape Then
                CancelHotkeyConfig()
            ElseIf m_bEditMode And e.KeyCode = Keys.Escape Then
                CancelEdit()
            ElseIf e.KeyCode = Keys.F1 And (Not e.Alt) And (Not e.Control) And (Not e.Shift) Then
                ShowHelp()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws and focuses the list so the new selection is processed, waits up to about 500 ms for
    ''' the selection timer to clear m_bLockSelectedIndex, then snapshots with the stored profile's
    ''' transfer mode.
    ''' </summary>
    Private Sub DoSnapshotAfterKeyPressed()
        Me.ListView1.Refresh()
        Me.ListView1.Focus()

        Dim i As Integer = 0
        Do While (m_bLockSelectedIndex And i < 10)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)
            i += 1
        Loop

        Dim Profile As clsProfileSettings = m_storage.GetItem(m_iSelectedProfile)
        MakeSnapshot(Profile.TransferMode, Nothing)


    End Sub

    ''' <summary>
    ''' Builds the list, shows the profile panel and selects row 1, the camera settings profile; the
    ''' selection timer then applies it to the camera. Automatic white balance is taken as on at
    ''' start.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshListview()
        SwitchToProfileMode()
        ListView1.Items(1).Selected = True

        DrawBackground(False, False)

        m_bAutoWhiteBalanceActive = True

        CamControl1.SetSpecialFeatures(200, 1)

    End Sub

    Private Sub Button_MainHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_MainHelp.Click
        ShowHelp()
    End Sub


    ''' <summary>
    ''' Commits the working copy: a fresh clone goes into the row's Tag and into storage at the
    ''' selected slot, then the working copy is dropped and the list reselects the row for that
    ''' slot.
    ''' </summary>
    Private Sub Button_CloseEditProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_CloseEditProfile.Click
        ListView1.SelectedItems(0).Tag = m_tmpConfiguration.Clone
        m_storage.SetItem(m_iSelectedProfile, ListView1.SelectedItems(0).Tag)
        m_tmpConfiguration = Nothing


        SwitchToProfileMode()

        Me.ListView1.Refresh()

        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Selected = False
        Next


        ' Slot-to-row mapping: slot 0 is row 1 and slots 1 to 10 are rows 3 to 12 (slot 4 is row
        ' 6); any other slot leaves nothing selected.
        Select Case m_iSelectedProfile
            Case 0
                ListView1.Items(1).Selected = True
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10
                ListView1.Items(m_iSelectedProfile + 2).Selected = True
        End Select


        Me.ListView1.Update()
        ListView1.Focus()
    End Sub


    Private Sub TableLayoutPanel5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel5.MouseMove
    End Sub

    ''' <summary>
    ''' Runs on every move event, so it is called again and again while the window is dragged.
    ''' </summary>
    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        SaveToReg_WindowLocation()
    End Sub

    ''' <summary>
    ''' Writes the form caption in white bold, centred in the 20-pixel title band painted by
    ''' DrawBackground.
    ''' </summary>
    Private Sub Form1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim sv As New StringFormat
        sv.Alignment = StringAlignment.Center

        Dim font1 As New Font(Me.Font, FontStyle.Bold)
        e.Graphics.DrawString(Me.Text, font1, Brushes.White, New Rectangle(0, 3, Me.Width, 20), sv)

    End Sub

    ''' <summary>
    ''' Both main panels sit at the origin and fill the width left of TableLayoutPanel1 (at least
    ''' 100 pixels) with at least 400 pixels of height; the background is rebuilt because its title
    ''' band and close button depend on the form width.
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        PanelEditProfile.Location = New Point(0, 0)
        PanelProfile.Location = New Point(0, 0)
        PanelEditProfile.Width = Math.Max(Me.Width - TableLayoutPanel1.Width, 100)
        PanelProfile.Width = Math.Max(Me.Width - TableLayoutPanel1.Width, 100)

        PanelProfile.BringToFront()

        PanelEditProfile.Height = Math.Max(TableLayoutPanel1.Height, 400)
        PanelProfile.Height = Math.Max(TableLayoutPanel1.Height, 400)
        DrawBackground(False, False)

    End Sub

    ''' <summary>
    ''' Copies the typed name into the working copy, ignoring empty or blank text. For a translated
    ''' built-in name the key is kept while the box still shows its translation, so filling the box
    ''' when the editor opens does not turn the key into fixed text.
    ''' </summary>
    Private Sub TextBox_Profilename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Profilename.TextChanged
        If Not m_tmpConfiguration Is Nothing Then
            If Not TextBox_Profilename.Text Is Nothing Then
                If TextBox_Profilename.Text.Trim.Length > 0 Then
                    If m_tmpConfiguration.ProfileName.StartsWith("#!#") And m_tmpConfiguration.ProfileName.EndsWith("#!#") Then
                        If Not TextBox_Profilename.Text.Equals(TranslateProfileName(m_tmpConfiguration.ProfileName)) Then
                            m_tmpConfiguration.ProfileName = TextBox_Profilename.Text
                        End If
                    Else
                        m_tmpConfiguration.ProfileName = TextBox_Profilename.Text
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub RB_Transfer_Bitmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Transfer_Bitmap.Click
        ChangeTransferMode()
    End Sub

    Private Sub RB_Transfer_Link_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Transfer_Link.Click
        ChangeTransferMode()
    End Sub

    Private Sub RB_Transfer_LinkTXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Transfer_LinkTXT.Click
        ChangeTransferMode()
    End Sub

    Private Sub RB_Transfer_Printer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Transfer_Printer.Click
        ChangeTransferMode()
    End Sub

    Private Sub RB_Transfer_External_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Transfer_External.Click
        ChangeTransferMode()
    End Sub

    ''' <summary>
    ''' Shared by all five radio buttons: the checked one sets TransferMode 0 to 4 in order, and
    ''' only mode 4 enables the program button.
    ''' </summary>
    Private Sub ChangeTransferMode()
        If Not m_tmpConfiguration Is Nothing Then
            If RB_Transfer_Bitmap.Checked Then
                m_tmpConfiguration.TransferMode = 0
                Button1.Enabled = False
            ElseIf RB_Transfer_Link.Checked Then
                m_tmpConfiguration.TransferMode = 1
                Button1.Enabled = False
            ElseIf RB_Transfer_LinkTXT.Checked Then
                m_tmpConfiguration.TransferMode = 2
                Button1.Enabled = False
            ElseIf RB_Transfer_Printer.Checked Then
                m_tmpConfiguration.TransferMode = 3
                Button1.Enabled = False
            ElseIf RB_Transfer_External.Checked Then
                m_tmpConfiguration.TransferMode = 4
                Button1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads stored hotkeys, returns to the profile panel and applies the hotkey captured in the
    ''' box last typed into; the captured key lives in that box's Tag, which is cleared afterwards.
    ''' </summary>
    Private Sub Button_CloseHotkeyConfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_CloseHotkeyConfiguration.Click
        LoadFromReg_Hotkeys()
        m_bHotkeyConfiguration = False
        m_bEditMode = False
        PanelHotkeyConfig.Visible = False
        PanelEditProfile.Visible = False
        PanelProfile.Visible = True


        If m_iSelectedHotkey = 0 Then
            SetHotKeyConfiguration(0)
        ElseIf m_iSelectedHotkey = 1 Then
            SetHotKeyConfiguration(1)
        End If

        TextBox_Hotkey_Group0.Tag = Nothing
        TextBox_Hotkey_Group1.Tag = Nothing

        ListView1.Refresh()
    End Sub

    Private Sub TextBox_Hotkey_Group0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox_Hotkey_Group0.KeyDown
        m_iSelectedHotkey = 0
        ProcessKeyDown(TextBox_Hotkey_Group0, e)
    End Sub

    Private Sub TextBox_Hotkey_Group1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox_Hotkey_Group1.KeyDown
        m_iSelectedHotkey = 1
        ProcessKeyDown(TextBox_Hotkey_Group1, e)
    End Sub

    ''' <summary>
    ''' Turns a key press into hotkey text and keeps the key code in the Tag. Editing keys, lock
    ''' keys and OEM punctuation clear both. Otherwise the modifiers go in angle brackets with
    ''' Control shown as the translated CTRL text and commas turned into plus signs. Example: Ctrl
    ''' with F5 gives "&lt;CTRL&gt; + F5", and F5 alone gives "&lt;NONE&gt; + F5".
    ''' </summary>
    Private Sub ProcessKeyDown(ByRef aTextBox As TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim modifier As String

        Select Case e.KeyCode
            Case Keys.Escape, Keys.Enter, Keys.Tab, Keys.Back, Keys.NumLock, Keys.Capital, Keys.CapsLock, Keys.Scroll
                aTextBox.Text = ""
                aTextBox.Tag = Nothing
            Case Else
                If e.KeyCode.ToString.ToUpper.StartsWith("OEM") Then
                    aTextBox.Text = ""
                    aTextBox.Tag = Nothing
                Else
                    modifier = e.Modifiers.ToString.ToUpper
                    modifier = modifier.Replace("CONTROL", g_Language.GetText("SR_ControlKey_Text", "CTRL"))
                    modifier = modifier.Replace(",", "+")
                    ' When the pressed key is itself a modifier, no key name is added, so the text
                    ' ends in ">", for example "<CTRL> " for Ctrl alone.
                    If e.KeyCode.ToString.ToUpper = "CONTROLKEY" Or e.KeyCode.ToString.ToUpper = "SHIFTKEY" Or e.KeyCode.ToString.ToUpper = "ALT" Or e.KeyCode.ToString.ToUpper = "MENU" Then
                        modifier = "<" & modifier & "> "
                    Else
                        modifier = "<" & modifier & "> + " & e.KeyCode.ToString.ToUpper
                    End If

                    aTextBox.Text = modifier
                    aTextBox.Tag = e.KeyCode
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the modifier mask from the box text, not from key state: the translated CTRL text
    ''' adds 2, SHIFT adds 4 and ALT adds 1, so a text holding both CTRL and SHIFT gives 6. The mask
    ''' and the key code from the Tag go to SetHotKey for that group.
    ''' </summary>
    Private Sub SetHotKeyConfiguration(iGroup As Integer)
        Dim x As TextBox = Nothing

        If iGroup = 0 Then
            x = TextBox_Hotkey_Group0
        Else
            x = TextBox_Hotkey_Group1
        End If

        If Not x Is Nothing Then

            ' With no captured key the method returns before RefreshListview, so the list is not
            ' rebuilt.
            If x.Tag Is Nothing Then Exit Sub

            Dim Modifier As Integer = 0
            If x.Text.Contains(g_Language.GetText("SR_ControlKey_Text", "CTRL")) Then
                Modifier += 2
            End If

            If x.Text.Contains("SHIFT") Then
                Modifier += 4
            End If

            If x.Text.Contains("ALT") Then
                Modifier += 1
            End If

            SetHotKey(iGroup, CInt(x.Tag), Modifier)
        End If

        RefreshListview()
    End Sub

    ''' <summary>
    ''' Clears the group-0 box when its text ends in "&gt;", that is when only modifiers were
    ''' pressed, so a bare modifier does not stay as the hotkey text.
    ''' </summary>
    Private Sub TextBox_Hotkey_Group0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox_Hotkey_Group0.KeyUp
        If TextBox_Hotkey_Group0.Text.Trim.EndsWith(">") Then
            TextBox_Hotkey_Group0.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Paints the window frame into a new bitmap the size of the form: a light grey base, a
    ''' 20-pixel title band (a gradient over the first 250 pixels, then solid red), a 2-pixel light
    ''' grey border and an 18-pixel close button at the right, in its highlighted form when asked.
    ''' With bTitleOnly it does nothing.
    ''' </summary>
    Private Sub DrawBackground(bTitleOnly As Boolean, Optional bHighlightCloseButton As Boolean = False)


        If bTitleOnly Then
            Exit Sub
        End If


        m_BackgroundImage = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(m_BackgroundImage)
            g.Clear(Color.LightGray)

            Dim lgb1 As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, 250, 20), Color.FromArgb(255, 70, 40, 50), Color.FromArgb(255, 204, 26, 54), Drawing2D.LinearGradientMode.Horizontal)
            Dim lgb2 As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width - 250, 20), Color.FromArgb(255, 204, 26, 54), Color.FromArgb(255, 204, 26, 54), Drawing2D.LinearGradientMode.Horizontal)

            g.FillRectangle(lgb1, New Rectangle(0, 0, 250, 20))
            g.FillRectangle(lgb2, New Rectangle(250, 0, Me.Width - 250, 20))

            Dim rp As New Pen(Brushes.LightGray, 2)
            g.DrawRectangle(rp, New Rectangle(1, 1, m_BackgroundImage.Width - rp.Width, m_BackgroundImage.Height - rp.Width))

            If bHighlightCloseButton Then
                g.DrawImage(My.Resources.close_button_finished_2, New Rectangle(Me.Width - 20, 2, 18, 18), New Rectangle(0, 0, My.Resources.close_button_finished_1.Width, My.Resources.close_button_finished_1.Height), GraphicsUnit.Pixel)
            Else
                g.DrawImage(My.Resources.close_button_finished_1, New Rectangle(Me.Width - 20, 2, 18, 18), New Rectangle(0, 0, My.Resources.close_button_finished_1.Width, My.Resources.close_button_finished_1.Height), GraphicsUnit.Pixel)
            End If

        End Using


        ' The old background bitmap is disposed before the new one takes its place, so only the
        ' current bitmap is held.
        If Not Me.BackgroundImage Is Nothing Then

            Me.BackgroundImage.Dispose()
        End If
        Me.BackgroundImage = m_BackgroundImage
        Me.BackgroundImageLayout = ImageLayout.Stretch

    End Sub

    ''' <summary>
    ''' A left press in the top 20 pixels starts a window drag by handing the press to the system as
    ''' a caption click; after that call a press in the rightmost 20 pixels closes the form, where
    ''' the close button is drawn.
    ''' </summary>
    Private Sub TableLayoutPanel5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel5.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And e.Location.Y < 20 Then
            Try
                ReleaseCapture()
                Dim formHandle As New System.Runtime.InteropServices.HandleRef(Me, Me.Handle)
                SendMessage(formHandle, WM_NCLBUTTONDOWN, HT_CAPTION, 0)
            Catch ex As Exception
                ' No user32 (Mono): the window is not dragged.
            End Try

            If e.Location.X > (Me.Width - 20) Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers a print dialog fixed to one page and, if confirmed, prints with the image scaled to
    ''' fill the page; the page image itself comes from ImagePrintDocument1_GetImage.
    ''' </summary>
    Sub PrintDocument()

        'print current picture
        PrintDialog1.AllowSomePages = False
        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = 1
        PrintDialog1.PrinterSettings.MinimumPage = 1
        PrintDialog1.PrinterSettings.MaximumPage = 1

        If PrintDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ImagePrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ImagePrintDocument1.ScaleMode = Atalasoft.Imaging.WinControls.PrintScaleMode.FillPage
            ImagePrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Builds the page image from m_strFilename with zero margins: a white canvas the size of the
    ''' source holds the image resampled bicubically to the printable width. Example: a
    ''' 2000-pixel-wide image with a hard margin of 20 gives f = (2000 - 40) / 2000 = 0.98, so it is
    ''' drawn 1960 pixels wide at 98% of its height, leaving white at the right and bottom. The job
    ''' always ends after this one page.
    ''' </summary>
    Private Sub ImagePrintDocument1_GetImage(ByVal sender As Object, ByVal e As Atalasoft.Imaging.WinControls.PrintImageEventArgs) Handles ImagePrintDocument1.GetImage
        e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)

        Using ai As New Atalasoft.Imaging.AtalaImage(m_strFilename)

            Dim size As System.Drawing.Size = New System.Drawing.Size(ai.Width, ai.Height)
            Dim b As Atalasoft.Imaging.AtalaImage = New Atalasoft.Imaging.AtalaImage(size.Width, size.Height, Atalasoft.Imaging.PixelFormat.Pixel24bppBgr)


            With b
                .FillRectangle(New System.Drawing.Rectangle(0, 0, size.Width, size.Height), Color.White)
                If ai.Width >= size.Width Then
                    'print image in normal dimension

                    Dim f As Double
                    Try
                        f = (size.Width - e.PageSettings.HardMarginX * 2) / ai.Width

                    Catch ex As Exception
                        f = 1
                    End Try

                    Dim new_size As System.Drawing.Size = New System.Drawing.Size(CInt(ai.Width * f), CInt(ai.Height * f))

                    Dim Resample As New Atalasoft.Imaging.ImageProcessing.ResampleCommand(new_size, Atalasoft.Imaging.ImageProcessing.ResampleMethod.Bicubic)
                    Dim cmd_img As Atalasoft.Imaging.AtalaImage = Nothing
                    ' Indexed 1-bit and 8-bit images are converted to 24-bit colour before
                    ' resampling.
                    If ai.PixelFormat = Atalasoft.Imaging.PixelFormat.Pixel1bppIndexed Or ai.PixelFormat = Atalasoft.Imaging.PixelFormat.Pixel8bppIndexed Then
                        cmd_img = Resample.Apply(ai.GetChangedPixelFormat(Atalasoft.Imaging.PixelFormat.Pixel24bppBgr)).Image
                    Else
                        cmd_img = Resample.Apply(ai).Image
                    End If
                    cmd_img.Draw(b.GetGraphics, New System.Drawing.Rectangle(0, 0, cmd_img.Width, cmd_img.Height))
                    If Not cmd_img Is Nothing Then cmd_img.Dispose()
                    cmd_img = Nothing
                Else
                    'spread image over page
                    ai.Draw(b.GetGraphics, New System.Drawing.Rectangle((size.Width - ai.Width) / 2, (size.Height - ai.Height) / 2, ai.Width, ai.Height))
                End If
            End With

            e.Image = b

            size = Nothing
        End Using

        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' The two header rows (0 and 2) edit hotkeys and cannot be reset, so the menu text changes and
    ''' the reset item is hidden; profile rows get the profile text and the reset item.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If ListView1.SelectedItems.Count = 1 Then
            If ListView1.SelectedIndices(0) = 0 Or ListView1.SelectedIndices(0) = 2 Then
                'hotkey
                ProfilBearbeitenToolStripMenuItem.Text = g_Language.GetText("SR_EditHotkey_Text", "Edit Hotkey")


                ProfilZurücksetzenToolStripMenuItem.Visible = False
            Else
                'profile

                ProfilBearbeitenToolStripMenuItem.Text = g_Language.GetText("SR_EditProfile_Text", "Edit Profile")

                ProfilZurücksetzenToolStripMenuItem.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the storage slot behind the selected profile row and rebuilds the list; header rows
    ''' do nothing. Row 1 clears slot 0 and rows 3 and up clear row minus 2, so row 5 clears slot 3.
    ''' </summary>
    Private Sub ProfilZurücksetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilZurücksetzenToolStripMenuItem.Click
        If ListView1.SelectedItems.Count = 1 Then

            Select Case ListView1.SelectedIndices(0)
                Case 0, 2
                Case Else
                    If ListView1.SelectedIndices(0) >= 2 Then
                        'profile selected
                        If ListView1.Items(ListView1.SelectedIndices(0)).Tag IsNot Nothing Then

                            m_storage.Clear(ListView1.SelectedIndices(0) - 2)
                            RefreshListview()
                        End If
                    Else
                        'cam selected
                        If ListView1.Items(ListView1.SelectedIndices(0)).Tag IsNot Nothing Then
                            m_storage.Clear(0)
                            RefreshListview()
                        End If
                    End If

            End Select
        End If
    End Sub

    Private Sub Button_CancelEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CancelEditProfile.Click
        CancelEdit()
    End Sub

    ''' <summary>
    ''' Returns to the profile list and reselects the row of the active slot with the same mapping
    ''' as the commit handler; the working copy is not written to storage.
    ''' </summary>
    Private Sub CancelEdit()
        SwitchToProfileMode()

        Me.ListView1.Refresh()

        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Selected = False
        Next

        Select Case m_iSelectedProfile
            Case 0
                ListView1.Items(1).Selected = True
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10
                ListView1.Items(m_iSelectedProfile + 2).Selected = True
        End Select


        Me.ListView1.Update()
        ListView1.Focus()
    End Sub
    ''' <summary>
    ''' Abandons hotkey editing: stored hotkeys are reloaded and both captured key codes dropped
    ''' without calling SetHotKey.
    ''' </summary>
    Private Sub CancelHotkeyConfig()
        LoadFromReg_Hotkeys()
        m_bHotkeyConfiguration = False
        m_bEditMode = False
        PanelHotkeyConfig.Visible = False
        PanelEditProfile.Visible = False
        PanelProfile.Visible = True

        TextBox_Hotkey_Group0.Tag = Nothing
        TextBox_Hotkey_Group1.Tag = Nothing

        ListView1.Refresh()
    End Sub
    Private Sub Button_CancelHotkeyConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CancelHotkeyConfiguration.Click
        CancelHotkeyConfig()
    End Sub

    ''' <summary>
    ''' Lets the storage translate built-in profile names through the same table as the list.
    ''' </summary>
    Private Sub m_storage_GetLngText(strIdentifier As String, strDefaultText As String, ByRef strText As String) Handles m_storage.GetLngText
        GetLngText(strIdentifier, strDefaultText, strText)
    End Sub

    ''' <summary>
    ''' Lets the user pick the external program for mode 4, starting from the current path or from
    ''' the default external.vbs when the path is "-1"; only a file that exists is stored in the
    ''' working copy and shown as the button tooltip.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not m_tmpConfiguration Is Nothing Then
            Dim strExternalApp As String = m_tmpConfiguration.PathExternalApp
            If strExternalApp.Equals("-1") Then
                strExternalApp = System.Windows.Forms.Application.StartupPath & "\external.vbs"
            End If

            Dim opd As New OpenFileDialog
            opd.FileName = strExternalApp
            opd.Title = g_Language.GetText("SR_ExternalAppConfig_Text", "Select external file")
            If opd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If IO.File.Exists(opd.FileName) Then
                    m_tmpConfiguration.PathExternalApp = opd.FileName
                    ToolTip1.SetToolTip(Button1, opd.FileName)
                End If
            End If
        End If
    End Sub

    Private Sub m_tmpConfiguration_GetLngText(strIdentifier As String, strDefaultText As String, ByRef strText As String) Handles m_tmpConfiguration.GetLngText
        GetLngText(strIdentifier, strDefaultText, strText)
    End Sub

    Private Sub Button_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Help.Click
        ShowHelp()

    End Sub

    Private Function GetAdditionalURLInfos() As String

        GetAdditionalURLInfos = ""

        Dim sb As New System.Text.StringBuilder

        With sb
            .Append("&app=")
            .Append("sceye-RACE")
            .Append("&lang=")
            .Append(g_Language.GetCurrentLanguageName)
            .Append("&sversion=")
            .Append(My.Application.Info.Version.ToString.Replace(".", ""))
            .Append("&snr=")
            .Append(GetLastConnectedSerialnumber)

        End With

        GetAdditionalURLInfos = sb.ToString

    End Function

    ''' <summary>
    ''' Serial number reported by the camera control, turned into text.
    ''' </summary>
    Private Function GetLastConnectedSerialnumber() As String
        GetLastConnectedSerialnumber = ""

        GetLastConnectedSerialnumber = CStr(CamControl1.GetSerialNum)

    End Function

    Private Sub Button_EditProfileHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_EditProfileHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' One-shot tick: the timer is disabled on entry, then the selected row is mapped to a storage
    ''' slot and applied to the camera. Row 1 is slot 0, rows 3 to 12 are slots 1 to 10, and header
    ''' rows change nothing. The lock is cleared in every case, which releases the waiting loops in
    ''' the snapshot paths.
    ''' </summary>
    Private Sub m_tmrListViewChanged_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrListViewChanged.Tick
        m_tmrListViewChanged.Enabled = False

        If ListView1.SelectedItems.Count = 1 Then
            Select Case ListView1.SelectedIndices(0)
                Case 0, 2
                    'item is a hotkey
                Case 1
                    'profile: cam settings
                    m_iSelectedProfile = 0
                    SwitchProfile(False)
                Case 3 To 12
                    'profile: normal profile selected
                    m_iSelectedProfile = ListView1.SelectedIndices(0) - 2
                    SwitchProfile(False)
            End Select
        End If
        m_bLockSelectedIndex = False
    End Sub

    ''' <summary>
    ''' Outside edit mode, Enter or Space applies and snapshots the selected profile the same way a
    ''' double-click does.
    ''' </summary>
    Private Sub ListView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If Not m_bEditMode Then
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                SwitchProfile(False)
                Dim Profile As clsProfileSettings = GetSelectedProfile()
                MakeSnapshot(Profile.TransferMode, Profile)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page through the system's default handler for web addresses, adding the
    ''' details from GetAdditionalURLInfos.
    ''' </summary>
    Private Sub ShowHelp()
        Dim strURL As String = "http://www.help-portal.example/sceye_oms/default.aspx?service_id=15&group_id=233&Version=2" & GetAdditionalURLInfos()
        Try
            Process.Start(strURL)
        Catch ex As System.ComponentModel.Win32Exception
            ' Nothing here opens a web address (Mono's Process.Start can't): it is written out instead.
            ConsoleWrite("help: " & strURL & " (" & ex.Message & ")")
        End Try
    End Sub

    ''' <summary>
    ''' Starts edit mode with no working copy, so the editor clones a fresh one; header rows open
    ''' the hotkey editor, profile rows the profile editor.
    ''' </summary>
    Private Sub ProfilBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilBearbeitenToolStripMenuItem.Click
        If ListView1.SelectedItems.Count = 1 Then
            m_bEditMode = True
            m_tmpConfiguration = Nothing

            If ListView1.SelectedIndices(0) = 0 Or ListView1.SelectedIndices(0) = 2 Then
                SwitchToHotkeyConfigMode()
            Else
                SwitchToEditMode()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a finished image file using the selected stored profile, not the working copy.
    ''' TransferMode 0 copies the image, 1 puts the file on the clipboard as a file drop, 2 puts the
    ''' path as text, 3 prints and 4 hands the file to the external program. Clipboard modes then
    ''' bring back the previously active window and send it the shortcut from
    ''' LoadFromReg_PasteShortcut.
    ''' </summary>
    Private Sub CamControl1_NotifyImageReady(filename As String) Handles CamControl1.NotifyImageReady
        ConsoleWrite("notifyimageready start")

        Dim strFilename As String = filename
        ' Kept before any renaming; the print path (mode 3) reads it and does not rename.
        m_strFilename = strFilename
        Dim Profile As clsProfileSettings
        Profile = m_storage.GetItem(m_iSelectedProfile)

        HideTransfer()
        ConsoleWrite("after hide transfer")

        Dim bPastingNecessary As Boolean = False
        If Profile.TransferMode = 0 Then
            'bitmap
            CopyToClipboard(strFilename)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 1 Then
            'link
            System.Windows.Forms.Clipboard.Clear()
            Dim sc As New System.Collections.Specialized.StringCollection
            ' For file drops the extension follows the colour mode: mode 3 renames .jpg to .tif,
            ' first deleting an existing .tif of the same name so the move cannot collide, and
            ' other modes rename .tif to .jpg. Example: snap.jpg in mode 3 becomes snap.tif.
            If Profile.Colormode = 3 Then
                'farbmodus
                If strFilename.EndsWith(".jpg") Then
                    If System.IO.File.Exists(strFilename.Replace(".jpg", ".tif")) Then System.IO.File.Delete(strFilename.Replace(".jpg", ".tif"))
                    System.IO.File.Move(strFilename, strFilename.Replace(".jpg", ".tif"))
                    strFilename = strFilename.Replace(".jpg", ".tif")
                End If
            Else
                'schwarz/weiß-modus
                If strFilename.EndsWith(".tif") Then
                    System.IO.File.Move(strFilename, strFilename.Replace(".tif", ".jpg"))
                    strFilename = strFilename.Replace(".tif", ".jpg")
                End If
            End If
            sc.Add(strFilename)
            System.Windows.Forms.Clipboard.SetFileDropList(sc)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 2 Then
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(strFilename)
            bPastingNecessary = True
        ElseIf Profile.TransferMode = 3 Then
            'print
            PrintDocument()
        ElseIf Profile.TransferMode = 4 Then
            'extern
            If Profile.Colormode = 1 Or Profile.Colormode = 2 Then
                'schwarz/weiß-modus
                Try
                    System.IO.File.Move(strFilename, strFilename.Replace(".tif", ".jpg"))
                    strFilename = strFilename.Replace(".tif", ".jpg")
                Catch ex As Exception
                End Try
            Else
                'farbmodus
                Try
                    If strFilename.EndsWith(".jpg") Then
                        System.IO.File.Move(strFilename, strFilename.Replace(".jpg", ".tif"))
                        strFilename = strFilename.Replace(".jpg", ".tif")
                    End If
                Catch ex As Exception
                End Try
            End If
            ExecExternalApp(strFilename, Profile)
        End If

        SetSysTrayText(g_Language.GetText("SR_SceyeSnapshot_Text", "Sceye snapshot"), g_Language.GetText("SR_Ready_Text", "ready."))

        If bPastingNecessary Then
            ' An unset window handle skips pasting. The pauses and DoEvents calls give the target
            ' window time to come to the front before the keys are sent and to take them
            ' afterwards.
            If Not m_ActiveWindow = Nothing Then
                SetForegroundWindow(m_ActiveWindow)
                Threading.Thread.Sleep(100)

                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.SendKeys.Send(LoadFromReg_PasteShortcut)

                Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(100)
            End If
        End If

        ConsoleWrite("notifyimageready end")
    End Sub

    ''' <summary>
    ''' Handles an image delivered in memory: a new buffer of the reported size and bit depth (1, 8
    ''' or 24 bits) is filled by GetSnapshotBitmap and copied to the clipboard, and handled is set
    ''' True for the caller.
    ''' </summary>
    Private Sub CamControl1_NotifyImageReadyOnMemory(ByRef pImg As Integer, width As Integer, height As Integer, bitperpixel As Integer, ByRef handled As Boolean) Handles CamControl1.NotifyImageReadyOnMemory
        Dim lv = New SCLiveView.Class1

        ' The previous buffer is disposed before the new one is made, so only one buffer is held
        ' at a time.
        If Not m_BitmapBuffer Is Nothing Then
            m_BitmapBuffer.Dispose()
            m_BitmapBuffer = Nothing
        End If


        Dim pixelformat As Atalasoft.Imaging.PixelFormat = Nothing

        Select Case bitperpixel
            Case 1
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel1bppIndexed
            Case 8
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel8bppIndexed
            Case 24
                pixelformat = Atalasoft.Imaging.PixelFormat.Pixel24bppBgr
        End Select

        m_BitmapBuffer = New Bitmap(width, height, pixelformat)
        lv.GetSnapshotBitmap(m_BitmapBuffer, "Sceye_OCX_NotifyImage", width, height, pixelformat)

        ' 8-bit images get a grey ramp palette, entry i being (i, i, i): entry 0 is black and
        ' entry 255 white.
        If pixelformat = Atalasoft.Imaging.PixelFormat.Pixel8bppIndexed Then
            Dim pal As Imaging.ColorPalette = m_BitmapBuffer.Palette

            Dim Colors() As Color = pal.Entries
            For i As Integer = 0 To Colors.GetLength(0) - 1
                Colors(i) = Color.FromArgb(255, i, i, i)
            Next
            m_BitmapBuffer.Palette = pal

        End If
        CopyToClipboard(m_BitmapBuffer)
        handled = True
    End Sub

    ''' <summary>
    ''' Applies the camera's setting choices: colour mode, filter and sound are also kept in this
    ''' form's fields, while resolution, brightness, laser, light and crop are stored only in the
    ''' working copy when one exists. A single-line If puts all its colon-joined statements under
    ''' Then, so bChanges is set, and the label refreshed, only when a working copy exists.
    ''' </summary>
    Private Sub CamControl1_SettingsSelected2(iColormode As Integer, iResolution As Integer, iFilter As Integer, iLaser As Integer, iLight As Integer, iAutoCrop As Integer, iOrientation As Integer, iWhiteBalance As Integer, iContrast As Integer, iBrightness As Integer, iPlaySnapshotWav As Integer, iCompression As Integer) Handles CamControl1.SettingsSelected2

        Dim bChanges As Boolean = False
        Select Case iColormode
            Case 1
                Me.iColormode = 1
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Colormode = 1 : bChanges = True
            Case 2
                Me.iColormode = 2
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Colormode = 2 : bChanges = True
            Case 3
                Me.iColormode = 3
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Colormode = 3 : bChanges = True
        End Select

        ' Resolution codes 1 to 4 map to 100 to 400 DPI; code 3 gives 300.
        Select Case iResolution
            Case 1
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.DPI = 100 : bChanges = True
            Case 2
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.DPI = 200 : bChanges = True
            Case 3
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.DPI = 300 : bChanges = True
            Case 4
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.DPI = 400 : bChanges = True
        End Select

        Select Case iFilter
            Case 0
                iSnapshotFilter = 0
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Filter = 0 : bChanges = True
            Case 1
                iSnapshotFilter = 1
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Filter = 1 : bChanges = True
            Case 2
                iSnapshotFilter = 2
                If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Filter = 2 : bChanges = True
        End Select

        ' 65536 selects automatic brightness; any other positive value is stored as a fixed
        ' brightness with auto turned off, and 0 or negative values leave the copy unchanged.
        If iBrightness = 65536 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.AutoBrightness = 1 : bChanges = True
        ElseIf iBrightness > 0 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.AutoBrightness = 0 : m_tmpConfiguration.Brightness = iBrightness : bChanges = True
        End If

        If iLaser = 1 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Laser = 1 : bChanges = True
        ElseIf iLaser = 0 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Laser = 0 : bChanges = True
        End If


        If iLight = 1 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Light = 1 : bChanges = True
        ElseIf iLight = 0 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.Light = 0 : bChanges = True
        End If


        ' Crop codes 1 and 2 both mean crop on; 0 means off.
        If iAutoCrop = 1 Or iAutoCrop = 2 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.AutoCrop = 1 : bChanges = True
        ElseIf iAutoCrop = 0 Then
            If Not m_tmpConfiguration Is Nothing Then m_tmpConfiguration.AutoCrop = 0 : bChanges = True
        End If

        ' A white balance code of 2 marks auto as on; 0 runs the manual calibration only when auto
        ' was on before and then clears the flag, so repeated off reports do not prompt again.
        ' Other codes change nothing.
        If iWhiteBalance = 2 Then
            'wbon
            m_bAutoWhiteBalanceActive = True
        ElseIf iWhiteBalance = 0 Then
            'wboff
            If m_bAutoWhiteBalanceActive = True Then
                m_bAutoWhiteBalanceActive = False
                PerformCalibration()
            End If
        End If

        If iPlaySnapshotWav = 1 Then
            bSnapshotSound = True
        ElseIf iPlaySnapshotWav = 0 Then
            bSnapshotSound = False
        End If

        If bChanges Then RefreshProfile(m_tmpConfiguration)

    End Sub

End Class
