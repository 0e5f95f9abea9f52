' Holds three URL strings and saves or loads them as XML with XmlSerializer. Save writes this
' object to a file. Load reads a new instance from the file and copies its fields into this one
' through CloneFrom, so existing references to this object see the loaded values.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization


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
    ''' XmlSerializer needs a public parameterless constructor; this one sets all three URLs to
    ''' empty strings.
    ''' </summary>
    Public Sub New()

        MyClass.New("", "", "")

    End Sub

    Public Function Save(ByVal strFilename As String) As Boolean

        Dim aSerializer As New XmlSerializer(Me.GetType())
        Using aWriter As TextWriter = New StreamWriter(strFilename)
            aSerializer.Serialize(aWriter, Me)
        End Using

        ' A completed call returns True; I/O or serialization failures surface as exceptions
        ' instead of False.
        Return True

    End Function

    Public Sub CloneFrom(ByRef aObject As ExplorerURLs)

        FirstStartURL = aObject.FirstStartURL
        SecondaryURL = aObject.SecondaryURL
        HelpURL = aObject.HelpURL

    End Sub

    Public Function Load(ByVal strFilename As String) As Boolean

        Dim aSerializer As New XmlSerializer(Me.GetType())

        Using aReader As TextReader = New StreamReader(strFilename)
            ' DTD processing is prohibited and no resolver is set, so a document that contains a
            ' DTD raises an error instead of being processed.
            Using aXmlReader As XmlReader = XmlReader.Create(aReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                Dim aObject As ExplorerURLs = CType(aSerializer.Deserialize(aXmlReader), ExplorerURLs)

                Me.CloneFrom(aObject)
            End Using
        End Using

        Return True

    End Function

End Class
