''' <summary>
''' The folders the program works with: its own folder (language files), its temp folder (snapshots)
''' and the user's documents folder (log file and default archive folder). PersonalFolder ends with a
''' separator, so "PersonalFolder + name" names a folder inside it.
''' </summary>
Public Class ClsGetPaths

    Public ReadOnly Property ProgramStartupPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    Public ReadOnly Property ProgramTempPath() As String
        Get
            Return System.IO.Path.Combine(System.IO.Path.GetTempPath(), "AlriRio")
        End Get
    End Property

    Public ReadOnly Property PersonalFolder() As String
        Get
            Return EigeneDateien & System.IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public ReadOnly Property EigeneDateien() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Get
    End Property

End Class
