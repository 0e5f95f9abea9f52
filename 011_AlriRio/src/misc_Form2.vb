' Small standalone helpers that share no state. There is a ListView comparer that orders rows by
' the file time in each item's Tag and a duplicate-free collection with 1-based lookup.
' ExplorerURLs keeps three URLs that can be saved to and loaded from XML; the intro panel reads
' its start page this way. Win32Api reads the screen's logical DPI through user32 and gdi32.
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Despite its name, it sorts by the LastWriteTime of the FileInfo stored in each item's Tag, not
''' by column text.
''' </summary>
Class CompareBySecondColumn
    Implements IComparer

    ' Holds the sort order (asc/desc).
    Private sort_order As SortOrder

    ' Initialize.
    Public Sub New(ByVal s_order As SortOrder)
        sort_order = s_order
    End Sub

    Public Function Compare(ByVal x As _
        Object, ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare
        Dim listitem_x As ListViewItem = CType(x, ListViewItem)
        Dim xvalue As Date
        Dim yvalue As Date

        Dim tag As Object = listitem_x.Tag
        Dim fileinfox As System.IO.FileInfo
        Dim fileinfoy As System.IO.FileInfo

        ' An item whose Tag is not a FileInfo keeps Date's default value (1 January 0001), so it
        ' sorts first in ascending order.
        If TypeOf tag Is System.IO.FileInfo Then
            fileinfox = DirectCast(tag, System.IO.FileInfo)
            xvalue = fileinfox.LastWriteTime
        End If

        Dim listitem_y As ListViewItem = CType(y, ListViewItem)
        Dim tagy As Object = listitem_y.Tag

        If TypeOf tagy Is System.IO.FileInfo Then
            fileinfoy = DirectCast(tagy, System.IO.FileInfo)
            yvalue = fileinfoy.LastWriteTime
        End If
        ' Any order other than Ascending or Descending falls through and returns 0, so all items
        ' compare equal.
        Select Case sort_order
            Case SortOrder.Ascending
                Return Date.Compare(xvalue, yvalue)
            Case SortOrder.Descending
                Return -Date.Compare(xvalue, yvalue)
        End Select

        Return 0
    End Function
End Class

''' <summary>
''' Collection that ignores duplicate adds and is indexed from 1.
''' </summary>
Class CollectionExt
    Inherits System.Collections.CollectionBase

    Public Sub Add(ByVal strParam As Object)
        ' Duplicates are detected with InnerList.Contains, which compares items by Equals.
        If Not InnerList.Contains(strParam) Then
            InnerList.Add(strParam)
        End If
    End Sub

    ''' <summary>
    ''' 1-based: Item(1) returns the first stored element, converted with CStr.
    ''' </summary>
    Public Function Item(ByVal iParam As Integer) As String
        Return CStr(InnerList.Item(iParam - 1))
    End Function

    Public Function Contains(ByVal strParam As Object) As Boolean
        If InnerList.Contains(strParam) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Formats each element as "item(n): value" on its own line, numbered from 1, or returns "Empty
    ''' collection." when there are none.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim iCount As Integer
        If Count = 0 Then
            Return "Empty collection."
        End If
        Dim strOutput As String = ""
        For iCount = 0 To Count - 1 Step 1
            strOutput &= "item(" & _
               String.Format(CStr(iCount + 1)) & "): " & _
               List.Item(iCount).ToString & _
               vbCrLf
        Next
        Return strOutput
    End Function

End Class

''' <summary>
''' Three URL strings stored as public fields so XmlSerializer can write and read them.
''' </summary>
Public Class ExplorerURLs
    Public FirstStartURL As String
    Public SecondaryURL As String
    Public HelpURL As String

    Public Sub New(ByVal strFirstStart As String, ByVal strSecondaryURL As String, ByVal strHelp As String)
        FirstStartURL = strFirstStart
        SecondaryURL = strSecondaryURL
        HelpURL = strHelp
    End Sub

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor; it starts with three empty URLs.
    ''' </summary>
    Public Sub New()
        Me.New("", "", "")
    End Sub

    ''' <summary>
    ''' Overwrites strFilename. It returns True on success; write or serialization failures are
    ''' thrown rather than returned as False.
    ''' </summary>
    Public Function Save(ByVal strFilename As String) As Boolean
        Dim serializer As New XmlSerializer(Me.GetType)
        Using writer As TextWriter = New StreamWriter(strFilename)
            serializer.Serialize(writer, Me)
        End Using
        Return True
    End Function

    Public Sub CloneFrom(ByRef aObject As ExplorerURLs)
        Me.FirstStartURL = aObject.FirstStartURL
        Me.SecondaryURL = aObject.SecondaryURL
        Me.HelpURL = aObject.HelpURL
    End Sub

    ''' <summary>
    ''' Reads into a new instance and copies its three fields into this one. A missing file makes
    ''' StreamReader throw, which is why the caller checks that the file exists first.
    ''' </summary>
    Public Function Load(ByVal strFilename As String) As Boolean
        Dim serializer As New XmlSerializer(Me.GetType)
        Using reader As TextReader = New StreamReader(strFilename)
            Dim aURLs As ExplorerURLs = DirectCast(serializer.Deserialize(reader), ExplorerURLs)
            CloneFrom(aURLs)
        End Using
        Return True
    End Function
End Class


Public Module Win32Api
    ' LOGPIXELSX Horizontal logical pixels per inch
    Private Const LOGPIXELSX As Integer = 88

    ' LOGPIXELSY Vertical logical pixels per inch
    Private Const LOGPIXELSY As Integer = 90


    Private Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function GetDeviceCaps Lib "gdi32.dll" (ByVal hDC As IntPtr, ByVal nIndex As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer

    ''' <summary>
    ''' Gets the screen's logical DPI, for example 96 at 100% scaling. Returns False if no device
    ''' context is available (also where user32 is missing or lacks GetDC, as on Mono off Windows), a value is not
    ''' positive, or ReleaseDC fails. x and y may still be set when it returns False.
    ''' </summary>
    Public Function GetScreenResolution(ByRef x As Integer, ByRef y As Integer) As Boolean
        Dim hDC As IntPtr
        Try
            ' GetDC with a zero handle returns a device context for the whole screen.
            hDC = GetDC(IntPtr.Zero)
        Catch ex As DllNotFoundException
            Return False
        Catch ex As EntryPointNotFoundException
            Return False
        End Try
        If Not hDC.Equals(IntPtr.Zero) Then
            x = GetDeviceCaps(hDC, LOGPIXELSX)
            y = GetDeviceCaps(hDC, LOGPIXELSY)
            ' ReleaseDC returns nonzero on success and uses the same zero window handle that GetDC
            ' received.
            Dim bReleased As Boolean = ReleaseDC(IntPtr.Zero, hDC) <> 0
            If x > 0 AndAlso y > 0 AndAlso bReleased Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
End Module
