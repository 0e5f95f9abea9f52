' Routes camera page events and a one-shot timer into Form1's snapshot and refresh steps, stores
' three URL strings in XML files, and reads screen DPI through GDI. Each camera page's result file
' goes to the page-snapshot or direct-snapshot handler, chosen by m_bPageSnapshotMode. Both views
' are then refreshed. ExplorerURLs round-trips through XmlSerializer: Save writes the public
' fields, and Load copies a deserialized copy into the existing instance. Win32Api takes the
' screen device context, reads both DPI values and releases it.
Imports System.IO
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports DalriDex
Imports System.Threading
Imports System.Deployment.Application
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.IO.MemoryStream
Imports System.IO.Compression
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports VelriVel.My.Resources
Imports System.Net.Mail
Imports Atalasoft.Imaging.ImageProcessing
Imports Sceye_Classification
Imports System.Media
Imports System.Threading.Thread

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "EventHandlers"
    Private Sub m_tmrNewObjDetected_PauseSymbol_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrNewObjDetected_PauseSymbol.Tick
        ' Disabling before the work makes the timer a one-shot delay, so each start yields a
        ' single call to the handler.
        m_tmrNewObjDetected_PauseSymbol.Enabled = False
        HandleNewObjectDetected_PauseSymbol()
    End Sub

    Private Sub CamControl1_SinglePageReady(ByVal iPageIndex As Integer) Handles CamControl1.SinglePageReady
        Dim aBaseMultiDetect As clsMultiDetectHandler = New clsMultiDetectHandler()
        ' The result file is derived from the current snapshot filename and the page index the
        ' camera reports. A blank or whitespace-only result skips image handling, but the refresh
        ' steps below still run.
        Dim strResultFile As String = aBaseMultiDetect.GetMultiDetectFile(m_strSnapshotFilename, iPageIndex)

        If strResultFile.Trim().Length > 0 Then
            If m_bPageSnapshotMode = True Then
                Me.ImageReadyPageSnapshot(strResultFile, False)
            Else
                Me.ImageReadyDirectSnapshot(strResultFile, False)
            End If
        End If
        Me.DoRefresh1(True, False)
        Me.DoRefresh2()
        ' DoEvents lets pending paint and input messages run before the handler returns, so the
        ' refreshed views are drawn at once.
        Application.DoEvents()
    End Sub

    Private Sub RTButton_Sound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTButton_Sound.Click
    End Sub


#End Region

    ''' <summary>
    ''' Sequential layout keeps the fields in memory in their declared order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure ProgressData
        Public bProgressVisible As Boolean
        Public bProgressBarListVisible As Boolean
        Public bRefreshView As Boolean
        Public bPerformIncrement As Boolean
        Public bPerformSet100 As Boolean
        Public bUpdateLabel As Boolean
        Public iProgressValue1 As Int32
        Public iProgressMaxValue1 As Int32
    End Structure
End Class

''' <summary>
''' contains the URL used by the Explorer View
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

    Public Sub New()
        ' XmlSerializer needs this parameterless constructor to create instances. It leaves all
        ' three URLs blank.
        Me.New("", "", "")
    End Sub

    ''' <summary>
    ''' The public fields are written as XML elements, overwriting the file. Errors from opening the
    ''' file or serializing propagate as exceptions, so True comes back only after a completed
    ''' write.
    ''' </summary>
    Public Function Save(ByVal strFilename As String) As Boolean
        Dim aSerializer As XmlSerializer = New XmlSerializer(Me.GetType())

        Using writer As TextWriter = New StreamWriter(strFilename)
            aSerializer.Serialize(writer, Me)
        End Using
        Return True
    End Function

    Public Sub CloneFrom(ByRef aObject As ExplorerURLs)
        Me.FirstStartURL = aObject.FirstStartURL
        Me.SecondaryURL = aObject.SecondaryURL
        Me.HelpURL = aObject.HelpURL
    End Sub

    Public Function Load(ByVal strFilename As String) As Boolean
        Dim aSerializer As XmlSerializer = New XmlSerializer(Me.GetType())

        Using reader As TextReader = New StreamReader(strFilename)
            ' Deserialize returns Object and is converted implicitly here. The loaded values are
            ' copied into this instance rather than replacing it, so existing references see them.
            Dim aExplorerURL As ExplorerURLs = aSerializer.Deserialize(reader)
            Me.CloneFrom(aExplorerURL)
        End Using
        Return True
    End Function
End Class

Public Module Win32Api
    Private Const LOGPIXELSX As Integer = 88
        Private Const LOGPIXELSY As Integer = 90
        Private Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
        Private Declare Function GetDeviceCaps Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Int32
        Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Int32

        ''' <summary>
        ''' GetDC with a zero handle returns the whole screen's device context, and LOGPIXELSX and
        ''' LOGPIXELSY ask for logical pixels per inch.
        ''' </summary>
        Public Function GetScreenResolution(ByRef x As Integer, ByRef y As Integer) As Boolean
            Dim hDC As IntPtr
            Try
                hDC = GetDC(IntPtr.Zero)
            Catch ex As TypeLoadException
                ' No user32 GetDC here (Mono off Windows): no resolution is known, the font stays.
                Return False
            End Try
            If hDC.Equals(IntPtr.Zero) = False Then
                x = GetDeviceCaps(hDC, LOGPIXELSX)
                y = GetDeviceCaps(hDC, LOGPIXELSY)
                ' At a typical 96 DPI setting, the function returns True with x = 96 and y = 96.
                ' The ByRef outputs are overwritten even on paths that then return False.
                If x > 0 AndAlso y > 0 Then
                    Dim lngRetValue As Int32 = ReleaseDC(IntPtr.Zero, hDC)
                    ' A zero from ReleaseDC counts as failure, so positive DPI values can still
                    ' come back with False.
                    If lngRetValue <> 0 Then
                        Return True
                    End If
                Else
                    ReleaseDC(IntPtr.Zero, hDC)
                    Return False
                End If
            End If
            Return False
        End Function
End Module
