' Asks a late-bound service object to register the application with three licence strings and
' returns its answer. The service comes from whoever handles Connect and is released through
' Disconnect afterwards.
Imports System.Configuration.Assemblies
Imports Microsoft.Win32

Public Class clsRegister
    Private m_Service As Object
    ''' <summary>
    ''' ByRef lets a handler hand back the service object. If no handler sets it, RegisterApp
    ''' returns an empty string.
    ''' </summary>
    Event Connect(ByRef aService As Object)
    Event Disconnect()

    Public Sub New()
        m_Service = Nothing
    End Sub

	Public Function RegisterApp(ByVal strLicenceString1 As String, ByVal strLicenceString2 As String, ByVal strLicenceString3 As String) As String
		Dim rtnValue As String = ""
		' clsRegister kann von ST und Standalone verwendet werden
		' analog zu clsConnect wird kein Webdienstmodul benögtigt

		' reuse clsConnect Objects
        If m_Service Is Nothing Then
            RaiseEvent Connect(m_Service)
        End If

        If m_Service IsNot Nothing Then
            Try
                rtnValue = m_Service.RegisterApplication(strLicenceString1, strLicenceString2, strLicenceString3)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        ' Disconnect is raised even after a failure, whose message is shown in a box while the
        ' empty result is returned. Clearing the field makes the next call raise Connect again.
        RaiseEvent Disconnect()
        m_Service = Nothing
        Return rtnValue

    End Function

End Class
