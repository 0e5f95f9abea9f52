' Keeps a list of source and target filename pairs and finds, renames and deletes the image files
' that belong to one base file path. Two name schemes are built from that path: numbered pages
' (base, base_1 up to base_29) and book-mode halves (base_left, base_right). Each is tried with
' the original extension or with tif, jpg or tiff. GetMultiDetectFile and ClearSnapshotFiles both
' walk these candidates through the private name builders, which cut the path at its last dot and
' last backslash. The pair list is the only state; the other methods act on disk alone.
Imports System.IO


Public Class MultiDetectItem

    Public strSourceFilename As String
    Public strTargetFilename As String

End Class


Public Class clsMultiDetectHandler

    Public m_lstMultiDetectItems As List(Of MultiDetectItem)

    Public Sub ClearList()
        m_lstMultiDetectItems.Clear()
    End Sub

    Public Sub New()
        m_lstMultiDetectItems = New List(Of MultiDetectItem)
    End Sub

    Public Sub AddItem(ByVal strSourceFilename As String, ByVal strTargetFilename As String)
        Dim aItem As New MultiDetectItem
        aItem.strSourceFilename = strSourceFilename
        aItem.strTargetFilename = strTargetFilename
        m_lstMultiDetectItems.Add(aItem)
    End Sub

    ''' <summary>
    ''' If iIndex is past the end of the list, aItem keeps whatever the caller passed in, so callers
    ''' must check it themselves.
    ''' </summary>
    Public Sub GetItem(ByVal iIndex As Integer, ByRef aItem As MultiDetectItem)
        If iIndex < m_lstMultiDetectItems.Count Then
            aItem = m_lstMultiDetectItems(iIndex)
        End If
    End Sub

    ''' <summary>
    ''' Only when the file exists and the color mode is 3 is the file renamed to the same folder and
    ''' name with a .tif extension; its content is kept as is. In every other case the input path is
    ''' returned unchanged.
    ''' </summary>
    Public Function MoveJPGFileToTIFFileIfInBWMode(ByVal strInputFilename As String, ByVal iColormode As Integer) As String
        Dim strResultFilename As String
        strResultFilename = strInputFilename
        If System.IO.File.Exists(strInputFilename) Then
            If iColormode = 3 Then
                Dim strTargetFilename As String
                Dim strPath As String = ""
                Dim strFilename As String = ""
                Dim strExtension As String = ""

                SplitBasePathAndFilenameAndExtension(strInputFilename, strPath, strFilename, strExtension)

                ' File.Move cannot overwrite, so the file first goes to a fixed temporary name and
                ' is then copied over the final .tif with overwrite on, replacing any older file
                ' of that name.
                strTargetFilename = strPath & "\sceye_tmp.tif"

                If System.IO.File.Exists(strTargetFilename) Then
                    System.IO.File.Delete(strTargetFilename)
                End If
                System.Threading.Thread.Sleep(50)

                System.IO.File.Move(strInputFilename, strTargetFilename)
                System.Threading.Thread.Sleep(50)

                ' After this copy and the deletion below, the original input path no longer
                ' exists; only the returned .tif path does.
                System.IO.File.Copy(strTargetFilename, strPath & "\" & strFilename & ".tif", True)
                System.Threading.Thread.Sleep(50)
                If System.IO.File.Exists(strTargetFilename) Then
                    System.IO.File.Delete(strTargetFilename)
                End If
                System.Threading.Thread.Sleep(50)

                strResultFilename = strPath & "\" & strFilename & ".tif"
            End If
        End If

        Return strResultFilename
    End Function


    ''' <summary>
    ''' Tries every numbered name from the base (0) to base_29 with each of the four extension
    ''' variants and deletes the ones found. Delete failures are ignored so one locked file does not
    ''' stop the rest.
    ''' </summary>
    Public Sub ClearSnapshotFiles(ByVal strFilename As String)
        For i As Integer = 0 To 29
            For m As Integer = 0 To 3
                Dim strPartedFile As String = ""
                strPartedFile = GetNumeratedFilename(strFilename, i, m)
                If System.IO.File.Exists(strPartedFile) Then
                    Try
                        System.IO.File.Delete(strPartedFile)
                    Catch ex As Exception

                    End Try
                End If

                ' Book-mode names exist only for indexes 0 and 1; the builder returns an empty
                ' string when the half is not on disk, which File.Exists treats as not found.
                If i = 0 Or i = 1 Then
                    strPartedFile = GetNumeratedFilenameBookmode(strFilename, i, m)
                    If System.IO.File.Exists(strPartedFile) Then
                        Try
                            System.IO.File.Delete(strPartedFile)
                        Catch ex As Exception

                        End Try

                    End If
                End If
            Next

        Next
    End Sub

    ''' <summary>
    ''' Returns the first existing file for the index, or an empty string when none is found. For
    ''' C:\s\a.jpg and index 0 it checks a_left with .jpg, .tif, .jpg and .tiff, then a.jpg, a.tif,
    ''' a.jpg and a.tiff.
    ''' </summary>
    Public Function GetMultiDetectFile(ByVal strFilename As String, ByVal iIndex As Integer) As String
        Dim strResultFilename As String = ""
        Dim bFound As Boolean = False

        If iIndex >= 0 And iIndex < 2 Then
            Dim strPartedFile As String
            For i As Integer = 0 To 3
                strPartedFile = GetNumeratedFilenameBookmode(strFilename, iIndex, i)
                If System.IO.File.Exists(strPartedFile) Then
                    strResultFilename = strPartedFile
                    bFound = True
                    Exit For
                End If
            Next
        End If


        ' Numbered names are the fallback for indexes 0 and 1 and the only scheme for indexes 2 to
        ' 29.
        If Not bFound And iIndex >= 0 And iIndex < 30 Then
            Dim strPartedFile As String
            For i As Integer = 0 To 3
                strPartedFile = GetNumeratedFilename(strFilename, iIndex, i)
                If System.IO.File.Exists(strPartedFile) Then
                    strResultFilename = strPartedFile
                    Exit For
                End If
            Next
        End If


        Return strResultFilename
    End Function

    ''' <summary>
    ''' Splits at the last dot, so C:\s\a.b.jpg gives the base C:\s\a.b and the extension jpg; the
    ''' dot itself is in neither part.
    ''' </summary>
    Private Sub SplitBasePathAndExtension(ByVal strFilename As String, ByRef strBasePath As String, ByRef strExtension As String)
        Dim lastIndexOfPoint As Integer
        lastIndexOfPoint = strFilename.LastIndexOf(".")

        strBasePath = strFilename.Substring(0, lastIndexOfPoint)
        strExtension = strFilename.Substring(lastIndexOfPoint + 1)
    End Sub

    ''' <summary>
    ''' For C:\s\a.jpg this gives the folder C:\s (without the trailing backslash), the name a and
    ''' the extension jpg.
    ''' </summary>
    Private Sub SplitBasePathAndFilenameAndExtension(ByVal strInputFilename As String, ByRef strBasePath As String, ByRef strFilename As String, ByRef strExtension As String)
        Dim lastIndexOfPoint As Integer
        Dim lastIndexOfSlash As Integer

        lastIndexOfPoint = strInputFilename.LastIndexOf(".")
        lastIndexOfSlash = strInputFilename.LastIndexOf("\")

        strBasePath = strInputFilename.Substring(0, lastIndexOfSlash)
        strExtension = strInputFilename.Substring(lastIndexOfPoint + 1)
        strFilename = strInputFilename.Substring(lastIndexOfSlash + 1, lastIndexOfPoint - lastIndexOfSlash - 1)
    End Sub

    ''' <summary>
    ''' Builds C:\s\a_left or C:\s\a_right with the chosen extension, but returns the path only if
    ''' that file exists and iNumber is 0 (left) or 1 (right); otherwise it returns an empty string.
    ''' An extension variant outside 0 to 3 adds no extension.
    ''' </summary>
    Private Function GetNumeratedFilenameBookmode(ByVal strInputFilename As String, ByVal iNumber As Integer, ByVal iAlternativeExtension As Integer) As String
        Dim strResultFilename As String = ""
        Dim strBasePath As String = ""
        Dim strPartedFile_Left As String
        Dim strPartedFile_Right As String
        Dim strFilename As String = ""
        Dim strExtension As String = ""

        SplitBasePathAndFilenameAndExtension(strInputFilename, strBasePath, strFilename, strExtension)

        strPartedFile_Left = strBasePath & "\" & strFilename & "_left"
        strPartedFile_Right = strBasePath & "\" & strFilename & "_right"

        If strPartedFile_Left.Trim.Length > 0 Then
            If iAlternativeExtension = 0 Then
                strPartedFile_Left &= "." & strExtension
                strPartedFile_Right &= "." & strExtension
            ElseIf iAlternativeExtension = 1 Then
                strPartedFile_Left &= ".tif"
                strPartedFile_Right &= ".tif"
            ElseIf iAlternativeExtension = 2 Then
                strPartedFile_Left &= ".jpg"
                strPartedFile_Right &= ".jpg"
            ElseIf iAlternativeExtension = 3 Then
                strPartedFile_Left &= ".tiff"
                strPartedFile_Right &= ".tiff"
            End If
        End If


        If iNumber = 0 Then
            If System.IO.File.Exists(strPartedFile_Left) Then
                strResultFilename = strPartedFile_Left
            End If
        ElseIf iNumber = 1 Then
            If System.IO.File.Exists(strPartedFile_Right) Then
                strResultFilename = strPartedFile_Right
            End If
        End If

        Return strResultFilename
    End Function

    ''' <summary>
    ''' Unlike the book-mode builder, this returns the name whether or not the file exists.
    ''' C:\s\a.jpg with number 2 and variant 1 gives C:\s\a_2.tif; number 0 keeps the base name
    ''' without a suffix.
    ''' </summary>
    Private Function GetNumeratedFilename(ByVal strFilename As String, ByVal iNumber As Integer, ByVal iAlternativeExtension As Integer) As String
        Dim strResultFilename As String = ""

        Dim strBasePath As String = ""
        Dim strExtension As String = ""
        SplitBasePathAndExtension(strFilename, strBasePath, strExtension)
        If iNumber <> 0 Then
            strResultFilename = strBasePath & "_" & iNumber
        Else
            strResultFilename = strBasePath
        End If

        strResultFilename &= "."
        If iAlternativeExtension = 0 Then
            strResultFilename &= strExtension
        ElseIf iAlternativeExtension = 1 Then
            strResultFilename &= "tif"
        ElseIf iAlternativeExtension = 2 Then
            strResultFilename &= "jpg"
        Else
            strResultFilename &= "tiff"
        End If

        Return strResultFilename
    End Function

End Class
