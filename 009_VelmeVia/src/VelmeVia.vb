' VelmeVia is a thin public facade over the embedded Multipage_Viewer1 control. Every public
' method and property forwards to a same-purpose member of that viewer and returns its result
' unchanged. Every viewer event is re-raised under the same name, so a host subscribes to VelmeVia
' instead of to the viewer. The viewer must already exist when most members are called. Only
' FileSaveFormat, FileSaveCompression and IsDocumentDirty check it for Nothing and fall back to
' fixed values.
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.Codec.Pdf
Imports System.Drawing.Imaging
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.ComponentModel
Imports Atalasoft.Imaging.WinControls


Public Class VelmeVia

    ''' <summary>
    ''' The explicit values 0 and 1 travel through FileSaveFormat to the viewer, so changing them
    ''' changes what the viewer receives.
    ''' </summary>
    Public Enum SaveFormat
        LZW = 0
        JPEG = 1
    End Enum

    ''' <summary>
    ''' The values form a 1 to 10 scale. quality_normal shares the value 7 with quality_70, so a
    ''' stored 7 cannot tell the two names apart when converted back to text.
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
        ''' <summary>
        ''' Being a duplicate of 7, any comparison against quality_normal is also true for
        ''' quality_70.
        ''' </summary>
        quality_normal = 7
    End Enum

   
#Region "Interface"
    Public Function LoadFile(strFilename As String) As Boolean
        Return Multipage_Viewer1.LoadFile(strFilename)
    End Function

    Public Function SaveFile(strFilename As String) As Boolean
        Return Multipage_Viewer1.SaveFile(strFilename)
    End Function

    Public Sub ClearAll()
        Multipage_Viewer1.ClearAll()
    End Sub

   
    ''' <summary>
    ''' Without a viewer, the getter reports JPEG and the setter discards the value, so a value set
    ''' before the viewer exists is lost.
    ''' </summary>
    Public Property FileSaveFormat As SaveFormat
        Get
            If Multipage_Viewer1 Is Nothing Then
                Return SaveFormat.JPEG
            End If
            Return Multipage_Viewer1.FileSaveFormat
        End Get
        Set(value As SaveFormat)
            If Multipage_Viewer1 IsNot Nothing Then
                Multipage_Viewer1.FileSaveFormat = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback quality_70 equals quality_normal, so a missing viewer reads as the normal
    ''' quality level.
    ''' </summary>
    Public Property FileSaveCompression As SaveCompression
        Get
            If Multipage_Viewer1 Is Nothing Then
                Return SaveCompression.quality_70
            End If
            Return Multipage_Viewer1.FileSaveCompression
        End Get
        Set(value As SaveCompression)
            If Multipage_Viewer1 IsNot Nothing Then
                Multipage_Viewer1.FileSaveCompression = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike FileSaveFormat, there is no Nothing check here, so the viewer must exist before this
    ''' is assigned.
    ''' </summary>
    Public WriteOnly Property ThumbnailSize As Size
        Set(value As Size)
            Multipage_Viewer1.ThumbnailSize = value
        End Set
    End Property

    Public Sub CopyCurrentPageToClipboard()
        Multipage_Viewer1.CopyCurrentPageToClipboard()
    End Sub

    Public Function SetLanguage(ByVal strToken As String, ByVal strText As String) As Boolean
        Return Multipage_Viewer1.SetLanguage(strToken, strText)
    End Function

    Public Function SetLanguage(ByRef strDictionary As Dictionary(Of String, String), Optional bClearDictionary As Boolean = False) As Boolean
        Return Multipage_Viewer1.SetLanguage(strDictionary, bClearDictionary)
    End Function

    Public Function ReloadLanguage() As Boolean
        Return Multipage_Viewer1.ReloadLanguage()
    End Function


    ''' <summary>
    ''' Always passes True to the viewer. Callers cannot choose the other option through this
    ''' wrapper.
    ''' </summary>
    Public Function CopySelectionToClipboard() As Boolean
        Return Multipage_Viewer1.CopySelectionToClipboard(True)
    End Function

    ''' <summary>
    ''' When iPageIndex is omitted, -1 is forwarded unchanged. Its meaning is decided by the viewer.
    ''' </summary>
    Public Function AddPage(ByVal strPageFilename As String, Optional ByVal iPageIndex As Integer = -1) As Boolean
        Return Multipage_Viewer1.AddPage(strPageFilename, iPageIndex)
    End Function

    Public Function AddPreview(ByVal strImageFilename As String, Optional ByVal iPagePosition As Integer = -1) As String
        Return Multipage_Viewer1.AddPreview(strImageFilename, iPagePosition)
    End Function

    Public Sub Clipboard_Cut()
        Multipage_Viewer1.Clipboard_Cut()
    End Sub

    ''' <summary>
    ''' The optional flag defaults to True and is forwarded as given.
    ''' </summary>
    Public Sub Clipboard_Copy(Optional ByVal bClearSelection As Boolean = True)
        Multipage_Viewer1.Clipboard_Copy(bClearSelection)
    End Sub

    ''' <summary>
    ''' Forwards to AS_CropToSelection. CropSelection below forwards to a different viewer method,
    ''' so the two are not interchangeable.
    ''' </summary>
    Public Sub CropToSelection()
        Multipage_Viewer1.AS_CropToSelection()
    End Sub

    Public Sub CropSelection()
        Multipage_Viewer1.CropSelection()
    End Sub

    ''' <summary>
    ''' Always forwards True as the second argument.
    ''' </summary>
    Public Sub DeleteCurrentPage()
        Multipage_Viewer1.DeleteCurrentPage(True)
    End Sub


    Public WriteOnly Property FastAnimation As Boolean
        Set(value As Boolean)
            Multipage_Viewer1.FastAnimation = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when no viewer exists, so a host checking for unsaved changes sees nothing to
    ''' save in that state.
    ''' </summary>
    Public ReadOnly Property IsDocumentDirty As Boolean
        Get
            If Multipage_Viewer1 Is Nothing Then
                Return False
            Else
                Return Multipage_Viewer1.IsDocumentDirty
            End If
        End Get
    End Property


    Public WriteOnly Property ShowScanButton As Boolean
        Set(value As Boolean)
            Multipage_Viewer1.ShowScanButton = value
        End Set
    End Property

    Public Property ScanButtonEnabled As Boolean
        Get
            Return Multipage_Viewer1.ScanButtonEnabled
        End Get
        Set(value As Boolean)
            Multipage_Viewer1.ScanButtonEnabled = value
        End Set
    End Property

    Public WriteOnly Property ScanButtonPosition As Point
        Set(value As Point)
            Multipage_Viewer1.ScanButtonPosition = value
        End Set
    End Property

    Public WriteOnly Property ShowPageTooltip As Boolean
        Set(value As Boolean)
            Multipage_Viewer1.ShowPageTooltip = value
        End Set
    End Property

    Public Sub SetDefaultExtension(strDefaultExtension As String)
        Multipage_Viewer1.SetDefaultExtension(strDefaultExtension)
    End Sub
#End Region


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub
    Public Function Print() As Boolean
        Return Multipage_Viewer1.AS_PrintPages()
    End Function

    Public Sub ShowRotateDialog()
        Multipage_Viewer1.ShowRotateDialog()
    End Sub


    ''' <summary>
    ''' Selects the branch in ShowMenu. Adding a member here needs a matching Case there, or
    ''' ShowMenu returns False for it.
    ''' </summary>
    Public Enum ShowCommand
        OpenFileDialog
        SaveFileDialog
        SaveAsFileDialog
        PrintDialog
        NewDialog
        ExportToPDF
        ExportToJPG
        ExportToPDFPlus
    End Enum


#Region "SC Messages and Events"
    Public Event Messages(ByVal iMsgID As Integer, ByVal strMsg As String)

    Public Event ScanRequest()

    ''' <summary>
    ''' strValue is ByRef. A host handler that assigns it hands the value back through
    ''' Multipage_Viewer1_ReadRegistry to the viewer that asked.
    ''' </summary>
    Public Event ReadRegistry(strRegSubFolder As String, strKey As String, ByRef strValue As String, strDefaultValue As String)
    Public Event WriteRegistry(strRegSubFolder As String, strKey As String, strValue As String)

    ''' <summary>
    ''' x and y are ByRef, so a host handler fills them in for the viewer that raised the request.
    ''' </summary>
    Public Event GetCurrentWindowPosition(ByRef x As Integer, ByRef y As Integer)


    ''' <summary>
    ''' Passing the ByRef parameters straight into RaiseEvent keeps the reference chain intact. Host
    ''' assignments reach the viewer's own variables.
    ''' </summary>
    Private Sub Multipage_Viewer1_GetCurrentWindowPosition(ByRef x As Integer, ByRef y As Integer) Handles Multipage_Viewer1.GetCurrentWindowPosition
        RaiseEvent GetCurrentWindowPosition(x, y)
    End Sub

    ''' <summary>
    ''' The same ByRef chaining as above, for strValue. If the host does not assign it, the viewer's
    ''' value stays as it was.
    ''' </summary>
    Private Sub Multipage_Viewer1_ReadRegistry(strRegSubFolder As String, strKey As String, ByRef strValue As String, strDefaultValue As String) Handles Multipage_Viewer1.ReadRegistry
        RaiseEvent ReadRegistry(strRegSubFolder, strKey, strValue, strDefaultValue)
    End Sub

    Private Sub Multipage_Viewer1_ScanRequest() Handles Multipage_Viewer1.ScanRequest
        RaiseEvent ScanRequest()
    End Sub

    Private Sub Multipage_Viewer1_Messages(iMsgID As Integer, strMsg As String) Handles Multipage_Viewer1.Messages
        RaiseEvent Messages(iMsgID, strMsg)
    End Sub


#End Region

    ''' <summary>
    ''' bRet starts False, so a ShowCommand with no matching Case returns False without calling the
    ''' viewer. strSavedFilename is only passed on for the Save and SaveAs branches. The other
    ''' commands leave the caller's variable untouched.
    ''' </summary>
    Public Function ShowMenu(aShowCommand As ShowCommand, strPreDefinedFilename As String, strPreDefinedFolder As String, ByRef strSavedFilename As String) As Boolean
        Dim bRet As Boolean = False
        Select Case aShowCommand
            Case ShowCommand.OpenFileDialog
                bRet = Multipage_Viewer1.FileMenu_Open(strPreDefinedFilename, strPreDefinedFolder)
            Case ShowCommand.SaveFileDialog
                bRet = Multipage_Viewer1.FileMenu_Save(strPreDefinedFilename, strPreDefinedFolder, strSavedFilename)
            Case ShowCommand.SaveAsFileDialog
                bRet = Multipage_Viewer1.FileMenu_SaveAs(strPreDefinedFilename, strPreDefinedFolder, strSavedFilename)
            Case ShowCommand.PrintDialog
                bRet = Multipage_Viewer1.FileMenu_Print()
            Case ShowCommand.NewDialog
                bRet = Multipage_Viewer1.FileMenu_New(strPreDefinedFilename, strPreDefinedFolder)
            Case ShowCommand.ExportToPDF
                bRet = Multipage_Viewer1.FileMenu_ExportToPDF(strPreDefinedFilename, strPreDefinedFolder)
            Case ShowCommand.ExportToJPG
                bRet = Multipage_Viewer1.FileMenu_ExportToJPG(strPreDefinedFilename, strPreDefinedFolder)
            Case ShowCommand.ExportToPDFPlus
                bRet = Multipage_Viewer1.FileMenu_ExportToPDFPlus(strPreDefinedFilename, strPreDefinedFolder)
        End Select

        Return bRet

    End Function

    ''' <summary>
    ''' Returns True whenever the forwarded call completes without throwing. The result does not
    ''' reflect anything the viewer reports.
    ''' </summary>
    Public Function SetOCRLanguage(strLanguage As String) As Boolean
        Dim bRet As Boolean = False
        Multipage_Viewer1.SetOCRLanguage(strLanguage)

        bRet = True

        Return bRet
    End Function

    ''' <summary>
    ''' Unlike ShowMenu's export commands, this passes only the target filename, with no folder
    ''' argument.
    ''' </summary>
    Public Function DirectlyExportToPDFPlus(ByVal strPDFFilename As String) As Boolean
        Return Multipage_Viewer1.ExportToPDFPlus(strPDFFilename)
    End Function

    Public Function DirectlyExportToPDF(ByVal strPDFFilename As String) As Boolean
        Return Multipage_Viewer1.ExportToPDF(strPDFFilename)
    End Function

    Public Function DirectlyExportToJPG(ByVal strJPGFilename As String) As Boolean
        Return Multipage_Viewer1.ExportToJPG(strJPGFilename)
    End Function



#Region "Commands from keyboard"
    ''' <summary>
    ''' The members have implicit values 0 to 10 in declaration order, and these reach the viewer
    ''' unchanged. Reordering or inserting members shifts the values the viewer receives.
    ''' </summary>
    Public Enum KeyCommand
        key_CarouselNext
        key_CarouselPrev
        key_CarouselNext10
        key_CarouselPrev10
        key_CarouselOpen
        key_ViewerZoomIn
        key_ViewerZoomOut
        key_ViewerRotateLeft
        key_ViewerRotateRight
        key_CarouselPos1
        key_CarouselEnd

    End Enum

    ''' <summary>
    ''' Lets a host trigger viewer navigation, zoom and rotate actions from its own key handling.
    ''' </summary>
    Public Sub SendKeyCommand(aCommand As KeyCommand)
        Multipage_Viewer1.ProcessKeyCommand(aCommand)
    End Sub
#End Region

    ''' <summary>
    ''' MouseToolType comes from the imported Atalasoft.Imaging.WinControls namespace. It is
    ''' forwarded without a Nothing check.
    ''' </summary>
    Public WriteOnly Property MouseTool As MouseToolType
        Set(value As MouseToolType)
            Multipage_Viewer1.MouseTool = value
        End Set
    End Property

    Public ReadOnly Property PageCount As Integer
        Get
            Return Multipage_Viewer1.PageCount
        End Get
    End Property


    Public ReadOnly Property LoadedFilename As String
        Get
            Return Multipage_Viewer1.LoadedFilename
        End Get
    End Property

    Public ReadOnly Property LoadedPageFilename As String
        Get
            Return Multipage_Viewer1.LoadedPageFilename
        End Get
    End Property

    ''' <summary>
    ''' Completes the set of re-raised viewer events. It has no ByRef parameters, so nothing flows
    ''' back to the viewer.
    ''' </summary>
    Private Sub Multipage_Viewer1_WriteRegistry(strRegSubFolder As String, strKey As String, strValue As String) Handles Multipage_Viewer1.WriteRegistry
        RaiseEvent WriteRegistry(strRegSubFolder, strKey, strValue)
    End Sub

    ''' <summary>
    ''' Forwards the flag unchanged. There is no Nothing check, so the viewer must already exist.
    ''' </summary>
    Public Sub CarouselLock(bEnabled As Boolean)
        Multipage_Viewer1.CarouselLock(bEnabled)
    End Sub
End Class
