' Document handling for the main form: camera snapshots become single-page TIFF files carrying a
' small JPEG thumbnail in a tag, and TIFF files are read back for page counts and that thumbnail.
' Save, open, new, print, mail, JPG and PDF export all go through the VelmeVia1 viewer control,
' while the form tracks the current file in g_strFilename and the target folder in
' strArchiveFolder. Auto-save and export names come from the clock plus the archive folder. When
' the viewer is empty and the live stream is on, the export actions first capture a snapshot, then
' export, then may clear the document with NewFile(True). A log writer and a licence comparison
' against a registry value complete the set.
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging.Drawing
Imports Atalasoft.Imaging.Metadata
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Effects
Imports Atalasoft.Imaging.ImageProcessing.Document
Imports AlriRio.Telratro
Imports sceye_menucam2
Imports VelmeVia

Imports System.IO
Imports System.Text

Imports Microsoft.Win32

Partial Public Class Form2
    Inherits System.Windows.Forms.Form


    Private Sub SaveJPGtoTIF_Atalasoft(ByVal InputFilename As String, ByVal OutputFilename As String, Optional ByVal LoadDirectlyFromAtala As Boolean = False, Optional ByRef AtalaImg As AtalaImage = Nothing)
        ' Static, so the flag is kept between calls on this form; a second caller polls every 100
        ' ms until the first one finishes. The Finally block resets it even when encoding throws,
        ' so a failed save cannot block later calls.
        Static bDoubleProtect As Boolean
        Dim bReduceTo1Bit As Boolean

        While bDoubleProtect = True
            Threading.Thread.Sleep(100)
        End While
        bDoubleProtect = True
        Try

            Dim Img As AtalaImage
            ' Group 4 encoding is chosen only for images loaded here from a file with a colour
            ' depth of 1; an image passed in through AtalaImg never counts as 1-bit.
            If LoadDirectlyFromAtala = False Then
                Img = New AtalaImage(InputFilename)
                If Img.ColorDepth = 1 Then
                    bReduceTo1Bit = True
                End If
            Else
                ' The passed image is disposed at the end along with everything else, so a caller
                ' must not use AtalaImg after this call.
                Img = AtalaImg
            End If

            'Erstelle Thumb:  Thumb Breite max 200 Pixel, oder max 200 Pixel bei Hochformatig
            Dim encTiff As TiffEncoder = New TiffEncoder()
            ' PackBits encoder used when SnapshotCompressionType is not 0 and the image is not
            ' 1-bit.
            Dim tpe As Codec.TiffEncoder
            tpe = New Codec.TiffEncoder
            tpe.Compression = TiffCompression.PackBits
            tpe.Append = False
            tpe.StripSize = -1

            encTiff.Compression = TiffCompression.JpegCompression

            ' A compression setting of 0 would give quality 0, so it is raised to 5; any other
            ' value is scaled by ten, for example 7 gives JPEG quality 70.
            If gSettings.SnapshotCompression = 0 Then
                encTiff.JpegQuality = 5
            Else
                encTiff.JpegQuality = gSettings.SnapshotCompression * 10
            End If

            encTiff.Append = False
            encTiff.StripSize = 32

            'Aus Seiteninhalt Thumb erstellen
            Dim EfSize As Size = New Size(200, 200)
            ' The thumbnail fits inside 200 by 200 pixels and is stored as JPEG bytes at quality
            ' 30 in a byte tag numbered 0, attached below to the first page.
            Dim thfe As New Thumbnail(EfSize)
            Dim tempImage As AtalaImage = thfe.Create(Img)

            Dim ThumbByteArray() As Byte
            ThumbByteArray = tempImage.ToByteArray(New Codec.JpegEncoder(30))
            Dim GalleryThumbTag As TiffTag = New TiffTag(0, ThumbByteArray, Metadata.TiffTagDataType.Byte)

            'Tiff Erstellen
            Dim t As New TiffFile

            Dim e2 As Codec.TiffEncoder
            Dim EConverted As Codec.TiffEncoder

            ' Type 0 writes JPEG pages and any other type writes lossless PackBits; in both cases
            ' 1-bit scans use Group 4 fax encoding in 32-row strips.
            If gSettings.SnapshotCompressionType = 0 Then
                If bReduceTo1Bit = True Then
                    e2 = New TiffEncoder
                    e2.Compression = TiffCompression.Group4FaxEncoding
                    e2.WriteTiled = False
                    e2.StripSize = 32

                    Dim td2 As TiffDirectory = New TiffDirectory(Img, e2)
                    t.Images.Add(td2)
                Else
                    Dim td As TiffDirectory = New TiffDirectory(Img, encTiff)
                    t.Images.Add(td)
                End If
            Else
                If bReduceTo1Bit = True Then
                    EConverted = New TiffEncoder
                    EConverted.Compression = TiffCompression.Group4FaxEncoding
                    EConverted.WriteTiled = False
                    EConverted.StripSize = 32
                    Dim td12 As TiffDirectory = New TiffDirectory(Img, EConverted)
                    t.Images.Add(td12)
                Else
                    Dim tdPackBits As TiffDirectory = New TiffDirectory(Img, tpe) 'Packbits
                    t.Images.Add(tdPackBits)
                End If

            End If


            ' GetThumbImageFromTiffFile reads the first entry of a page's Tags back as the
            ' thumbnail, which is what this tag is added for.
            t.Images(0).Tags.Add(GalleryThumbTag)

            ' Any existing file is deleted first so the save writes a fresh single-page TIFF.
            If System.IO.File.Exists(OutputFilename) Then
                System.IO.File.Delete(OutputFilename)
            End If

            t.Save(OutputFilename)

            tempImage.Dispose()
            Img.Dispose()
            thfe = Nothing
            encTiff = Nothing
            tpe = Nothing
        Finally
            bDoubleProtect = False
        End Try
    End Sub


    ''' <summary>
    ''' Gibt die Seitenanzahl der Tiff-Datei zurück
    ''' </summary>
    Private Function GetPageCountFromTiffFile(ByVal filename As String) As Integer
        ' On an open failure the function returns Nothing, which the Integer return type turns
        ' into 0 pages.
        Dim Ergebnis As Boolean
        Dim t As TiffFile
        t = New TiffFile
        Dim s As System.IO.FileStream
        s = Nothing

        'Datei als Stream öffnen

        Try
            s = New System.IO.FileStream(filename, FileMode.Open, FileAccess.Read)
            Ergebnis = True
        Catch ex As Exception
            Ergebnis = False
        End Try

        If Ergebnis = False Then Return Nothing

        Try
            ' Only the page count is read from the stream; the Finally closes the stream on
            ' success and on a parse error, which still propagates to the caller.
            Return TiffFile.GetPageCount(s)
        Finally
            s.Close()
        End Try
    End Function

    ''' <summary>
    ''' gibt das erste Thumbnail der übergebenen tiff Datei zurück
    ''' </summary>
    Private Function GetThumbImageFromTiffFile(ByVal Filename As String, ByRef ThumbImage As AtalaImage, Optional ByVal PageIndex As Integer = 0) As Boolean
        Dim t As TiffFile
        t = New TiffFile
        Dim s As System.IO.FileStream

        'Datei als Stream öffnen
        Try
            ' Returns False without touching ThumbImage when the file cannot be opened.
            s = New System.IO.FileStream(Filename, FileMode.Open, FileAccess.Read)
        Catch ex As Exception
            Return False
        End Try
        Try
            t.Read(s, 0)

            ' A PageIndex out of range, a page without tags or tag data that does not decode all
            ' land in the Catch and yield False.
            Dim tt As Metadata.TiffTag = t.Images(PageIndex).Tags(0)
            ThumbImage = AtalaImage.FromByteArray(tt.Data, Nothing)
            Return True
        Catch ex As Exception
            Return False
        Finally
            s.Close()
            t = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The result is 10 pixels wider and higher than the input: a white box with a black outline, a
    ''' drop shadow offset by 3 pixels, and the input drawn inside at (3, 3).
    ''' </summary>
    Private Sub AddBorderToThumb(ByRef InputImage As AtalaImage, ByRef OutputImage As AtalaImage)
        'Btm Thumbs zaubern:
        Dim bmp2 As New AtalaImage(InputImage.Width + 10, InputImage.Height + 10, Atalasoft.Imaging.PixelFormat.Pixel24bppBgr, Color.FromArgb(0, Color.Fuchsia))
        Dim can2 As Canvas = New Canvas(bmp2)
        ' For a 200 by 150 input the canvas is 210 by 160 and the box is 204 by 154, so the image
        ' drawn at 3..203 by 3..153 stays inside the outline and the shadow fills the last pixels.
        can2.DrawRectangle(New Rectangle(0, 0, bmp2.Width - 6, bmp2.Height - 6),
                              New AtalaPen(Color.Black), New SolidFill(Color.White))

        Dim dsc As New DropShadowCommand(New Point(3, 3), Color.FromArgb(120, 0, 0, 0), 2.0, False)
        Dim bmpout As AtalaImage = dsc.Apply(bmp2).Image
        ' The shadowed result is cloned before the intermediate images are disposed, and the input
        ' is drawn onto the clone afterwards.
        OutputImage = bmpout.Clone

        bmpout.Dispose()
        bmp2.Dispose()
        Using g As System.Drawing.Graphics = OutputImage.GetGraphics
            InputImage.Draw(g, New Rectangle(3, 3, InputImage.Width, InputImage.Height))
        End Using


    End Sub

    Private Sub Clipboard_Copy()
        VelmeVia1.CopyCurrentPageToClipboard()
    End Sub

    Private Sub Clipboard_Cut(Optional ByVal bCopyToClipboard As Boolean = True)
        ' The selection is copied first, then cropped from the page; bCopyToClipboard False only
        ' crops.
        If bCopyToClipboard Then VelmeVia1.Clipboard_Copy(False)
        VelmeVia1.CropSelection()
    End Sub

    Private Sub Clipboard_Paste()
        'Paste
        Dim img As Image = Clipboard.GetImage()
        If img Is Nothing Then Exit Sub
        ' The picture is stored as a scanned page is: a numbered snapshot in the temp folder, written
        ' as a TIFF page beside it, which the viewer appends. Image.Save takes no "\" paths on Mono.
        Dim strSnapshotFilename As String = Path.Combine(strTempPath, "sceye_" & GetAppendFileIndex().ToString("0000") & ".jpg")
        img.Save(strSnapshotFilename, System.Drawing.Imaging.ImageFormat.Jpeg)
        img.Dispose()
        ' The TIFF page takes the snapshot's name with .tif, so both files share the same index in
        ' the temp folder.
        Dim strPageFilename As String = strSnapshotFilename.Replace(".jpg", ".tif")
        SaveJPGtoTIF_Atalasoft(strSnapshotFilename, strPageFilename)
        VelmeVia1.AddPage(strPageFilename)
    End Sub


    Private Sub AutoSave()
        ' The name is built from the archive folder and the current time down to the second.
        SaveFile(GenerateAutoSaveFilename(True))
    End Sub

    'Compute healthy and unique filename by date
    Private Function GenerateAutoSaveFilename(Optional ByVal bWithExtension As Boolean = True, Optional ByVal bWithPath As Boolean = True) As String

        Dim today As DateTime = DateTime.Now
        Dim strSavePath As String


        ' SetArchiveFolder may create the folder or fall back to the folder from the settings, so
        ' strArchiveFolder can differ after this call.
        If Not System.IO.Directory.Exists(strArchiveFolder) Then
            SetArchiveFolder(strArchiveFolder, True)
        End If

        'Filename generieren
        If bWithPath Then
            If Not strArchiveFolder.EndsWith("\") Then
                strSavePath = strArchiveFolder & "\"
            Else
                strSavePath = strArchiveFolder
            End If
        Else
            strSavePath = ""
        End If

        ' The name is year-month-day-hour-minute-second, each zero padded; two calls within the
        ' same second produce the same name.
        strSavePath &= $"{today.Year:0000}-{today.Month:00}-{today.Day:00}-{today.Hour:00}-{today.Minute:00}-{today.Second:00}"

        If bWithExtension Then
            strSavePath = AlternativeFileExtension(strSavePath & ".tiff")
        End If

        GenerateAutoSaveFilename = strSavePath

    End Function


    Private Function ShowPDFFilenameDialog(ByVal strFilename As String) As String
        ' Type 0 selects the PDF variant of the shared dialog.
        ShowPDFFilenameDialog = ShowFilenameDialog(0, strFilename)
    End Function

    Private Function ShowJPGFilenameDialog(ByVal strFilename As String) As String
        ' Type 1 selects the JPG variant of the shared dialog.
        ShowJPGFilenameDialog = ShowFilenameDialog(1, strFilename)
    End Function

    Private Function GetFilenameOnly(ByVal strFilename As String, Optional ByVal bWithExtension As Boolean = True) As String
        Dim i As Integer

        ' If no backslash exists the loop runs out and leaves i at -1, so the name starts at index
        ' 0.
        For i = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(i, 1) = "\" Then
                Exit For
            End If
        Next

        Dim extensionpos As Integer
        ' Likewise extensionpos ends at -1 without a dot; a dot at or before the last backslash
        ' belongs to a folder name, so the whole rest is kept.
        For extensionpos = strFilename.Length - 1 To 0 Step -1

            If strFilename.Substring(extensionpos, 1) = "." Then
                Exit For
            End If
        Next
        If extensionpos <= i Then extensionpos = strFilename.Length


        If bWithExtension Then
            GetFilenameOnly = strFilename.Substring(i + 1)
        Else
            ' Without the extension, a name with no dot after the last backslash comes back whole. Example:
            ' "C:\a\scan.tiff" gives i = 4 and extensionpos = 9, so Substring(5, 4) returns
            ' "scan".
            GetFilenameOnly = strFilename.Substring(i + 1, extensionpos - i - 1)
        End If

    End Function

    Private Function FolderFromFileName(ByVal FileFullPath As String) As String
        Dim i As Integer
        ' The result keeps the trailing separator ("\" or this machine's "/"); a path without any
        ' gives "".
        i = FileFullPath.LastIndexOfAny("\/")
        i += 1
        Return FileFullPath.Substring(0, i)
    End Function

    ''' <summary>
    ''' The "###EMPTY###" default marks that no name was passed, so an empty string can still be
    ''' passed through as a name.
    ''' </summary>
    Private Function ShowFilenameDialog(ByVal iType As Integer, Optional ByVal strFilename As String = "###EMPTY###") As String
        Dim dlgSaveFile As New SaveFileDialog
        dlgSaveFile.InitialDirectory = strArchiveFolder
        dlgSaveFile.AddExtension = True


        If iType = 0 Then
            'PDF Export 0
            dlgSaveFile.DefaultExt = "*.pdf"
            dlgSaveFile.Filter = gLanguage.GetText("PDFDateiDialog_Filter_Text", "")
            dlgSaveFile.Title = gLanguage.GetText("PDFDateiDialog_Titel_Text", "")

            If strFilename <> "###EMPTY###" Then
                'Uebergebener String
                If strFilename.EndsWith(".pdf", StringComparison.CurrentCultureIgnoreCase) Then
                    dlgSaveFile.FileName = GetFilenameOnly(strFilename)
                Else
                    dlgSaveFile.FileName = strFilename
                End If
            Else
                'Aktuellen Filenamen uebernehmen

                dlgSaveFile.FileName = GenerateAutoSaveFilename(False) & ".pdf"
            End If


        Else

            'JPG Export 1 
            dlgSaveFile.DefaultExt = "*.jpg"

            If strFilename <> "###EMPTY###" Then
                ' For JPG the passed name loses both folder and extension.
                dlgSaveFile.FileName = GetFilenameOnly(strFilename, False)
            Else
                dlgSaveFile.FileName = GenerateAutoSaveFilename(False) & ".jpg"
            End If

            dlgSaveFile.Filter = gLanguage.GetText("JPGDateiDialog_Filter_Text", "")
            dlgSaveFile.Title = gLanguage.GetText("JPGDateiDialog_Titel_Text", "")

        End If

        Dim dlgErgebnis As DialogResult
        dlgErgebnis = dlgSaveFile.ShowDialog(Me)


        ' Only OK or Yes return the chosen path; any other result returns "", which callers treat
        ' as cancelled.
        Select Case dlgErgebnis
            Case DialogResult.OK, DialogResult.Yes
                Return dlgSaveFile.FileName
            Case Else
                Return ""
        End Select

    End Function

    Private Function SendMail(ByVal Recipient As String, ByVal Subject As String, ByVal BodyText As String) As Boolean
        ' False unless the PDF export works, the file exists and Send returns without an
        ' exception.
        SendMail = False

        Dim strAutoSavePdf As String
        strAutoSavePdf = Me.strTempPath & "\sceye.pdf"

        ' The document is exported to the fixed name sceye.pdf in the temp folder, replacing the
        ' previous mail attachment.
        If VelmeVia1.DirectlyExportToPDF(strAutoSavePdf) Then
            If Not File.Exists(strAutoSavePdf) Then
                Exit Function
            End If

            Dim winMapi As New MSMAPI.MAPIMessages
            Dim winMapiSession As New MSMAPI.MAPISession

            Try
                With winMapiSession
                    .DownLoadMail = False
                    ' The session reuses an existing mail client session instead of forcing a new
                    ' one and does not download mail.
                    .NewSession = False
                    .SignOn()
                End With

                With winMapi
                    .SessionID = winMapiSession.SessionID
                    .Compose()
                    .RecipDisplayName = Recipient
                    .MsgSubject = Subject
                    .MsgNoteText = BodyText
                    .AttachmentPosition = 0
                    .AttachmentPathName = strAutoSavePdf


                    ' Send(True) hands the composed message to the mail client's own window, so
                    ' the user can still edit or discard it.
                    .Send(True)
                    SendMail = True
                End With

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Signing off only when a session ID was assigned avoids calling SignOff after a
                ' failed SignOn.
                If winMapiSession.SessionID <> 0 Then winMapiSession.SignOff()
            End Try


        End If

        ' Runs in every case so the form returns to the front after the mail client window.
        BringToFront()
    End Function


    Private Sub PrintDocument()
        VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.PrintDialog, "", "", "")
        ' Show makes the form visible again after the viewer's print dialog.
        Show()
    End Sub


    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("explorer.exe", "/e," & strArchiveFolder)
    End Sub

    Private Function NewFileSecurityDialog() As DialogResult
        ' Yes, No and Cancel map to save, discard and keep in NewFile.
        NewFileSecurityDialog = MessageBox.Show(gLanguage.GetText("NewFile_AktuellesDokumentSpeichern_Text", ""), gLanguage.GetText("NewFile_AktuellesDokumentSpeichern_Hinweis_Text", ""), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
    End Function

    Private Sub NewFile(Optional ByVal ForceNew As Boolean = False)
        Dim bAllowNewFile As Boolean = False

        If ForceNew = False Then
            If VelmeVia1.IsDocumentDirty Then

                Select Case NewFileSecurityDialog()
                    Case DialogResult.Yes
                        SaveFile(g_strFilename)
                        ' Saving can be cancelled or fail; the document is cleared only if it is
                        ' no longer dirty afterwards.
                        bAllowNewFile = Not VelmeVia1.IsDocumentDirty
                    Case DialogResult.No
                        bAllowNewFile = True
                    Case Else
                        'No changes
                End Select
            Else
                bAllowNewFile = True
            End If
        Else
            bAllowNewFile = True
        End If

        If bAllowNewFile Then
            ' Clearing also forgets the file name so the next save goes through the save-as
            ' dialog.
            VelmeVia1.ClearAll()
            g_strFilename = ""
        End If
    End Sub

    Private Sub OpenFile(ByVal strFilename As String)
        ' A missing file is ignored silently, and g_strFilename changes only when the viewer loads
        ' the file.
        If (System.IO.File.Exists(strFilename) = False) Then

        Else
            If VelmeVia1.LoadFile(strFilename) Then
                g_strFilename = strFilename
            End If
        End If

    End Sub

    Private Sub SaveFile(ByVal strFilename As String)

        Dim ReturnOK As Boolean = False
        Dim strNewFilename As String = ""

        ' A blank name opens the viewer's save-as dialog with a time-based suggestion in the
        ' archive folder; ShowMenu's last argument supplies the name stored below.
        If strFilename.Trim.Length = 0 Then
            Dim strNextFilename As String
            strNextFilename = ""

            strNextFilename = GenerateAutoSaveFilename(False) & AlternativeFileExtension(".tiff")
            ReturnOK = VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.SaveAsFileDialog, strNextFilename, strArchiveFolder, strNewFilename)

        Else
            ' A known name is saved in place without a dialog.
            ReturnOK = VelmeVia1.SaveFile(strFilename)
            strNewFilename = strFilename
        End If

        If ReturnOK Then
            g_strFilename = strNewFilename
            ' With AutoClose the document is cleared straight after a successful save, so
            ' g_strFilename is reset again.
            If gSettings.AutoClose Then
                VelmeVia1.ClearAll()
                g_strFilename = ""
            End If

            Me.RibbonAction(39, Nothing)
        End If

        ' This block runs whether or not the save succeeded; with no selected node or an unusable
        ' path the exception is swallowed and the folder view stays as is.
        Try
            Dim strFolderFoundFile As String
            Dim strSelectedFolder As String

            strFolderFoundFile = FolderFromFileName(strNewFilename).ToUpper
            strSelectedFolder = FolderView1.SelectedNode.Path.ToUpper

            ' Both folders are upper-cased and end in a backslash so that "C:\Scans" and
            ' "c:\scans\" compare equal and no needless reselection happens.
            If Not strFolderFoundFile.EndsWith("\") Then strFolderFoundFile &= "\"
            If Not strSelectedFolder.EndsWith("\") Then strSelectedFolder &= "\"

            If Not strFolderFoundFile.Equals(strSelectedFolder) Then
                FolderView1.SelectNode(strFolderFoundFile, True, True)
            End If
        Catch ex As Exception
            'Error selecting foldernode of just saved file
        End Try

    End Sub

    Private Function SaveFileSub(ByVal Filename As String) As Boolean

        Dim strErrormessage As String = ""
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim SaveResult As Integer

        ' Results -1 to -4 pick a localized message; any negative result shows it and returns
        ' False, zero or more returns True.
        Select Case SaveResult
            Case -1
                strErrormessage = gLanguage.GetText("Save_Error_1_Text", "")
            Case -2
                strErrormessage = gLanguage.GetText("Save_Error_2_Text", "")
            Case -3
                strErrormessage = gLanguage.GetText("Save_Error_3_Text", "")
            Case -4
                strErrormessage = gLanguage.GetText("Save_Error_4_Text", "")
        End Select

        If SaveResult < 0 Then
            MessageBox.Show(strErrormessage, gLanguage.GetText("Save_Error_Title_Text", ""), MessageBoxButtons.OK)
            SaveFileSub = False
        Else
            SaveFileSub = True
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Function


    Private Sub UserActionSaveAs()
        ' An empty name makes SaveFile show the save-as dialog.
        SaveFile("")

    End Sub

    ''' <summary>
    ''' Saves under the document's file name; a document without one goes through the save dialog.
    ''' </summary>
    Private Sub UserActionSave()
        SaveFile(g_strFilename)
    End Sub

    Private Sub UserActionPrint()
        PrintDocument()
    End Sub

    Private Sub UserActionAutoSave()
        ' With no pages the document is filled by a snapshot from the live stream; without a
        ' stream there is nothing to save.
        If VelmeVia1.PageCount = 0 Then
            If gbLiveStreamOn Then
                Dim PagesCaptured As Integer = DoSnapshot(-1)
                If PagesCaptured = -1 Then Exit Sub
            Else
                Exit Sub
            End If
            AutoSave()
            ' A document made only for the auto-save is cleared again; an existing document stays
            ' open after saving.
            NewFile(True)
        Else
            AutoSave()
        End If

        FileAndFolderRefresh(False)
    End Sub

    Private Function GetTiffPageCount(ByVal Filename As String) As Integer
        Dim s As System.IO.FileStream
        Dim Tries As Integer
        If File.Exists(Filename) Then
            s = New System.IO.FileStream(Filename, FileMode.Open, FileAccess.Read)
            Dim t As New TiffFile
            ' Up to 10 read attempts, sleeping 10, 20, up to 100 ms between them, so about 550 ms
            ' at most before giving up.
            While Tries < 10
                Try
                    t.Read(s)
                    Tries = 10
                Catch ex As Exception
                    Tries += 1
                    Threading.Thread.Sleep(Tries * 10)
                    WriteLogFile("retry GetTiffPageCount")
                End Try
            End While
            ' After all attempts fail the count of the unread TiffFile is returned; a missing file
            ' gives 0.
            GetTiffPageCount = t.Images.Count
            t = Nothing
            s.Close()
        Else
            GetTiffPageCount = 0
        End If

    End Function

    Private Sub DisablePreview()
        ' The flag keeps new previews from opening; the hover timer is stopped and dropped and any
        ' open preview closed.
        bPreventPreview = True
        If Timer_MouseOverFileItem IsNot Nothing Then
            Timer_MouseOverFileItem.Enabled = False
            Timer_MouseOverFileItem = Nothing
        End If

        If Preview IsNot Nothing Then
            Preview.Close()
            Preview = Nothing
        End If
    End Sub

    Private Sub EnablePreview()
        ' Only the flag is reset; the hover timer is not recreated here.
        bPreventPreview = False
    End Sub

    Private Sub SetArchiveFolder(ByVal FolderPath As String, Optional ByVal bChangeSettings As Boolean = False)
        Dim FolderExists As Boolean = False

        ' "C:\" alone is rejected and the settings folder is used instead.
        If IsArchiveFolderPath(FolderPath) Then
            FolderExists = True
        End If

        ' A valid path is created if missing; a creation failure counts like an invalid path.
        If FolderExists Then

            If Not IO.Directory.Exists(FolderPath) Then
                Try
                    IO.Directory.CreateDirectory(FolderPath)
                Catch ex As Exception
                    FolderExists = False
                End Try
            End If

            If FolderExists Then
                strArchiveFolder = FolderPath

                If bChangeSettings Then
                    gSettings.ArchiveFolder = FolderPath
                End If

                'Change Selected Node in Folderview
                FolderView1.SelectNode(FolderPath, True, True)
            Else
                ' Falling back to the settings folder only when the path differs from it stops the
                ' recursion after one level, even if that folder fails too.
                If Not FolderPath.Equals(gSettings.ArchiveFolder) Then SetArchiveFolder(gSettings.ArchiveFolder)
            End If
        Else
            If Not FolderPath.Equals(gSettings.ArchiveFolder) Then SetArchiveFolder(gSettings.ArchiveFolder)

        End If

    End Sub

    ''' <summary>
    ''' A path counts only if it is longer than 3 characters and is UNC, has a drive colon or starts
    ''' at the root of this machine's file system ("/").
    ''' </summary>
    Private Function IsArchiveFolderPath(ByVal FolderPath As String) As Boolean
        ' Trim is used only for the length; the colon test reads the second character of the
        ' untrimmed path.
        Return FolderPath.Trim.Length > 3 AndAlso (FolderPath.StartsWith("\\") Or FolderPath.Substring(1, 1) = ":" Or FolderPath.StartsWith("/"))
    End Function

    Private Function WriteLogFile(ByVal MsgText As String) As Integer
        'Also WriteLogFile as Info-function
        'Function is not reentrant!!! Testing every call of the function!
        Static IsBusy As Boolean = False
        ' Re-entry returns -1 and writes nothing; 0 means the call ran, even if logging is off or
        ' the write failed.
        If IsBusy Then Return -1
        IsBusy = True

        If gSettings.Logging = 1 Then

            Dim DTNow As DateTime = DateTime.Now
            Dim DateText As String

            DateText = DTNow.ToString() & " : "

            Try
                ' Appends a time-stamped line in UTF-16 to sceye5.log in the personal folder; any
                ' write error is ignored.
                Dim w As StreamWriter = New StreamWriter(gPaths.PersonalFolder & "\sceye5.log", True, System.Text.Encoding.Unicode)
                w.WriteLine(DateText & " " & MsgText)

                ' Close the writer and the StreamWriter.
                w.Close()
                w.Dispose()
            Catch


            End Try
        End If
        IsBusy = False
        Return 0
    End Function

    Private Sub gLanguage_Info(ByVal InfoString As String) Handles gLanguage.Info
        ' Language class messages go into the same log with a fixed prefix.
        WriteLogFile("ClsLanguage    : " & InfoString)
    End Sub

    Private Function GetMaxTextWidth() As Integer
        Dim ItemText As String
        Dim ThisWidth As Integer
        Dim g As System.Drawing.Graphics
        Dim itemFont As Font

        g = Me.CreateGraphics
        GetMaxTextWidth = 0
        ' Each gallery item's text is measured with its own font; items without text are skipped
        ' and an empty gallery gives 0.
        For i = 0 To RadGalleryElement1.Items.Count - 1
            ItemText = RadGalleryElement1.Items(i).Text
            If ItemText IsNot Nothing Then
                itemFont = RadGalleryElement1.Items(i).Font
                ' The measured width is a Single and is converted to Integer on assignment.
                ThisWidth = g.MeasureString(ItemText, itemFont).Width
                If ThisWidth > GetMaxTextWidth Then GetMaxTextWidth = ThisWidth
            End If
        Next
        g.Dispose()
        g = Nothing
    End Function
    Private Sub UserActionFileListOpen(ByVal strFilename As String)
        ' Previews are blocked while the file loads so a hover preview cannot open over the
        ' document, then allowed again.
        DisablePreview()
        If File.Exists(strFilename) Then
            OpenFile(strFilename)
            'Hide Preview
            If Preview IsNot Nothing Then
                Preview.Close()
            End If
        End If
        EnablePreview()

    End Sub

    Private Sub UserActionEmail()
        Dim PagesCaptured As Integer
        Dim Recipient As String = gLanguage.GetText("Email_Empfaenger_Text", "")
        Dim BodyText As String
        Dim Subject As String = gLanguage.GetText("Email_Betreff_Text", "")
        BodyText = gLanguage.GetText("EMail_Haupttext_Text", "")
        ' An empty document is filled from a live snapshot, and that temporary document is cleared
        ' only when mailing succeeded; an existing document stays open.
        If VelmeVia1.PageCount = 0 Then
            If bSceyeInitialized = False Then Exit Sub
            If gbLiveStreamOn = False Then Exit Sub
            'Snapschot if available
            PagesCaptured = DoSnapshot(-1)
            If PagesCaptured = -1 Then Exit Sub

            If SendMail(Recipient, Subject, BodyText) Then
                NewFile(True)
            End If
        Else
            SendMail(Recipient, Subject, BodyText)
        End If

    End Sub

    Private Sub UserActionJPG()
        ' The hint dialog is shown before any checks, even when nothing is exported afterwards.
        ShowHinweisDialog("HinweisDialog_JPGExport")
        Dim PageCaptured As Integer
        Dim JPGFilename As String
        Dim sTmp As String = ""
        ' Both branches export under a time-based .jpg name in the archive folder; the empty case
        ' captures a snapshot first and the document is not cleared.
        If VelmeVia1.PageCount = 0 Then
            If bSceyeInitialized = False Then Exit Sub
            If gbLiveStreamOn = False Then Exit Sub
            PageCaptured = DoSnapshot(-1)
            If PageCaptured = -1 Then Exit Sub
            JPGFilename = GenerateAutoSaveFilename(False) & ".jpg"
            VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToJPG, JPGFilename, strArchiveFolder, sTmp)
        Else

            JPGFilename = GenerateAutoSaveFilename(False) & ".jpg"
            VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToJPG, JPGFilename, strArchiveFolder, sTmp)
        End If
        FileAndFolderRefresh(False)
    End Sub

    Private Sub UserActionPDF(Optional ByVal bPDFPlus As Boolean = False)
        If VelmeVia1.PageCount = 0 Then
            If bSceyeInitialized = False Then Exit Sub
            If gbLiveStreamOn = False Then Exit Sub
            Dim PageCaptured As Integer
            PageCaptured = DoSnapshot(-1)
            If PageCaptured = -1 Then Exit Sub
            Dim strFilename As String
            Dim sTmp As String = ""
            strFilename = GenerateAutoSaveFilename(False) & ".pdf"
            ' PDFPlus first sets the OCR language from the registry, "de" when no value is stored,
            ' lower-cased.
            If bPDFPlus Then
                Dim Reg As New ClsRegistry
                Dim OCRLang As String
                OCRLang = Reg.GetStrValue("OCRLanguage", "Value", "de", False).ToLower
                VelmeVia1.SetOCRLanguage(OCRLang)
                VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToPDFPlus, strFilename, strArchiveFolder, sTmp)
                ' A document created only from a snapshot is always cleared after export.
                NewFile(True)
            Else
                VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToPDF, strFilename, strArchiveFolder, sTmp)
                NewFile(True)
            End If

        Else
            Dim strFilename As String
            Dim sTmp As String = ""
            strFilename = GenerateAutoSaveFilename(False) & ".pdf"
            If bPDFPlus Then
                Dim Reg As New ClsRegistry
                Dim OCRLang As String
                OCRLang = Reg.GetStrValue("OCRLanguage", "Value", "de", False).ToLower
                VelmeVia1.SetOCRLanguage(OCRLang)
                VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToPDFPlus, strFilename, strArchiveFolder, sTmp)

            Else
                VelmeVia1.ShowMenu(VelmeVia.VelmeVia.ShowCommand.ExportToPDF, strFilename, strArchiveFolder, sTmp)
            End If
            ' An existing document is cleared only when AutoCloseAfterPDF is set.
            If gSettings.AutoCloseAfterPDF Then
                NewFile(True)
            End If
        End If
        FileAndFolderRefresh(False)
    End Sub

    Private Function VerifyULic() As Boolean
        VerifyULic = False
        Dim Cameras, Model, SNo As Integer
        Cameras = 0 : Model = 0 : SNo = 0
        Try
            ' The camera is queried only while the form is larger than 10 by 10 pixels and not
            ' minimized; otherwise, or when the query throws, SNo stays 0 and the result is False.
            If Me.Width > 10 And Me.Height > 10 And Me.WindowState <> FormWindowState.Minimized Then
                CamControl1.GetCameraDetails(Cameras, Model, SNo)
            End If
        Catch ex As Exception
            SNo = 0
        End Try
        If SNo > 0 Then
            Dim ULic2 As String
            ULic2 = GetULic2FromRegistry()
            If ULic2.Trim.Length > 0 Then
                ' The stored value must equal the string computed from the camera serial number
                ' exactly.
                If ULic2.Equals(CreateLicence4Account(SNo)) Then
                    VerifyULic = True
                End If
            End If
        End If
    End Function
    Private Function GetULic2FromRegistry() As String
        Dim RegistryEntry As RegistryKey
        GetULic2FromRegistry = ""
        Dim AppKey As String = ""
        AppKey = "Software\Telratro\sceye5\velrivel"

        ' The key is opened read-only; a missing key or a blank value gives "".
        RegistryEntry = Registry.CurrentUser.OpenSubKey(AppKey, False)
        If Not RegistryEntry Is Nothing Then
            Dim Value As String
            Value = RegistryEntry.GetValue("UserLic2", "")
            If Value IsNot Nothing Then
                If Value.Trim.Length > 0 Then
                    GetULic2FromRegistry = Value

                End If
            End If
            RegistryEntry.Close()
        End If
    End Function
    Private Function CreateLicence4Account(ByVal SerialNumber As Integer) As String
        Dim Basiszahl As Long
        Dim MailMult As Long
        Dim MailMult2 As Long
        Dim iTmp As Boolean
        Dim sTmp As String

        Basiszahl = Calc_Sceye_Basiszahl(SerialNumber)
        MailMult = 2543
        iTmp = False

        ' The product is computed in Long; for a base of 39952 it is 101597936.
        MailMult2 = MailMult * Basiszahl
        sTmp = Calc_Sceye_User_Lic(MailMult2, iTmp)

        Return sTmp

    End Function

    ''' <summary>
    ''' Needs at least four digits, or Substring throws; the sum is computed in Long and narrowed to
    ''' Integer on return, which throws OverflowException above Integer range.
    ''' </summary>
    Private Function Calc_Sceye_Basiszahl(ByVal SNo As Integer) As Integer
        Dim Sx As String
        Dim SNoLong, Kontrolle1Long, JahrLong, MonatLong As Long
        Sx = CStr(SNo)
        SNoLong = CLng(Sx)
        JahrLong = CLng(Sx.Substring(0, 2))
        MonatLong = CLng(Sx.Substring(2, 2))

        ' The part after the first four digits remains. For 12345678: first part 12, second part
        ' 34, remainder 12345678 - 12340000 = 5678, giving 36 + 170 + 39746 = 39952.
        Kontrolle1Long = SNoLong - ((JahrLong * 1000000) + (MonatLong * 10000))
        Dim CalcLong As Long
        CalcLong = (JahrLong * 3) + (MonatLong * 5) + (Kontrolle1Long * 7)
        Calc_Sceye_Basiszahl = CalcLong
    End Function

End Class
