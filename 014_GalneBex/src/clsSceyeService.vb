''' <summary>
''' Wraps a late-bound COM server, created by its ProgID, that reports camera details. Init must
''' succeed before GetCameraDetails is called. A successful Init is remembered, so later calls
''' return True without creating the object again. GetCameraDetails passes three unsigned integers
''' ByRef to the server and returns only whether the call raised no exception.
''' </summary>
Public Class clsSceyeService

    ' Declarations
    Public Const SceyeServiceProgID As String = "SC_sceye_service.SceyeServer"
    Private m_bInitialized As Boolean
    Public m_Service As Object

    ' Constructor
    Public Sub New()
        m_Service = Nothing
        m_bInitialized = False
    End Sub

    ' Initialization
    Public Function Init() As Boolean

        ' Declarations
        Dim bResults As Boolean

        ' Already initialized?
        If m_bInitialized = True Then
            ' Returning here keeps the existing server object instead of replacing it.
            Return True
        End If

        ' Initialize
        bResults = False

        ' Shutdown
        If m_Service IsNot Nothing Then
            m_Service.Dispose()
            m_Service = Nothing
        End If

        ' Try to create object
        Try
            ' An empty server name creates the object on the local machine. If creation fails,
            ' m_Service stays Nothing, so Init returns False and a later call tries again.
            m_Service = CreateObject(clsSceyeService.SceyeServiceProgID, "")
        Catch ex As Exception
            m_Service = Nothing
        End Try
        If m_Service IsNot Nothing Then
            bResults = True
            m_bInitialized = True
        End If

        ' Return results
        Return bResults

    End Function

    ' Access camera details
    Public Function GetCameraDetails(ByRef pid As UInteger, ByRef firmware As UInteger, ByRef serialnumber As UInteger) As Boolean

        ' Declarations
        Dim bResults As Boolean

        ' Initialize
        bResults = False

        ' Try to read camera details
        Try
            ' If Init never succeeded, m_Service is Nothing and this late-bound call throws. The
            ' exception is swallowed, so the caller only sees False.
            m_Service.getCameraDetails(pid, firmware, serialnumber)
            bResults = True
        Catch ex As Exception
        End Try

        ' Return results
        Return bResults

    End Function

End Class
