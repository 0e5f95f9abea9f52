Imports System.Threading

Public Class clsOCR


#Region "DLL's"

    ' Initialize OCR 
    <System.Runtime.InteropServices.DllImport("sc_ocr.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi)> _
    Public Shared Function Init(ByVal strPDFPath As String, ByVal strLanguage As String, ByVal iAutoRotation As Short) As Short
    End Function

    ' Add images to be OCR'd. Tiff's will be split into individual pages
    <System.Runtime.InteropServices.DllImport("sc_ocr.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi)> _
    Public Shared Function AddPage(ByVal strPagePath As String, ByVal iResolution As Short, ByVal iColormode As Short) As Short
    End Function

    ' Run OCR Process
    <System.Runtime.InteropServices.DllImport("sc_ocr.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi)> _
    Public Shared Function Commit() As Short
    End Function

#End Region



#Region "Events"
    ''' <summary>
    ''' Raised by AddPages before each existing page is added, with the zero-based page index and
    ''' the full list count. Skipped entries still count in the maximum, so three names with one
    ''' missing file give (0,3) and (1,3) only.
    ''' </summary>
    Public Event Progress(ByVal iCurrent As Integer, ByVal iMax As Integer)
    ''' <summary>
    ''' A handler receives a two-letter code and an empty string by reference and may set a display
    ''' name; Nothing or blank makes GetLangList use its built-in English name.
    ''' </summary>
    Public Event GetTranslation(ByVal strToken As String, ByRef strTranslation As String)

#End Region



#Region "Declarations"
    ''' <summary>
    ''' Target path for the finished PDF, set by CreateEmptyPDF and written by CommitPDF.
    ''' </summary>
    Private m_strFilename As String
    ''' <summary>
    ''' Engine output path, always the temp folder plus "\Ready.pdf" once CreateEmptyPDF has run.
    ''' </summary>
    Private m_strTempFilename As String
    ''' <summary>
    ''' Per-instance folder created in the constructor; split TIFF pages and converted JPEG/PNG
    ''' images are written here.
    ''' </summary>
    Private m_strTempFolder As String
    Private m_strLanguage As String
    ''' <summary>
    ''' Both encoders are reused for every page; JPEG uses quality 70.
    ''' </summary>
    Private pCodec As New Atalasoft.Imaging.Codec.PngEncoder()
    Private jCodec As New Atalasoft.Imaging.Codec.JpegEncoder(70)
#End Region

#Region "Private methods"

    ''' <summary>
    ''' After sorting, the codes come out as DE, EN, ES, FR, IT, NL, PL, RU, TR; this list decides
    ''' which languages CreateEmptyPDF accepts and which ones GetLangList offers.
    ''' </summary>
    Private Function GetInternalLangTokens() As List(Of String)
        Dim lst As New List(Of String)
        lst.Add("NL")
        lst.Add("EN")
        lst.Add("FR")
        lst.Add("DE")
        lst.Add("IT")
        lst.Add("PL")
        lst.Add("RU")
        lst.Add("ES")
        lst.Add("TR")
        lst.Sort()

        GetInternalLangTokens = lst

    End Function


    ''' <summary>
    ''' Parses an item made by GetLangList back to its code: "FR - French" gives "FR", while "FR"
    ''' alone (no hyphen) or any string of two characters or fewer gives "".
    ''' </summary>
    Public Function GetISOCodeFromLanguageItem(ByVal strItem As String) As String
        Dim retVal As String = ""
        If strItem.Contains("-") And strItem.Trim.Length > 2 Then
            retVal = strItem.Substring(0, 2)
        End If
        GetISOCodeFromLanguageItem = retVal
    End Function

    ''' <summary>
    ''' Produces one "CODE - Name" entry per internal token in sorted order, e.g. "DE - German" when
    ''' no handler supplies a name.
    ''' </summary>
    Public Function GetLangList() As List(Of String)
        Dim lst As New List(Of String)
        Dim strLanguage As String
        Dim strTemp As String
        Dim bSkip As Boolean
        Dim lstInt As List(Of String)

        lstInt = GetInternalLangTokens()

        For Each item As String In lstInt
            ' Reset before each event so a name set for the previous token cannot carry over to
            ' this one.
            strTemp = ""
            RaiseEvent GetTranslation(item, strTemp)

            ' Interecept hard coded languages
            bSkip = False
            If strTemp Is Nothing Then
                bSkip = True
            Else
                If strTemp.Trim.Length = 0 Then bSkip = True
            End If

            ' Every internal token has a case below, so a fallback name is always found for them.
            If bSkip Then
                Select Case item
                    Case "BG"
                        strTemp = "Bulgarian"
                    Case "HR"
                        strTemp = "Croatian"
                    Case "CZ"
                        strTemp = "Czech"
                    Case "DK"
                        strTemp = "Danish"
                    Case "NL"
                        strTemp = "Dutch"
                    Case "EN"
                        strTemp = "English"
                    Case "EE"
                        strTemp = "Estonian"
                    Case "FI"
                        strTemp = "Finish"
                    Case "FR"
                        strTemp = "French"
                    Case "DE"
                        strTemp = "German"
                    Case "HU"
                        strTemp = "Hungarian"
                    Case "IT"
                        strTemp = "Italian"
                    Case "LV"
                        strTemp = "Latvian"
                    Case "LT"
                        strTemp = "Lithuanian"
                    Case "PL"
                        strTemp = "Polish"
                    Case "PT"
                        strTemp = "Portuguese"
                    Case "RO"
                        strTemp = "Romanian"
                    Case "RU"
                        strTemp = "Russian"
                    Case "RS"
                        strTemp = "Serbian"
                    Case "SI"
                        strTemp = "Slovenian"
                    Case "ES"
                        strTemp = "Spanish"
                    Case "SE"
                        strTemp = "Swedish"
                    Case "TR"
                        strTemp = "Turkish"
                    Case "UA"
                        strTemp = "Ukrainian"
                    Case "NO"
                        strTemp = "Norwegian"

                End Select

            End If

            ' A name supplied by the handler is used exactly as given, without trimming.
            strLanguage = item & " - " & strTemp
            lst.Add(strLanguage)
        Next


        GetLangList = lst

    End Function

    ''' <summary>
    ''' Finds the last backslash and last dot by scanning from the end; each loop leaves its index
    ''' at -1 if the character is absent. For "C:\tmp\page_001.tif", i = 6 and j = 15, so without
    ''' extension Substring(7, 8) gives "page_001".
    ''' </summary>
    Private Function GetFilenameOnly(ByVal strFilename As String, Optional bWithExtension As Boolean = True) As String
        Dim i As Integer
        Dim j As Integer

        For i = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(i, 1) = "\" Then Exit For
        Next

        For j = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(j, 1) = "." Then Exit For
        Next
        ' A dot before the last backslash (or none at all) means there is no extension, so the
        ' whole name after the folder is kept.
        If j <= i Then j = strFilename.Length
        If bWithExtension Then
            GetFilenameOnly = strFilename.Substring(i + 1)
        Else
            GetFilenameOnly = strFilename.Substring(i + 1, (j - i) - 1)
        End If

    End Function

    ''' <summary>
    ''' Returns the text before the last backslash, e.g. "C:\tmp\a.tif" gives "C:\tmp".
    ''' </summary>
    Private Function GetFolderOnly(ByVal strfilename As String) As String
        Dim i As Integer
        Dim strTemp As String = ""

        i = strfilename.LastIndexOf("\")
        strTemp = strfilename.Substring(0, i)

        GetFolderOnly = strTemp

    End Function
    ''' <summary>
    ''' Returns a new GUID in its default hyphenated text form, used to make the temp folder name
    ''' unique.
    ''' </summary>
    Private Function GenerateGUID() As String
        Dim strGUID As String = ""
        Dim objGuid As Guid

        objGuid = Guid.NewGuid

        strGUID = objGuid.ToString
        objGuid = Nothing

        GenerateGUID = strGUID
    End Function


#End Region


#Region "Public methods"

    Public Sub New()
        m_strFilename = ""
        m_strTempFilename = ""
        Dim strGuid As String = GenerateGUID()
        ' A folder per instance keeps separate instances from overwriting each other's Ready.pdf
        ' and page files.
        m_strTempFolder = My.Computer.FileSystem.SpecialDirectories.Temp & "\SceyeOCR_" & strGuid

        If Not IO.Directory.Exists(m_strTempFolder) Then
            IO.Directory.CreateDirectory(m_strTempFolder)
        End If
    End Sub

    ''' <summary>
    ''' Must run before pages are added, since it starts the engine. The code check is
    ''' case-insensitive: "fr" is kept and passed as "fr", while "xx" falls back to "en". Init's
    ''' return value is not read, so this always returns True.
    ''' </summary>
    Public Function CreateEmptyPDF(ByVal strFilename As String, ByVal strLanguage As String) As Boolean
        Dim bSuccess As Boolean = False
        Dim lstLanguage As List(Of String)

        lstLanguage = GetInternalLangTokens()

        If Not lstLanguage.Contains(strLanguage.ToUpper) Then
            m_strLanguage = "en"
        Else
            m_strLanguage = strLanguage
        End If

        m_strFilename = strFilename
        m_strTempFilename = m_strTempFolder & "\Ready.pdf"

        ' Removing a stale Ready.pdf keeps CommitPDF's existence check from picking up a previous
        ' run's output.
        If IO.File.Exists(m_strTempFilename) Then
            IO.File.Delete(m_strTempFilename)
        End If

        ' Passes 1 for the auto-rotation parameter.
        Init(m_strTempFilename, m_strLanguage.ToLower, 1)
        bSuccess = True

        CreateEmptyPDF = bSuccess
    End Function

    ''' <summary>
    ''' Returns False when splitting produced no page files, such as when the TIFF could not be
    ''' opened or had no readable pages.
    ''' </summary>
    Public Function AddPagesTIFF(ByVal strTIFFFilename As String) As Boolean
        Dim retval As Boolean = False
        Dim lst As New List(Of String)

        SplitTiffFile(strTIFFFilename, m_strTempFolder, lst)
        If lst.Count > 0 Then
            retval = AddPages(lst)
        End If

        AddPagesTIFF = retval
    End Function

    ''' <summary>
    ''' Page file paths are returned only through lstFilenames.
    ''' </summary>
    Private Sub SplitTiffFile(strFilename As String, strTargetDir As String, ByRef lstFilenames As List(Of String))

        Dim iCount As Integer = -1
        Dim iMaxPages As Integer

        Dim TiffFileA As New Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim TiffFileB As New Atalasoft.Imaging.Codec.Tiff.TiffFile
        Dim inStream As IO.Stream = Nothing
        Dim iIterations As Integer
        Dim iCurrent As Integer
        Dim iTry As Integer = 0

        ' Open filestream
        While iTry < 10
            ' Up to ten attempts with waits of 20, 40, ... 200 ms (1.1 s in total); success sets
            ' iTry to 20, outside the loop range, which later decides whether pages are written.
            Try
                inStream = New IO.FileStream(strFilename, IO.FileMode.Open, IO.FileAccess.Read)
                iTry = 20
            Catch
                iTry += 1
                Thread.Sleep(iTry * 20)
            End Try
        End While

        ' Get number of directories
        iIterations = 0

        iCurrent = 0
        Try

            ' Counts directories by reading index 0, 1, 2, ... until Read throws; a three-page
            ' TIFF succeeds for 0 to 2 and fails at 3, leaving iIterations at 3.
            While True
                TiffFileA.Read(inStream, iCurrent)
                iCurrent += 1
                iIterations += 1
            End While
        Catch ex As Exception

        End Try

        If Not inStream Is Nothing Then
            ' Counting moved the stream position, so it is rewound before the pages are read
            ' again.
            inStream.Seek(0, IO.SeekOrigin.Begin)
        End If

        ' Write individual tiff files
        If iTry = 20 Then
            iCurrent = 0
            ' A CodecException stops the loop; pages written before it stay in lstFilenames.
            Try

                '---initialize the reader---'

                For iMaxPages = 1 To iIterations

                    TiffFileA.Read(inStream, iCurrent)
                    Dim Dir As Atalasoft.Imaging.Codec.Tiff.TiffDirectory
                    For Each Dir In TiffFileA.Images
                        ' Each image goes into a fresh single-image TiffFile, saved as
                        ' page_001.tif, page_002.tif and so on in the target folder.
                        TiffFileB.Images.Add(Dir)

                        Dim strFieldName = "page_" & String.Format("{0:000}", iMaxPages) & ".tif"
                        Using f As New IO.FileStream(strTargetDir & "\" & strFieldName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                            TiffFileB.Save(f)
                            f.Flush()
                            f.Close()
                        End Using
                        lstFilenames.Add(strTargetDir & "\" & strFieldName)
                        iCurrent += 1
                        TiffFileB = Nothing
                        ' Recreated after each save so the next file holds only the next page.
                        TiffFileB = New Atalasoft.Imaging.Codec.Tiff.TiffFile
                    Next
                Next
            Catch exE As Atalasoft.Imaging.Codec.CodecException
                '---done!---'
            Finally
                ' disposes the reading file stream and tiff file
                TiffFileB = Nothing
                If Not inStream Is Nothing Then
                    inStream.Close()
                End If
                TiffFileA = Nothing
            End Try

            If iCurrent > 0 Then
                iCount = 0
            Else
                iCount = -1
            End If

        Else
            iCount = -1
        End If


    End Sub

    ''' <summary>
    ''' Nothing, blank or missing file names are skipped without affecting the result. Returns False
    ''' if any existing page fails in AddPageToPDF, and True for an empty list.
    ''' </summary>
    Public Function AddPages(ByVal lstFilenames As List(Of String)) As Boolean
        Dim retVal As Boolean = False
        Dim bSuccess As Boolean = True
        Dim iCurrent As Integer = 0
        Dim iMax As Integer = lstFilenames.Count

        For Each strfilename As String In lstFilenames
            If Not strfilename Is Nothing Then
                If strfilename.Trim.Length > 0 Then
                    If IO.File.Exists(strfilename) Then
                        RaiseEvent Progress(iCurrent, iMax)
                        iCurrent += 1
                        If Not AddPageToPDF(strfilename) Then
                            bSuccess = False
                        End If
                    End If
                End If
            End If
        Next

        If Not bSuccess Then
            retVal = False
        Else
            retVal = True
        End If

        AddPages = retVal
    End Function


    ''' <summary>
    ''' Returns False only when the file does not exist; the engine's AddPage return value in
    ''' iSuccess does not change the result.
    ''' </summary>
    Public Function AddPageToPDF(ByVal strTifFilename As String) As Boolean
        Dim bSuccess As Boolean = False

        If IO.File.Exists(strTifFilename) Then
            'convert single page tif into jpg or png
            Using img As New Atalasoft.Imaging.AtalaImage(strTifFilename)
                ' The converted image keeps the source name without its extension, so page_001.tif
                ' becomes page_001.jpg or page_001.png in the temp folder.
                Dim strImage As String = m_strTempFolder & "\" & GetFilenameOnly(strTifFilename, False)

                ' Colour and gray become JPEG at quality 70, other depths after a change to 24-bit
                ' colour. Bitonal becomes PNG, which is lossless.
                If img.ColorDepth = 24 Then
                    strImage &= ".jpg"
                    img.Save(strImage, jCodec, Nothing)
                ElseIf img.ColorDepth = 8 Then
                    strImage &= ".jpg"
                    img.Save(strImage, jCodec, Nothing)
                ElseIf img.ColorDepth = 1 Then
                    strImage &= ".png"
                    img.Save(strImage, pCodec, Nothing)
                Else
                    strImage &= ".jpg"
                    ' Covers depths other than 1, 8 and 24, such as 4 or 32 bits, which are
                    ' converted to 24-bit BGR before JPEG encoding.
                    Using img24 As Atalasoft.Imaging.AtalaImage = img.GetChangedPixelFormat(Atalasoft.Imaging.PixelFormat.Pixel24bppBgr)
                        img24.Save(strImage, jCodec, Nothing)
                    End Using
                End If


                Dim iResolution As Integer
                Dim iColorMode As Short
                Dim iSuccess As Integer
                Dim iRes As Double

                iResolution = 300 ' ocr's are known 100,200,300,400
                iRes = img.Resolution.X
                ' The ranges are open, so an X resolution within one dpi of 100, 200, 300 or 400
                ' snaps to it; 96 dpi or exactly 101 falls back to 300.
                If iRes > 99 And iRes < 101 Then
                    iResolution = 100
                End If
                If iRes > 199 And iRes < 201 Then
                    iResolution = 200
                End If
                If iRes > 299 And iRes < 301 Then
                    iResolution = 300
                End If
                If iRes > 399 And iRes < 401 Then
                    iResolution = 400
                End If

                ' Mode 1 covers colour and every converted depth, 2 is 8-bit gray and 3 is
                ' bitonal, matching the image formats chosen above.
                iColorMode = 1
                If img.ColorDepth = 1 Then iColorMode = 3 'bitonal
                If img.ColorDepth = 8 Then iColorMode = 2 'gray

                iSuccess = AddPage(strImage, iResolution, iColorMode)
                bSuccess = True
            End Using
        End If


        AddPageToPDF = bSuccess
    End Function

    ''' <summary>
    ''' The engine writes into the temp folder, and the result is then copied over the target. A
    ''' failed copy returns False; otherwise success is judged by the target file existing.
    ''' </summary>
    Public Function CommitPDF() As Boolean
        Dim bSuccess As Boolean = False

        ' Commit's return value is not read; the outcome is judged from the files that exist
        ' afterwards.
        Commit()

        ' If the engine wrote no Ready.pdf, the target is left untouched and False is returned.
        If IO.File.Exists(m_strTempFilename) Then
            Try
                ' Overwrite is enabled, so an existing file at the target path is replaced.
                IO.File.Copy(m_strTempFilename, m_strFilename, True)
            Catch ex As Exception
                Return False
            End Try

            If IO.File.Exists(m_strFilename) Then
                bSuccess = True
            End If
        End If
        CommitPDF = bSuccess


    End Function


#End Region

End Class
