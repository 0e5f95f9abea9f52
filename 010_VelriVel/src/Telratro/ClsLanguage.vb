Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace Telratro

    ''' <summary>
    ''' The texts of one language. They are read from the language file "&lt;Language&gt;.lng" in the
    ''' folder given to New (the program folder), for example "German.lng" for the language name
    ''' "German" that the programs keep in the registry. A language file is UTF-8 text with one
    ''' "Token=Text" per line; blank lines and lines starting with ";" or "#" are skipped, the first
    ''' "=" ends the token, the text runs to the end of the line (spaces after "=" left out), and a
    ''' later line for the same token wins. Tokens are compared without regard to case, as the
    ''' callers spell some of them both ways ("_Text" and "_text").
    ''' </summary>
    Public Class ClsLanguage

        Private Const LANGUAGEFILEEXTENSION As String = ".lng"

        ''' <summary>
        ''' All texts of the current language by token. A new dictionary is set on every load, so a
        ''' caller that copies it (the viewer's SetLanguage) keeps what it was given.
        ''' </summary>
        Public m_LanguageDictionary As Dictionary(Of String, String)

        Private m_strPath As String
        Private m_strLanguage As String
        Private m_iSerialNumber As Integer
        Private m_iProgCode As Integer

        Public Event Info(ByVal InfoString As String)

        ''' <summary>
        ''' Asks the host for the names of the languages the language service offers. The host adds
        ''' them to aList (011 calls its service's GetLanguageList here).
        ''' </summary>
        Public Event QueryServerLanguageList(ByRef aList As List(Of String))

        Public Sub New(ByVal strPath As String)
            m_strPath = strPath
            m_strLanguage = ""
            m_LanguageDictionary = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End Sub

        ''' <summary>
        ''' Makes strLanguage the current language and reads its file. Without a file the language
        ''' still becomes current but holds no texts, so every GetText returns its default. Returns
        ''' True when the file was read.
        ''' </summary>
        Public Function LoadLanguage(ByVal strLanguage As String) As Boolean
            Dim aDictionary As Dictionary(Of String, String) = ReadLanguageFile(strLanguage)

            m_strLanguage = strLanguage
            If aDictionary Is Nothing Then
                m_LanguageDictionary = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Return False
            End If
            m_LanguageDictionary = aDictionary
            Return True
        End Function

        ''' <summary>
        ''' The text of strToken in the current language. A token the language file lacks, or holds
        ''' with an empty text, gives strDefault.
        ''' </summary>
        Public Function GetText(ByVal strToken As String, Optional ByVal strDefault As String = "") As String
            Dim strText As String = Nothing

            If m_LanguageDictionary.TryGetValue(strToken, strText) Then
                If strText.Length > 0 Then Return strText
            End If
            Return strDefault
        End Function

        Public Function GetCurrentLanguageName() As String
            Return m_strLanguage
        End Function

        ''' <summary>
        ''' Keeps the camera's serial number and the program code (99 = no licence, 100 = Sceye,
        ''' 101 = Motocam) that go with a language update request.
        ''' </summary>
        Public Sub SetProgData(ByVal iSerialNumber As Integer, ByVal iProgCode As Integer)
            m_iSerialNumber = iSerialNumber
            m_iProgCode = iProgCode
        End Sub

        ''' <summary>
        ''' Updates the texts of strLanguage: the language service must offer the language (asked
        ''' through QueryServerLanguageList), then its language file is read again and becomes the
        ''' current language. Returns 0 when the texts changed, 1 when they are the ones already
        ''' loaded, -1 when no language list came from the service, -2 when the service does not
        ''' offer the language and -3 when its language file is missing or unreadable.
        ''' </summary>
        Public Function UpdateLanguage(ByVal strLanguage As String) As Integer
            Dim aServerList As New List(Of String)
            Dim strServerLanguage As String
            Dim bOffered As Boolean = False

            RaiseEvent Info("Language update " & strLanguage & " requested (serial number " & m_iSerialNumber & ", program " & m_iProgCode & ")")
            RaiseEvent QueryServerLanguageList(aServerList)
            If aServerList.Count = 0 Then
                RaiseEvent Info("No language list from the language service")
                Return -1
            End If

            For Each strServerLanguage In aServerList
                If String.Equals(strServerLanguage.Trim, strLanguage, StringComparison.OrdinalIgnoreCase) Then bOffered = True
            Next
            If Not bOffered Then
                RaiseEvent Info("The language service does not offer " & strLanguage)
                Return -2
            End If

            Dim aDictionary As Dictionary(Of String, String) = ReadLanguageFile(strLanguage)
            If aDictionary Is Nothing Then Return -3

            Dim bSame As Boolean = String.Equals(strLanguage, m_strLanguage, StringComparison.OrdinalIgnoreCase) _
                                   AndAlso aDictionary.Count = m_LanguageDictionary.Count
            If bSame Then
                Dim strText As String = Nothing
                For Each aEntry As KeyValuePair(Of String, String) In aDictionary
                    If Not (m_LanguageDictionary.TryGetValue(aEntry.Key, strText) AndAlso strText = aEntry.Value) Then
                        bSame = False
                        Exit For
                    End If
                Next
            End If

            m_strLanguage = strLanguage
            m_LanguageDictionary = aDictionary
            If bSame Then Return 1
            Return 0
        End Function

        ''' <summary>
        ''' The texts of the language file of strLanguage, or Nothing when there is no such file or
        ''' it can't be read. The file name is matched without regard to case, as on Windows.
        ''' </summary>
        Private Function ReadLanguageFile(ByVal strLanguage As String) As Dictionary(Of String, String)
            Dim strFilename As String = Nothing
            Dim strLine As String
            Dim iPos As Integer

            Try
                For Each strFile As String In Directory.GetFiles(m_strPath, "*" & LANGUAGEFILEEXTENSION)
                    If String.Equals(Path.GetFileName(strFile), strLanguage & LANGUAGEFILEEXTENSION, StringComparison.OrdinalIgnoreCase) Then
                        strFilename = strFile
                    End If
                Next
                If strFilename Is Nothing Then
                    RaiseEvent Info("No language file " & strLanguage & LANGUAGEFILEEXTENSION & " in " & m_strPath)
                    Return Nothing
                End If

                Dim aDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each strLine In File.ReadAllLines(strFilename, Encoding.UTF8)
                    strLine = strLine.TrimStart
                    If strLine.Length = 0 OrElse strLine.StartsWith(";") OrElse strLine.StartsWith("#") Then Continue For
                    iPos = strLine.IndexOf("="c)
                    If iPos > 0 Then
                        aDictionary(strLine.Substring(0, iPos).Trim) = strLine.Substring(iPos + 1).TrimStart
                    End If
                Next
                RaiseEvent Info(aDictionary.Count & " texts read from " & strFilename)
                Return aDictionary

            Catch ex As Exception
                RaiseEvent Info("Language file " & strLanguage & LANGUAGEFILEEXTENSION & " not read: " & ex.Message)
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
