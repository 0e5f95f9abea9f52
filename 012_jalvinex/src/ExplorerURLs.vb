' Keeps three URL strings and stores them as an XML file through XmlSerializer, which writes the
' public fields. Save writes the current values, and Load reads a fresh instance and copies its
' fields into this one with CloneFrom.
Imports System.IO
Imports System.Xml.Serialization

Public Class ExplorerURLs

    Public FirstStartURL As String
    Public SecondaryURL As String
    Public HelpURL As String

    Public Sub New(ByVal strFirstStart As String, ByVal strSecondaryURL As String, ByVal strHelp As String)
        Me.FirstStartURL = strFirstStart
        Me.SecondaryURL = strSecondaryURL
        Me.HelpURL = strHelp
    End Sub

    ''' <summary>
    ''' XmlSerializer needs a parameterless constructor to build the object it returns. This one
    ''' starts all three URLs as empty strings.
    ''' </summary>
    Public Sub New()
        Me.New("", "", "")
    End Sub

    Public Function Save(ByVal strFilename As String) As Boolean
        Dim mySerializer As XmlSerializer = New XmlSerializer(Me.GetType)
        Using writer As TextWriter = New StreamWriter(strFilename)
            mySerializer.Serialize(writer, Me)
        End Using
        Return True
    End Function

    Public Sub CloneFrom(ByRef aObject As ExplorerURLs)
        Me.FirstStartURL = aObject.FirstStartURL
        Me.SecondaryURL = aObject.SecondaryURL
        Me.HelpURL = aObject.HelpURL
    End Sub

    Public Function Load(ByVal strFilename As String) As Boolean
        Dim mySerializer As XmlSerializer = New XmlSerializer(Me.GetType)
        Using reader As TextReader = New StreamReader(strFilename)
            ' Deserialize cannot fill an existing object, so its result is copied over. A missing
            ' file or malformed XML throws instead of returning False.
            Dim aObj As ExplorerURLs = CType(mySerializer.Deserialize(reader), ExplorerURLs)
            Me.CloneFrom(aObj)
        End Using
        Return True
    End Function

End Class
