' Finds, deletes and renames the image files that a scan writes from one base filename, and keeps
' a list of source and target filename pairs. Two private builders derive the candidate names. One
' gives numbered names such as img_3.tif for pages 0 to 29. The other gives book-mode names ending
' in _left or _right for pages 0 and 1. Each is tried with the original extension and then tif,
' jpg and tiff. ClearSnapshotFiles deletes these variants, GetMultiDetectFile returns the first
' one present, and MoveJPGFileToTIFFileIfInBWMode renames a file to .tif when the colour mode is
' 3. Paths are split at the last backslash and the last dot, so a base filename needs both.
Option Strict Off
Option Explicit On


''' <summary>
''' Holds one source and target filename pair as an entry of the handler's list.
''' </summary>
Public Class MultiDetectItem
    Public strSourceFilename As String
    Public strTargetFilename As String
End Class

Public Class clsMultiDetectHandler
    ''' <summary>
    ''' Created empty in New and grown only by AddItem, though callers can also edit it directly
    ''' because it is public.
    ''' </summary>
    Public m_lstMultiDetectItems As System.Collections.Generic.List(Of MultiDetectItem)

    Public Sub ClearList()
        m_lstMultiDetectItems.Clear()
    End Sub

    Public Sub New()
        m_lstMultiDetectItems = New System.Collections.Generic.List(Of MultiDetectItem)
    End Sub

    ''' <summary>
    ''' Appends a new entry. Duplicate pairs and empty names are stored as given.
    ''' </summary>
    Public Sub AddItem(ByVal strSourceFilename As String, ByVal strTargetFilename As String)

        Dim aMultiDetectItem As New MultiDetectItem

        aMultiDetectItem.strSourceFilename = strSourceFilename
        aMultiDetectItem.strTargetFilename = strTargetFilename
        m_lstMultiDetectItems.Add(aMultiDetectItem)

    End Sub

    ''' <summary>
    ''' Copies the entry at iIndex into aItem. When iIndex is Count or more, aItem keeps the value
    ''' the caller passed in, so a preset value shows that there was no entry.
    ''' </summary>
    Public Sub GetItem(ByVal iIndex As Integer, ByRef aItem As MultiDetectItem)

        If (iIndex < m_lstMultiDetectItems.Count) Then
            aItem = m_lstMultiDetectItems.Item(iIndex)
        End If

    End Sub

    ''' <summary>
    ''' Returns the path the file has afterwards. The input comes back unchanged unless the file
    ''' exists and iColormode is 3; then it becomes base\name.tif. For example, C:\scan\img.jpg
    ''' becomes C:\scan\img.tif, and the .jpg no longer exists because it was moved, not copied.
    ''' </summary>
    Public Function MoveJPGFileToTIFFileIfInBWMode(ByVal strInputFilename As String, ByVal iColormode As Integer) As String
        Dim strOutputFilename As String

        strOutputFilename = strInputFilename

        If (System.IO.File.Exists(strInputFilename) = True AndAlso iColormode = 3) Then
            Dim strBasePath As String = ""
            Dim strFilename As String = ""
            Dim strExtension As String = ""
            Dim strTempfilename As String = ""
            SplitBasePathAndFilenameAndExtension(strInputFilename, strBasePath, strFilename, strExtension)
            ' The file goes through a fixed temporary name in the same folder, so an old one left
            ' there is deleted first. An existing final .tif is overwritten. The four pauses add
            ' about 200 ms per renamed file.
            strTempfilename = strBasePath & "\sceye_tmp.tif"
            If System.IO.File.Exists(strTempfilename) = True Then System.IO.File.Delete(strTempfilename)
            System.Threading.Thread.Sleep(50)
            System.IO.File.Move(strInputFilename, strTempfilename)
            System.Threading.Thread.Sleep(50)
            System.IO.File.Copy(strTempfilename, strBasePath & "\" & strFilename & ".tif", True)
            System.Threading.Thread.Sleep(50)
            If System.IO.File.Exists(strTempfilename) = True Then System.IO.File.Delete(strTempfilename)
            System.Threading.Thread.Sleep(50)
            strOutputFilename = strBasePath & "\" & strFilename & ".tif"
        End If

        MoveJPGFileToTIFFileIfInBWMode = strOutputFilename

    End Function

    Public Sub ClearSnapshotFiles(ByVal strFilename As String)
        Dim iNumber As Integer
        Dim iAlternativeExtension As Integer
        Dim strActualFilename As String

        ' Tries 30 page numbers with four extension variants each. A delete that throws, for
        ' example on a locked file, is swallowed and the loop carries on.
        For iNumber = 0 To 29
            For iAlternativeExtension = 0 To 3
                strActualFilename = GetNumeratedFilename(strFilename, iNumber, iAlternativeExtension)
                If System.IO.File.Exists(strActualFilename) Then
                    Try
                        System.IO.File.Delete(strActualFilename)
                    Catch ex As Exception

                    End Try
                End If

                ' Book-mode halves exist only for page 0 (left) and page 1 (right). The builder
                ' returns an empty name when the file is absent, and File.Exists is false for that
                ' name.
                If (iNumber = 0 Or iNumber = 1) Then
                    strActualFilename = GetNumeratedFilenameBookmode(strFilename, iNumber, iAlternativeExtension)
                    If System.IO.File.Exists(strActualFilename) Then
                        Try
                            System.IO.File.Delete(strActualFilename)

                        Catch ex As Exception

                        End Try
                    End If
                End If

            Next
        Next

    End Sub
    ''' <summary>
    ''' Returns the first existing file for page iIndex, or an empty string when no file exists or
    ''' iIndex is outside 0 to 29. For pages 0 and 1, a book-mode _left or _right file takes
    ''' priority over a numbered one.
    ''' </summary>
    Public Function GetMultiDetectFile(ByVal strFilename As String, ByVal iIndex As Integer) As String
        Dim iAlternativeExtension As Integer
        Dim strActualfilename As String
        Dim strSource As String = ""
        Dim bFileChecked As Boolean = False

        If (iIndex >= 0 And iIndex < 2) Then
            For iAlternativeExtension = 0 To 3
                strActualfilename = GetNumeratedFilenameBookmode(strFilename, iIndex, iAlternativeExtension)
                If (System.IO.File.Exists(strActualfilename)) Then
                    strSource = strActualfilename
                    bFileChecked = True
                    Exit For
                End If
            Next
        End If

        If (bFileChecked = False) Then

            ' The extension order decides which file is found first. With img.jpg as input,
            ' img_2.jpg is tried first, then img_2.tif, then jpg again, then img_2.tiff.
            If (iIndex >= 0 And iIndex < 30) Then
                For iAlternativeExtension = 0 To 3
                    strActualfilename = GetNumeratedFilename(strFilename, iIndex, iAlternativeExtension)
                    If (System.IO.File.Exists(strActualfilename)) Then
                        strSource = strActualfilename
                        Exit For
                    End If
                Next
            End If
        End If

        GetMultiDetectFile = strSource

    End Function
    ''' <summary>
    ''' Cuts at the last dot, so the base keeps the folder: C:\scan\img.jpg gives C:\scan\img and
    ''' jpg. The name must contain a dot.
    ''' </summary>
    Private Sub SplitBasePathAndExtension(ByVal strFilename As String, ByRef strBasePath As String, ByRef strExtension As String)
        Dim iDotPos As Integer
        iDotPos = strFilename.LastIndexOf(".")
        strBasePath = strFilename.Substring(0, iDotPos)
        strExtension = strFilename.Substring(iDotPos + 1)
    End Sub

    ''' <summary>
    ''' For C:\scan\img.jpg the dot is at 11 and the last backslash at 7. That gives the base
    ''' C:\scan with no trailing backslash (callers add it), the name img and the extension jpg. The
    ''' dot must follow the last backslash.
    ''' </summary>
    Private Sub SplitBasePathAndFilenameAndExtension(ByVal strInputFilename As String, ByRef strBasePath As String, ByRef strFilename As String, ByRef strExtension As String)
        Dim iDotPos As Integer
        Dim iBackSlashPos As Integer

        iDotPos = strInputFilename.LastIndexOf(".")
        iBackSlashPos = strInputFilename.LastIndexOf("\")
        strBasePath = strInputFilename.Substring(0, iBackSlashPos)
        strExtension = strInputFilename.Substring(iDotPos + 1)
        strFilename = strInputFilename.Substring(iBackSlashPos + 1, (iDotPos - iBackSlashPos) - 1)
    End Sub
    ''' <summary>
    ''' Builds base\name_left and base\name_right with the chosen extension: 0 keeps the original, 1
    ''' is tif, 2 is jpg and 3 is tiff. It returns the left name for iNumber 0 or the right name for
    ''' 1, but only when that file exists. Otherwise, and for any other iNumber, the result is
    ''' empty.
    ''' </summary>
    Private Function GetNumeratedFilenameBookmode(ByVal strInputFilename As String, ByVal iNumber As Integer, ByVal iAlternativeExtension As Integer) As String
        Dim strOutputFilename As String
        Dim strExtension As String
        Dim strBasePath As String
        Dim strFilename As String
        Dim strOutputFilenameLeft As String
        Dim strOutputFilenameRight As String

        strOutputFilename = ""
        strBasePath = ""
        strFilename = ""
        strExtension = ""
        SplitBasePathAndFilenameAndExtension(strInputFilename, strBasePath, strFilename, strExtension)
        strOutputFilenameLeft = strBasePath & "\" & strFilename & "_left"
        strOutputFilenameRight = strBasePath & "\" & strFilename & "_right"

        If strOutputFilenameLeft.Trim.Length > 0 Then
            If (iAlternativeExtension = 0) Then
                strOutputFilenameLeft += "." & strExtension
                strOutputFilenameRight += "." & strExtension
            ElseIf (iAlternativeExtension = 1) Then
                strOutputFilenameLeft += ".tif"
                strOutputFilenameRight += ".tif"
            ElseIf (iAlternativeExtension = 2) Then
                strOutputFilenameLeft += ".jpg"
                strOutputFilenameRight += ".jpg"
            ElseIf (iAlternativeExtension = 3) Then
                strOutputFilenameLeft += ".tiff"
                strOutputFilenameRight += ".tiff"
            End If
        End If

        If (iNumber = 0) Then
            If System.IO.File.Exists(strOutputFilenameLeft) Then
                strOutputFilename = strOutputFilenameLeft
            End If
        ElseIf (iNumber = 1) Then
            If System.IO.File.Exists(strOutputFilenameRight) Then
                strOutputFilename = strOutputFilenameRight
            End If
        End If

        GetNumeratedFilenameBookmode = strOutputFilename

    End Function
    ''' <summary>
    ''' Unlike the book-mode builder, this returns the name without checking the disk. Page 0 keeps
    ''' the bare base and other pages get _N, so C:\scan\img.jpg with 3 and variant 1 gives
    ''' C:\scan\img_3.tif. Variant 0 keeps the original extension, and any value above 2 gives tiff.
    ''' </summary>
    Private Function GetNumeratedFilename(ByVal strFilename As String, ByVal iNumber As Integer, ByVal iAlternativeExtension As Integer) As String
        Dim strOutputFilename As String
        Dim strExtension As String
        Dim strBasePath As String

        strOutputFilename = ""
        strBasePath = ""
        strExtension = ""
        SplitBasePathAndExtension(strFilename, strBasePath, strExtension)

        If (iNumber <> 0) Then
            strOutputFilename = strBasePath & "_" & CStr(iNumber)
        Else
            strOutputFilename = strBasePath
        End If

        strOutputFilename += "."

        If (iAlternativeExtension = 0) Then
            strOutputFilename += strExtension
        ElseIf (iAlternativeExtension = 1) Then
            strOutputFilename += "tif"
        ElseIf (iAlternativeExtension = 2) Then
            strOutputFilename += "jpg"
        Else
            strOutputFilename += "tiff"
        End If

        GetNumeratedFilename = strOutputFilename

    End Function

End Class
