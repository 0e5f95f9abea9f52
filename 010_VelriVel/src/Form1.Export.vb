' Manages page files for a scanning form. It splits multipage TIFFs into single-page files, builds
' thumbnails, and exports a buffered page in one of three ways: moving it as a TIFF, encoding it
' into a PDF, or laying it out as an OCR job folder. Thumbnails are stored in
' m_strTempFolder_Thumbs under their page's file name, and thumbnail list items keep that path in
' their Tag. Source paths are therefore recovered by dropping the \thumbs\ segment, and each
' export that consumes a source also deletes its thumbnail. A timer writes a seconds value to the
' KeepAlive registry entry and closes the form once an AbortGUI flag of "1" appears, while
' command-line switches preset the auto-feed fields.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Drawing.Printing
Imports System.net

Imports Microsoft.Win32

Imports Atalasoft.Imaging
Imports Atalasoft.Shared
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.WinControls
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Color
Imports Atalasoft.Imaging.ImageProcessing.Document
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.Codec.Pdf


Imports VelriVel.Telratro.Office


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Declarations"

#End Region

    ' #######################
    ' ### Helper Routines ###
    ' #######################

#Region "Helper Routines"

    'This method will split up a multipage TIFF file into single pages and aggregate the newly generated files in the files collection.
    'It will return 0 if successful and -1 if an error occured.
    Private Function SplitTiffFile(ByVal TiffFilename As String, ByVal strTargetDir As String, ByRef iStartIndex As Integer) As Integer

        ' Writes each page of TiffFilename as its own file strTargetDir\pageNNNN.tif, numbering
        ' from iStartIndex. Because iStartIndex is ByRef, the caller gets back the next unused
        ' number; e.g. starting at 7 with a 3-page file writes page0007 to page0009 and leaves 10.
        ' Returns 0 when at least one page was written, -1 when the file could not be opened or
        ' yielded no pages.
        Dim iFilestreamRetry As Integer
        Dim iImagesInTiff As Integer
        Dim oTiffFileTemp As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim oTiffFileNew As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim objMyInputFile As System.IO.Stream = Nothing
        Dim objMyOutputFile As System.IO.Stream = Nothing


        oTiffFileTemp = New Atalasoft.Imaging.Codec.Tiff.TiffFile
        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        ' try to open the tiff file for reading
        objMyInputFile = Nothing
        iFilestreamRetry = 0
        ' Opening is retried up to ten times with waits of 20, 40 … 200 ms (1.1 s in all) in case
        ' the file is still held. Success sets the counter to 20, a sentinel that both ends the
        ' loop and tells the check below that the stream is open.
        While iFilestreamRetry < 10
            Try
                objMyInputFile = New System.IO.FileStream(TiffFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                iFilestreamRetry = 20
            Catch ex As Exception
                iFilestreamRetry = iFilestreamRetry + 1
                System.Threading.Thread.Sleep(iFilestreamRetry * 20)
            End Try
        End While

        If iFilestreamRetry = 20 Then

            iImagesInTiff = 0

            Try

                ' The loop has no normal exit: it ends only when Read throws a CodecException for
                ' an index past the last page. Any other exception propagates to the caller after
                ' the Finally closes the streams.
                While (True)

                    ' Read is given the running page count as index, so pages already written are
                    ' not read again.
                    oTiffFileTemp.Read(objMyInputFile, iImagesInTiff)

                    For Each oDirectory As TiffDirectory In oTiffFileTemp.Images

                        ' Copy the page over...
                        oTiffFileNew.Images.Add(oDirectory)

                        ' check for and delete existing file
                        If File.Exists(strTargetDir & "\page" & iStartIndex.ToString("0000") & ".tif") Then
                            File.Delete(strTargetDir & "\page" & iStartIndex.ToString("0000") & ".tif")
                        End If

                        ' Save the page with an index...
                        objMyOutputFile = New System.IO.FileStream(strTargetDir & "\page" & iStartIndex.ToString("0000") & ".tif", System.IO.FileMode.Create)
                        oTiffFileNew.Save(objMyOutputFile)
                        objMyOutputFile.Close()
                        objMyOutputFile.Dispose()

                        'Increase counters...
                        iImagesInTiff = iImagesInTiff + 1
                        iStartIndex = iStartIndex + 1

                        ' A fresh TiffFile per page keeps each output file to exactly the one
                        ' directory just added.
                        oTiffFileNew = Nothing
                        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

                    Next oDirectory

                End While

            Catch Exp As Atalasoft.Imaging.Codec.CodecException
                ' what we've done here is allow the code to gracefully
                ' exit the while loop (while (true)) when we get a codec
                ' exception at the end of the file; usually this is Error #63
            Finally
                'Clean up...
                oTiffFileNew = Nothing
                If Not objMyInputFile Is Nothing Then objMyInputFile.Close()
                If Not objMyOutputFile Is Nothing Then objMyOutputFile.Close()
                oTiffFileTemp = Nothing
            End Try

            ' Zero pages counts as failure even when the file opened.
            If iImagesInTiff > 0 Then
                SplitTiffFile = 0
            Else
                SplitTiffFile = -1
            End If

        Else

            SplitTiffFile = -1

        End If

    End Function

    Private Sub m_tmrTWAINKeepAlive_Tick(sender As Object, e As EventArgs) Handles m_tmrTWAINKeepAlive.Tick

        Dim oClsRegistry As ClsRegistry
        Dim strAbortGUI As String


        ' The timer is stopped while the tick runs and restarted only at the end, so ticks never
        ' overlap. The abort path returns before restarting it, leaving the timer off as the form
        ' closes.
        m_tmrTWAINKeepAlive.Enabled = False

        oClsRegistry = New ClsRegistry("Software\Telratro\sceye5\Twain\AutoFeed")
        ' The flag defaults to "0" when absent, and only the exact string "1" closes the form. The
        ' flag is deleted first so it is not still set on the next read; a failed delete is
        ' ignored and the form closes anyway.
        strAbortGUI = oClsRegistry.GetStrValue("", "AbortGUI", "0", False)

        If strAbortGUI = "1" Then
            Try
                oClsRegistry.DeleteStrValue("", "AbortGUI", False)
            Catch ex As Exception

            End Try
            Me.Close()
            Exit Sub
        End If

        ' Each tick rewrites KeepAlive, so its seconds value keeps advancing for as long as the
        ' form runs.
        UpdateToken()

        m_tmrTWAINKeepAlive.Enabled = True

    End Sub

    Private Sub ClearToken()

        Dim oClsRegistry As ClsRegistry

        Try
            oClsRegistry = New ClsRegistry("Software\Telratro\sceye5\Twain\AutoFeed")
            ' Registry errors are swallowed, so clearing the token never interrupts the caller.
            oClsRegistry.DeleteStrValue("", "KeepAlive", False)
            oClsRegistry = Nothing
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateToken()

        Dim oClsRegistry As ClsRegistry
        Dim strTicks As String

        Try
            oClsRegistry = New ClsRegistry("Software\Telratro\sceye5\Twain\AutoFeed")
            ' Stores whole seconds as a string. The UTC tick count, less a fixed offset, is
            ' divided by 10,000,000 ticks per second, and CLng rounds to nearest with ties to
            ' even; e.g. a difference of 25,000,000 ticks gives 2.5 and is stored as "2". The Long
            ' becomes a String implicitly.
            strTicks = CLng(((Date.Now.ToUniversalTime.Ticks - 621355968000000000) / 10000000))
            oClsRegistry.WriteStrValue("", "KeepAlive", strTicks, False)
            oClsRegistry = Nothing
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ProcessCommandLineArgs()

        Dim strCurrentArg As String
        Dim strArgument As String

        ' Each argument is compared upper-cased, so /bw and /BW match, and unknown arguments are
        ' ignored. Switches of one group overwrite each other in order; e.g. "/BW /COLOR" leaves
        ' color mode 1. Each group also sets its matching ...Set flag to record that the group was
        ' given.
        If Not My.Application.CommandLineArgs Is Nothing Then

            If My.Application.CommandLineArgs.Count > 0 Then

                For Each strCurrentArg In My.Application.CommandLineArgs

                    If Not strCurrentArg Is Nothing Then

                        If strCurrentArg.Trim.Length > 0 Then

                            strArgument = strCurrentArg.ToUpper

                            Select Case strArgument

                                ' /TRANSFER takes no value; it only turns on the auto-feed GUI
                                ' flag.
                                Case "/TRANSFER"
                                    m_bAutoFeedGUI = True

                                Case "/BW"
                                    m_iAutoFeedColorMode = 3
                                    m_bAutoFeedColorModeSet = True

                                Case "/GREY"
                                    m_iAutoFeedColorMode = 2
                                    m_bAutoFeedColorModeSet = True

                                Case "/COLOR"
                                    m_iAutoFeedColorMode = 1
                                    m_bAutoFeedColorModeSet = True

                                Case "/100DPI"
                                    m_iAutoFeedDPI = 100
                                    m_bAutoFeedResolutionSet = True

                                Case "/200DPI"
                                    m_iAutoFeedDPI = 200
                                    m_bAutoFeedResolutionSet = True

                                Case "/300DPI"
                                    m_iAutoFeedDPI = 300
                                    m_bAutoFeedResolutionSet = True

                                Case "/400DPI"
                                    m_iAutoFeedDPI = 400
                                    m_bAutoFeedResolutionSet = True

                                Case "/LASERON"
                                    m_bAutoFeedLaserOn = True
                                    m_bAutoFeedLaserSet = True

                                Case "/LASEROFF"
                                    m_bAutoFeedLaserOn = False
                                    m_bAutoFeedLaserSet = True

                            End Select

                        End If

                    End If

                Next

            End If

        End If

    End Sub


#End Region

    ' ########################
    ' ### Top DocShortcuts ###
    ' ########################

#Region "Top DocShortcuts"

    Private Sub RTB_BarcodeTrennseiteEinfügen_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTButton_InsertBarcodeSeparatorPage.ToggleStateChanged

        ' The toggle state is mirrored into both the field and the BarCodePage registry value as
        ' "1" or "0".
        If RTButton_InsertBarcodeSeparatorPage.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            m_bAutoFeedInsertBarCodePage = True
            m_clsRegistry.WriteStrValue("", "BarCodePage", "1", False)
        Else
            m_bAutoFeedInsertBarCodePage = False
            m_clsRegistry.WriteStrValue("", "BarCodePage", "0", False)
        End If

    End Sub


#End Region

    ' #######################
    ' ### Export Routines ###
    ' #######################

#Region "Export Routines"


#Region "Export Region"

    Public Sub Export(strSourceFilename As String, strTargetFilename As String, Optional iExportType As Integer = 0)

        ' Type 0 moves the file as a TIFF, 1 encodes a PDF and 2 queues an OCR job; any other
        ' value does nothing. For types 1 and 2, a target ending in ".tif" (case-sensitive) has
        ' every ".tif" in it replaced; e.g. C:\out\scan.tif becomes C:\out\scan.pdf. A target
        ' ending in ".TIF" is passed on unchanged.
        Select Case iExportType

            Case 0
                'Export TIF-File
                ExportToTif(strSourceFilename, strTargetFilename)

            Case 1
                'Export PDF-File
                If strTargetFilename.EndsWith(".tif") Then
                    strTargetFilename = strTargetFilename.Replace(".tif", ".pdf")
                End If
                ExportToPDF(strSourceFilename, strTargetFilename)

            Case 2
                'Export PDF-File
                If strTargetFilename.EndsWith(".tif") Then
                    strTargetFilename = strTargetFilename.Replace(".tif", ".pdf")
                End If
                ExportToPDFWithOCR(strSourceFilename, strTargetFilename)

        End Select

    End Sub

    Public Sub ExportToTif(strSourceFilename As String, strTargetFilename As String)

        Dim bRetry As Boolean = False

        Dim strError As String = m_clsLanguage.GetText("SBE_SendToFileMoveError_Text", "")
        Dim strTitle As String = m_clsLanguage.GetText("SBE_SendToFileMoveErrorTitle_Text", "")


        Try

            ' The target is deleted first because File.Move throws when the destination exists.
            ' After the move, the page's thumbnail, stored under the source file name in the
            ' thumbs folder, is removed too.
            If File.Exists(strTargetFilename) Then
                File.Delete(strTargetFilename)
            End If

            If File.Exists(strSourceFilename) Then
                File.Move(strSourceFilename, strTargetFilename)
            End If

            If File.Exists(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True)) Then
                File.Delete(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True))
            End If

        Catch ex As Exception
            ' Any failure in the first attempt, such as a file still being locked, leads to one
            ' more try after 500 ms.
            bRetry = True
        End Try

        Try
            ' The retry repeats only the move and the thumbnail delete, not the target delete. An
            ' error here is shown to the user with the localized move-error text instead of being
            ' thrown.
            If bRetry Then

                Thread.Sleep(500)

                If File.Exists(strSourceFilename) Then
                    File.Move(strSourceFilename, strTargetFilename)
                End If

                If File.Exists(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True)) Then
                    File.Delete(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True))
                End If

            End If

        Catch ex As Exception
            MsgBox(strError & vbCrLf & ex.Message, MsgBoxStyle.Critical, strTitle)
        End Try

    End Sub

    Public Sub ExportToPDFWithOCR(strSourceFilename As String, strTargetFilename As String)

        ' Queues an OCR job rather than writing a PDF. A fresh GUID folder under the OCR temp
        ' folder gets a copy of the source as export.tif, text files holding the target's full
        ' path and bare name, and the split single pages.
        Dim strJobGuid As String = Me.GenerateGUID()

        If Not Directory.Exists(Me.m_strTempFolder_OCR & "\" & strJobGuid) Then
            Directory.CreateDirectory(Me.m_strTempFolder_OCR & "\" & strJobGuid)
        End If

        ' The .target file sits in the OCR root beside the job folder, not inside it, and holds
        ' the full target path.
        File.WriteAllText(Me.m_strTempFolder_OCR & "\" & strJobGuid & ".target", strTargetFilename)

        ' File.Copy without overwrite throws if export.tif exists; the new GUID folder keeps the
        ' name free. An exception here stops the method before the source is deleted.
        File.Copy(strSourceFilename, Me.m_strTempFolder_OCR & "\" & strJobGuid & "\export.tif")
        File.WriteAllText(Me.m_strTempFolder_OCR & "\" & strJobGuid & "\export_filenameonly.txt", GetFilenameOnly(strTargetFilename, False))
        File.WriteAllText(Me.m_strTempFolder_OCR & "\" & strJobGuid & "\export_filename.txt", strTargetFilename)

        ' This two-argument call binds to the Sub overload, which names pages page_001.tif and up
        ' inside the job folder.
        Me.SplitTiffFile(Me.m_strTempFolder_OCR & "\" & strJobGuid & "\export.tif", Me.m_strTempFolder_OCR & "\" & strJobGuid & "\")

        Try
            ' Source and thumbnail are deleted only after the job files are written. Delete
            ' failures are ignored, so a locked source may stay in the buffer.
            File.Delete(strSourceFilename)
        Catch ex As Exception

        End Try

        Try
            File.Delete(Me.m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True))
        Catch ex As Exception

        End Try

    End Sub

    Private Function SetOCRStartMarker() As Boolean

        Dim bReturn As Boolean = False
        Dim bMarkerCreated As Boolean = False
        Dim strFilename As String
        Dim i As Integer

        ' Writes a marker file named "finished" in the OCR root. A write that throws counts as one
        ' attempt and waits 500 ms, and after ten failed writes the method returns False. It
        ' returns True as soon as the marker exists, including one left by an earlier call.
        strFilename = "finished"

        i = 0
        While i < 10

            Try
                File.WriteAllText(Me.m_strTempFolder_OCR & "\" & strFilename, "finished.", System.Text.Encoding.ASCII)
            Catch ex As Exception
                i = i + 1
                Thread.Sleep(500)
            End Try

            If File.Exists(Me.m_strTempFolder_OCR & "\" & strFilename) Then
                bMarkerCreated = True
                Exit While
            End If

        End While

        If bMarkerCreated Then
            bReturn = True
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Splits strFilename into strTargetDir\page_NNN.tif, numbered from 1 with at least three
    ''' digits (page_001.tif … page_999.tif, then page_1000.tif). It works in two passes: count the
    ''' pages first, then rewind and write exactly that many.
    ''' </summary>
    Private Sub SplitTiffFile(strFilename As String, strTargetDir As String)

        Dim iReturn As Integer = -1
        Dim iImagesInTiff As Integer
        Dim oTiffFileTemp As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim oTiffFileNew As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim objMyInputFile As System.IO.Stream
        Dim i As Integer

        objMyInputFile = Nothing

        i = 0
        ' Same open retry as above: up to ten tries with growing waits, with i = 20 marking
        ' success.
        While i < 10
            Try
                objMyInputFile = New System.IO.FileStream(strFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                i = 20
            Catch ex As Exception
                i = i + 1
                Threading.Thread.Sleep(i * 20)
            End Try
        End While

        Dim iPages As Integer
        iPages = 0

        Dim itempcount As Integer = 0

        oTiffFileTemp = New Atalasoft.Imaging.Codec.Tiff.TiffFile
        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        ' Counting pass: reads index 0, 1, 2 … until Read throws any exception. If the file never
        ' opened, the first Read fails and the count stays 0.
        Do
            Try
                oTiffFileTemp.Read(objMyInputFile, itempcount)
                itempcount = itempcount + 1
                iPages = iPages + 1
            Catch ex As Exception
                Exit Do
            End Try
        Loop

        ' The stream is rewound so the writing pass starts from the beginning again.
        If Not objMyInputFile Is Nothing Then objMyInputFile.Seek(0, SeekOrigin.Begin)

        If i = 20 Then

            iImagesInTiff = 0

            Try

                ' The loop runs once per counted page, so it stops without needing an end-of-file
                ' exception. The CodecException catch still ends it early if a read fails.
                For iImage As Integer = 1 To iPages

                    oTiffFileTemp.Read(objMyInputFile, iImagesInTiff)

                    For Each oDirectory As TiffDirectory In oTiffFileTemp.Images

                        ' Copy the page over...
                        oTiffFileNew.Images.Add(oDirectory)

                        ' Save the page...
                        Dim strFilename2 As String

                        ' The name uses the loop's 1-based page number; e.g. iImage 4 gives
                        ' page_004.tif.
                        strFilename2 = "page_" & String.Format("{0:000}", iImage) & ".tif"
                        Dim objMyOutputFile As New System.IO.FileStream(strTargetDir & "\" & strFilename2, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, FileShare.ReadWrite)

                        Try

                            oTiffFileNew.Save(objMyOutputFile)

                            objMyOutputFile.Flush()
                            objMyOutputFile.Close()
                        Finally
                            ' Dispose in Finally releases the output file even when Save throws,
                            ' before the exception reaches the outer catch.
                            If objMyOutputFile IsNot Nothing Then objMyOutputFile.Dispose()
                        End Try

                        'Increase counters...
                        iImagesInTiff = iImagesInTiff + 1

                        oTiffFileNew = Nothing
                        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

                    Next oDirectory

                Next

            Catch Exp As Atalasoft.Imaging.Codec.CodecException
                ' what we've done here is allow the code to gracefully
                ' exit the while loop (while (true)) when we get a codec
                ' exception at the end of the file; usually this is Error #63
            Finally
                'Clean up...
                oTiffFileNew = Nothing
                If Not objMyInputFile Is Nothing Then objMyInputFile.Close()
                oTiffFileTemp = Nothing
            End Try

            If iImagesInTiff > 0 Then
                iReturn = 0
            Else
                iReturn = -1
            End If

        Else

            iReturn = -1

        End If

    End Sub

    ''' <summary>
    ''' Encodes the single source file into PdfFilename as JPEG-compressed pages at quality 80. The
    ''' source file and its thumbnail are removed only after Save completes, so a failed export
    ''' leaves them in place.
    ''' </summary>
    Public Sub ExportToPDF(strSourceFilename As String, PdfFilename As String)

        Dim bExportDone As Boolean
        Dim oPdfImageCollection As Atalasoft.Imaging.Codec.Pdf.PdfImageCollection
        Dim strError As String = m_clsLanguage.GetText("SBE_SendToFileMoveError_Text", "")
        Dim strTitle As String = m_clsLanguage.GetText("SBE_SendToFileMoveErrorTitle_Text", "")
        Dim strSingleFileName As String
        Dim iJPEGQuality As Integer

        'Get Paramters...
        strSingleFileName = strSourceFilename
        iJPEGQuality = 80

        'Create New Instance of PdfImageCollection...
        oPdfImageCollection = New Atalasoft.Imaging.Codec.Pdf.PdfImageCollection

        ' A missing source leaves the collection empty: no PDF is created and nothing is deleted.
        If File.Exists(strSingleFileName) Then
            'Add Singlepage to the list of PDF-Files/Images to put into the PDF-Document...
            oPdfImageCollection.Add(New PdfImage(strSingleFileName, -1, PdfCompressionType.Jpeg))
        End If

        bExportDone = False

        ' FileMode.Create truncates an existing PDF before encoding starts, so a failed Save
        ' leaves an empty or partial file at the target while the source survives.
        If oPdfImageCollection.Count > 0 Then

            'First create (or overwrite) the specified PDF-File...
            Dim objFile As New System.IO.FileStream(PdfFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim myProgressHandler As ProgressEventHandler

            'Add a Handler for a progress changed event...
            myProgressHandler = AddressOf PDFProgressEvent

            'Then create a new instance of the PDF-Encoder/Writer...
            Dim oPdfEncoder As New Atalasoft.Imaging.Codec.Pdf.PdfEncoder

            Try

                'Set PDF properties...
                'Eigenschaften des PDF Kodierers festlegen...
                oPdfEncoder.JpegQuality = iJPEGQuality
                'Setting the metadata for the PDF document - this is optional...
                oPdfEncoder.Metadata = New PdfMetadata("sceye PDF-File", "Telratro Software AG", "document", "", "", "sceye 5.3", Date.Now, Date.Now)
                'Setting page size handling...
                oPdfEncoder.SizeMode = PdfPageSizeMode.FitToPage
                ' Every page gets this fixed size, and FitToPage scales each image into it.
                oPdfEncoder.PageSize = New Size(595, 842)

                'Now save the Image-Collection to the Given file...
                oPdfEncoder.Save(objFile, oPdfImageCollection, myProgressHandler)

                bExportDone = True

            Catch ex As Exception

                ' The error is reported with the localized move-error text and swallowed;
                ' bExportDone stays False, which keeps the source.
                MsgBox(strError & vbCrLf & ex.Message, MsgBoxStyle.Critical, strTitle)

            Finally

                'Clean up...
                objFile.Flush()
                ' Flush and Close run whether or not Save succeeded, releasing the PDF file.
                objFile.Close()
                objFile = Nothing
                oPdfEncoder = Nothing

            End Try

        End If

        If bExportDone Then

            If File.Exists(strSourceFilename) Then
                File.Delete(strSourceFilename)
            End If

            If File.Exists(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True)) Then
                File.Delete(m_strTempFolder_Thumbs & GetFilenameOnly(strSourceFilename, True))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Passed to Save as the progress callback; progress reports are ignored.
    ''' </summary>
    Private Sub PDFProgressEvent(ByVal sender As Object, ByVal e As ProgressEventArgs)
    End Sub


#End Region

#End Region


#Region "Thumbview"


    Private Sub CtxMenu_MergePages_Click(sender As Object, e As System.EventArgs) Handles CtxMenu_MergePages.Click
        UserAction_MergePages()
    End Sub

    Private Sub CtxMenu_SplitPages_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtxMenu_SplitPages.Click
        DoSplitPages()
    End Sub

    Private Sub UserAction_MergePages()

        Dim strError As String = m_clsLanguage.GetText("SBE_MergePage_Text", "")
        Dim strTitle As String = m_clsLanguage.GetText("SBE_MergePageTitle_Text", "")

        ' Merging needs at least two selected thumbnails; otherwise a localized hint is shown and
        ' nothing changes.
        If FileThumb.SelectedItems.Count < 2 Then
            MsgBox(strError, MsgBoxStyle.OkOnly, strTitle)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        DoMerge()
        Me.Cursor = Cursors.Default

    End Sub

    Private Function SelectedPageIsMultipageTIFF() As Boolean

        Dim bReturn As Boolean = False
        Dim strFilename As String

        If FileThumb.SelectedItems.Count = 1 Then

            ' The Tag holds the thumbnail path, and removing the \thumbs\ segment gives the
            ' buffered file; e.g. C:\buf\thumbs\scan.tif becomes C:\buf\scan.tif. Zero or several
            ' selected items give False.
            strFilename = FileThumb.SelectedItems(0).Tag.ToString.Replace("\thumbs\", "\")

            If IsMultipageTIFF(strFilename) Then
                bReturn = True
            End If

        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Counts pages by reading index 0, 1, 2 … until a CodecException, and returns True only for
    ''' more than one page. A file with one page, or one that cannot be opened within ten retries,
    ''' gives False. Other exceptions from Read propagate after the stream is closed.
    ''' </summary>
    Private Function IsMultipageTIFF(ByVal strFilename As String) As Boolean

        Dim iImagesInTiff As Integer
        Dim oTiffFileTemp As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim objMyInputFile As System.IO.Stream = Nothing
        Dim bReturn As Boolean = False
        Dim i As Integer

        oTiffFileTemp = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        ' try to open the tiff file for reading
        objMyInputFile = Nothing
        i = 0
        While i < 10
            Try
                objMyInputFile = New System.IO.FileStream(strFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                i = 20
            Catch ex As Exception
                i = i + 1
                Threading.Thread.Sleep(i * 20)
            End Try
        End While

        If i = 20 Then
            iImagesInTiff = 0
            Try
                While (True)
                    oTiffFileTemp.Read(objMyInputFile, iImagesInTiff)
                    For Each oDirectory As TiffDirectory In oTiffFileTemp.Images
                        iImagesInTiff = iImagesInTiff + 1
                    Next oDirectory
                End While
            Catch Exp As Atalasoft.Imaging.Codec.CodecException
                ' what we've done here is allow the code to gracefully
                ' exit the while loop (while (true)) when we get a codec
                ' exception at the end of the file; usually this is Error #63
            Finally
                If Not objMyInputFile Is Nothing Then objMyInputFile.Close()
                oTiffFileTemp = Nothing
            End Try

            If iImagesInTiff > 1 Then
                bReturn = True
            End If

        End If

        Return bReturn

    End Function


    Private Sub DoSplitPages()

        Dim strSplitFilename As String
        Dim strTempFilename As String

        Dim oColNewFilenames As Collection

        Dim oFrmProgress As frmProgress
        Dim iNextPos As Integer
        Dim strFilename As String

        ContextMenuStrip1.Close()

        Refresh()

        Me.Cursor = Cursors.WaitCursor

        ' Only the first selected item is split, and at least one item must be selected. The
        ' source path is the thumbnail path with the \thumbs\ segment dropped.
        strTempFilename = FileThumb.SelectedItems(0).Tag.ToString
        strSplitFilename = strTempFilename.Replace("\thumbs\", "\")
        oColNewFilenames = New Collection


        ' On success, the original and its thumbnail are deleted and a thumbnail is built for each
        ' new page file, with a progress form placed over the thumbnail list. The list is
        ' refreshed afterwards whether or not the split worked.
        If SplitTiffFile2(strSplitFilename, oColNewFilenames) Then

            'Existing file will be deleted...
            File.Delete(strSplitFilename)

            'Remove the thumbnail of the original file from the thumbnail-list,
            'because we remove it anyway...
            File.Delete(strTempFilename)

            'Create the thumbnails of the new created files...
            oFrmProgress = New frmProgress()
            SetProgressPosition(oFrmProgress)

            oFrmProgress.Text = m_clsLanguage.GetText("SBE_SplitPagesProgressTitle_Text", "")

            ' The bar runs from 1 to the page count, and the loop raises the counter before
            ' setting Value, so the first page shows 1 and the last fills the bar.
            oFrmProgress.ProgressBar1.Minimum = 1
            oFrmProgress.ProgressBar1.Maximum = oColNewFilenames.Count

            oFrmProgress.Show(Me)

            iNextPos = 0

            For Each strFilename In oColNewFilenames
                GenerateThumbnail(strFilename)
                iNextPos = iNextPos + 1
                oFrmProgress.ProgressBar1.Value = iNextPos
                oFrmProgress.Refresh()
            Next

            oFrmProgress.Hide()
            oFrmProgress.Close()
            oFrmProgress.Dispose()
            oFrmProgress = Nothing

        End If

        DoRefresh1(True, True)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Splits strFilename into files named from a base name plus _001.tif, _002.tif …, appending
    ''' each path to the caller's collection. Returns True when the collection is non-empty after
    ''' the run. The collection is appended to, not cleared, so entries the caller already had also
    ''' count toward the result.
    ''' </summary>
    Private Function SplitTiffFile2(strFilename As String, ByRef aNewFilenamesCollection As Collection) As Boolean

        Dim bReturn As Boolean = False
        Dim iReturn As Integer
        Dim iImagesInTiff As Integer
        Dim oTiffFileTemp As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim oTiffFileNew As Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim objMyInputFile As System.IO.Stream
        Dim objMyOutputFile As System.IO.Stream
        Dim strTiffFilename As String
        Dim i As Integer

        strTiffFilename = strFilename

        If strTiffFilename.Contains("[") And strTiffFilename.Contains("]") Then
            Dim idx1 As Integer
            Dim idx2 As Integer
            idx1 = strTiffFilename.LastIndexOf("[")
            idx2 = strTiffFilename.LastIndexOf("]")
            ' The cut is made only when "[" comes before the last "]" and sits past index 1, so a
            ' leading bracket leaves the name whole. It is not made when its first page name is
            ' taken, e.g. by the pages of "doc [3].tif" split before, so those stay.
            If idx1 < idx2 And idx1 > 1 AndAlso Not File.Exists(strTiffFilename.Substring(0, idx1 - 1) & "_001.tif") Then
                ' Substring stops one character before "[", so "C:\buf\doc [3].tif" yields the
                ' base "C:\buf\doc" and pages such as "C:\buf\doc_001.tif". A name without
                ' brackets keeps its extension, giving e.g. "C:\buf\scan.tif_001.tif".
                strTiffFilename = strTiffFilename.Substring(0, idx1 - 1)
            End If
        End If

        oTiffFileTemp = New Atalasoft.Imaging.Codec.Tiff.TiffFile
        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

        objMyInputFile = Nothing
        objMyOutputFile = Nothing

        i = 0
        While i < 10
            Try
                objMyInputFile = New System.IO.FileStream(strFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                i = 20
            Catch ex As Exception
                i = i + 1
                Threading.Thread.Sleep(i * 20)
            End Try
        End While

        If i = 20 Then

            iImagesInTiff = 0
            Dim iPages As Integer = 0

            Try

                ' The first pass reads index 0, 1, 2 … and ends on any exception, leaving the
                ' stream advanced; the Seek below rewinds it for the writing pass.
                While (True)

                    oTiffFileTemp.Read(objMyInputFile, iImagesInTiff)
                    For Each oDirectory As TiffDirectory In oTiffFileTemp.Images
                        iPages = iPages + 1
                        iImagesInTiff = iImagesInTiff + 1
                    Next oDirectory

                End While

            Catch ex As Exception
                'nothing to do...
            End Try

            iImagesInTiff = 0
            objMyInputFile.Seek(0, SeekOrigin.Begin)

            Try

                While (True)

                    oTiffFileTemp.Read(objMyInputFile, iImagesInTiff)

                    For Each oDirectory As TiffDirectory In oTiffFileTemp.Images

                        ' Copy the page over...
                        oTiffFileNew.Images.Add(oDirectory)

                        ' Generate the filename for the new page...
                        Dim strFilenameTemp As String = strTiffFilename & String.Format("_{0:000}", iImagesInTiff + 1) & ".tif"

                        ' Delete the file if it already exists
                        If File.Exists(strFilenameTemp) Then
                            ' Pages are named by the 1-based running index; e.g. the third page of
                            ' base C:\buf\doc becomes C:\buf\doc_003.tif, and an existing file
                            ' with that name is replaced.
                            File.Delete(strFilenameTemp)
                        End If

                        ' Save the page with an index...
                        objMyOutputFile = New System.IO.FileStream(strFilenameTemp, System.IO.FileMode.Create)
                        ' The path is added to the collection only after Save succeeds, so a page
                        ' that fails to save is not listed.
                        oTiffFileNew.Save(objMyOutputFile)

                        ' Add the file to the collection with new files
                        aNewFilenamesCollection.Add(strFilenameTemp)

                        objMyOutputFile.Close()
                        objMyOutputFile.Dispose()

                        'Increase counters...
                        iImagesInTiff = iImagesInTiff + 1

                        oTiffFileNew = Nothing
                        oTiffFileNew = New Atalasoft.Imaging.Codec.Tiff.TiffFile

                    Next oDirectory

                End While

            Catch Exp As Atalasoft.Imaging.Codec.CodecException
                ' what we've done here is allow the code to gracefully
                ' exit the while loop (while (true)) when we get a codec
                ' exception at the end of the file; usually this is Error #63
            Finally
                'Clean up...
                oTiffFileNew = Nothing
                If Not objMyInputFile Is Nothing Then objMyInputFile.Close()
                If Not objMyOutputFile Is Nothing Then objMyOutputFile.Close()
                oTiffFileTemp = Nothing
            End Try

        End If

        If aNewFilenamesCollection.Count > 0 Then
            bReturn = True
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Builds a JPEG thumbnail at quality 30, fitted into 320 × 320. It is stored in the thumbs
    ''' folder under the source's file name, the same name the export routines use to delete it. The
    ''' source image is released by Using and the thumbnail in Finally.
    ''' </summary>
    Private Sub GenerateThumbnail(strFilename As String)

        Using oTempImage As New AtalaImage(strFilename)

            Dim oThumbCreator As New Atalasoft.Imaging.ImageProcessing.Thumbnail(New Size(320, 320))
            Dim oThumbnail As Atalasoft.Imaging.AtalaImage
            Dim strThumbname As String

            oThumbnail = oThumbCreator.Create(oTempImage)

            Try

                strThumbname = m_strTempFolder_Thumbs & GetFilenameOnly(strFilename, True)

                If File.Exists(strThumbname) Then
                    File.Delete(strThumbname)
                End If

                oThumbnail.Save(strThumbname, New JpegEncoder(30), Nothing)

            Finally
                If Not oThumbnail Is Nothing Then oThumbnail.Dispose()
            End Try

        End Using

    End Sub


    Private Sub CtxMenu_CloseBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtxMenu_CloseBuffer.Click
        DoFinishBuffer()
    End Sub


#End Region


    Private Sub SetProgressPosition(ByRef aFrmProgressbar As frmProgress)

        ' A manual start position lets the Location computed below take effect when the form is
        ' shown.
        aFrmProgressbar.StartPosition = Windows.Forms.FormStartPosition.Manual
        aFrmProgressbar.ShowInTaskbar = False

        Try

            Dim iTop As Integer
            Dim iLeft As Integer

            iTop = Me.Top + Me.TableLayoutPanel1.Top + Me.FileThumb.Top
            iLeft = Me.Left + Me.TableLayoutPanel1.Left + Me.FileThumb.Left

            ' Centres the progress form over the thumbnail list by adding the list's offsets to
            ' the form's position. E.g. form Left 100, panel Left 0, list Left 10 and list width
            ' 800 with a 400-wide progress form gives Left 110 + 200 = 310. The division yields a
            ' Double that is rounded to an Integer, and any error leaves Location unchanged.
            aFrmProgressbar.Location = New System.Drawing.Point(iLeft + ((Me.FileThumb.Width - aFrmProgressbar.Width) / 2), iTop + ((Me.FileThumb.Height - aFrmProgressbar.Height) / 2))

        Catch ex As Exception

        End Try

    End Sub

End Class
