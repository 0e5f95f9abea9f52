''' <summary>
''' Reads, writes and deletes string values, and deletes, renames and copies keys in the registry.
''' Paths are relative to a per-instance default path under HKEY_CURRENT_USER, unless
''' bNotDefaultPath lets the caller pass an absolute path that may start with HKLM or HKCU. Each
''' public method builds its key name from SceyeDefaultPath and SubKey, opens or creates the key,
''' acts on it and closes it. Profiles are numbered subkeys whose #ProfileName value marks them as
''' used. Log reports through the Info event only after SetLogStyle switches logging on, because
''' m_LogStyle starts at the silent style.
''' </summary>
Public Class ClsRegistry

    ''' <summary>
    ''' Raises Info only when the log style is LOGSTYLEEVENT. LogType 0 adds an Info prefix and 1
    ''' adds an Error prefix; any other LogType, such as the -1 of LOGSTYLENOTHING, raises nothing.
    ''' Callers pass the style constants as LogType, so LOGSTYLEEVENT means an info line.
    ''' </summary>
    Private Sub Log(ByVal message As String, Optional ByVal LogType As Integer = 0)
        Select Case m_LogStyle
            Case LOGSTYLENOTHING

            Case LOGSTYLEEVENT
                If LogType = 0 Then
                    RaiseEvent Info("ClsRegistry - Info : " & message)
                ElseIf LogType = 1 Then
                    RaiseEvent Info("ClsRegistry - Error: " & message)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Removes SubKey and its whole subtree below the default path, adding a backslash only when
    ''' SubKey lacks one. Any exception is caught and ignored, including the ArgumentException that
    ''' DeleteSubKeyTree throws for a missing key.
    ''' </summary>
    Public Function DeleteRegistryFolder(ByVal SubKey As String) As Integer

        Try

            If SubKey.StartsWith("\") Then
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SceyeDefaultPath & SubKey)
            Else
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SceyeDefaultPath & "\" & SubKey)
            End If


        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the string stored under ValueName, or DefaultValue when either the key or the value
    ''' is missing. The key is opened read-only and closed before the value is returned.
    ''' </summary>
    Public Function GetStrValue(ByVal SubKey As String, ByVal ValueName As String, ByVal DefaultValue As String, Optional ByVal bNotDefaultPath As Boolean = False) As String
        Dim reg As Microsoft.Win32.RegistryKey
        Dim ValueString As String

        If Not bNotDefaultPath Then

            If SubKey.Length = 0 Then
                reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SceyeDefaultPath)
            Else
                If SubKey.StartsWith("\") Then
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SceyeDefaultPath & SubKey)
                Else
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SceyeDefaultPath & "\" & SubKey)
                End If
            End If

        Else
            ' With bNotDefaultPath the path is absolute. Substring(5) drops the hive prefix and
            ' its backslash, so "HKLM\Software\X" opens Software\X under LocalMachine. A path
            ' without a prefix is opened under CurrentUser.
            If SubKey.StartsWith("HKLM") Then
                reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey.Substring(5))
            Else
                If SubKey.StartsWith("HKCU") Then
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey.Substring(5))
                Else
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey)
                End If
            End If
        End If

        If reg Is Nothing Then

            ' LogType -1 raises no event, so only the DefaultValue line below can reach Info.
            Log("Key not found: " & SceyeDefaultPath & SubKey & " , Value: " & ValueName, -1)
            Log("DefaultValue : " & DefaultValue, LOGSTYLEEVENT)
            Return DefaultValue

        End If

        ' GetValue substitutes DefaultValue for an absent value, and CStr turns non-string data,
        ' such as a DWORD, into text.
        ValueString = CStr(reg.GetValue(ValueName, DefaultValue))
        reg.Close()
        reg = Nothing
        Log("GetValue     : " & SceyeDefaultPath & SubKey & "ValueName: " & ValueName & " , Value: " & ValueString, 0)
        GetStrValue = ValueString

    End Function

    ''' <summary>
    ''' Removes one value from a key. A missing key is created first, so the key exists after the
    ''' call even when there was nothing to delete.
    ''' </summary>
    Public Sub DeleteStrValue(ByVal SubKey As String, ByVal ValueName As String, Optional ByVal bNotDefaultPath As Boolean = False)
        Dim reg As Microsoft.Win32.RegistryKey
        Dim keyName As String


        If Not bNotDefaultPath Then
            If SubKey = "" Then
                keyName = SceyeDefaultPath
            Else
                If SubKey.StartsWith("\") Then
                    keyName = SceyeDefaultPath & SubKey
                Else
                    keyName = SceyeDefaultPath & "\" & SubKey
                End If
            End If
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName, True)
            If reg Is Nothing Then
                Log("Key not found: " & keyName, LOGSTYLENOTHING)

                reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyName)
                Log("Key created  : " & keyName, LOGSTYLEEVENT)

            End If

            ' DeleteValue throws when the value is absent; catching it makes deleting a missing
            ' value a silent no-op.
            Try
                reg.DeleteValue(ValueName)
            Catch ex As Exception

            End Try

        Else

            If SubKey.StartsWith("HKLM") Then
                reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey.Substring(5), True)
            Else
                If SubKey.StartsWith("HKCU") Then
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey.Substring(5), True)
                Else
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                End If
            End If

            If reg Is Nothing Then
                Log("Key not found: " & SubKey, LOGSTYLENOTHING)

                If SubKey.StartsWith("HKLM") Then
                    reg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SubKey.Substring(5))
                Else
                    If SubKey.StartsWith("HKCU") Then
                        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey.Substring(5))
                    Else
                        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey)
                    End If
                End If

                Log("Key created  : " & SubKey, LOGSTYLEEVENT)

            End If
            Try
                reg.DeleteValue(ValueName)
            Catch ex As Exception

            End Try

        End If

        ' Both branches leave reg on an open writable key, so one Flush and Close here finishes
        ' either path.
        reg.Flush()
        reg.Close()

    End Sub

    ''' <summary>
    ''' Stores Value as a string, creating the key and any missing parent keys when needed. The path
    ''' rules are the same as in DeleteStrValue.
    ''' </summary>
    Public Sub WriteStrValue(ByVal SubKey As String, ByVal ValueName As String, ByVal Value As String, Optional ByVal bNotDefaultPath As Boolean = False)
        Dim reg As Microsoft.Win32.RegistryKey
        Dim keyName As String

        If Not bNotDefaultPath Then
            If SubKey = "" Then
                keyName = SceyeDefaultPath
            Else
                If SubKey.StartsWith("\") Then
                    keyName = SceyeDefaultPath & SubKey
                Else
                    keyName = SceyeDefaultPath & "\" & SubKey
                End If
            End If

            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName, True)

            If reg Is Nothing Then
                Log("Key not found: " & keyName, LOGSTYLENOTHING)
                reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyName)
                Log("Key created  : " & keyName, LOGSTYLEEVENT)
            End If
            ' Passing a String to SetValue stores a REG_SZ value and replaces any existing value
            ' of that name.
            reg.SetValue(ValueName, Value)
            Log("SetValue " & keyName & " ValueName: " & ValueName & " , Value : " & Value)

        Else

            If SubKey.StartsWith("HKLM") Then
                    reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey.Substring(5), True)
                Else
                    If SubKey.StartsWith("HKCU") Then
                        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey.Substring(5), True)
                    Else
                        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                    End If
                End If

                If reg Is Nothing Then
                    Log("Key not found: " & SubKey, LOGSTYLENOTHING)

                    If SubKey.StartsWith("HKLM") Then
                        reg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SubKey.Substring(5))
                    Else
                        If SubKey.StartsWith("HKCU") Then
                            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey.Substring(5))
                        Else
                            reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey)
                        End If
                    End If

                    Log("Key created  : " & SubKey, LOGSTYLEEVENT)

                End If

                reg.SetValue(ValueName, Value)
                Log("SetValue " & SubKey & " ValueName: " & ValueName & " , Value : " & Value)

            End If

            reg.Flush()
            reg.Close()

    End Sub

    Public Event Info(ByVal InfoText As String)

#If ALRIRIO Then
    ''' <summary>
    ''' The ALRIRIO compilation constant selects the starting default path; the constructor that
    ''' takes a path replaces it for one instance.
    ''' </summary>
    Dim SceyeDefaultPath As String = "Software\Telratro\sceye5\AlriRio"
#Else
    Dim SceyeDefaultPath As String = "Software\Telratro\sceye5\Sceye-Presenter"
#End If
    ''' <summary>
    ''' These styles also serve as LogType arguments to Log, where -1 is dropped and 0 is reported
    ''' as Info.
    ''' </summary>
    Const LOGSTYLENOTHING As Integer = -1 ' Logging style
    Const LOGSTYLEEVENT As Integer = 0 ' Logging style
    Dim m_LogStyle As Integer = LOGSTYLENOTHING

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal mySceyeDefaultPath As String)
        MyBase.New()
        SceyeDefaultPath = mySceyeDefaultPath
    End Sub

    Public Function GetProfileName(ByVal index As Integer) As String

        ' The format "0#" pads the index to two digits, so index 5 reads key Profile_05. The
        ' method returns "###EMPTY###" when either the key or its #ProfileName value is absent.
        Return GetStrValue("Profile_" & index.ToString("0#"), "#ProfileName", "###EMPTY###", False)

    End Function

    ''' <summary>
    ''' Scans down from 99 to the highest used profile and returns the slot after it. With 00 to 04
    ''' used it stops at 4 and returns 5. With 00 and 07 used it returns 8, so the gap is not
    ''' reused. With none used, profileIndex ends at -1 and 0 is returned.
    ''' </summary>
    Public Function GetNextFreeProfileIndex() As Integer
        Dim res As String
        Dim profileIndex As Integer
        profileIndex = 99
        Do
            res = GetProfileName(profileIndex)
            If res <> "###EMPTY###" Then
                Exit Do
            End If
            profileIndex = profileIndex - 1
            If profileIndex < 0 Then
                Exit Do
            End If
        Loop
        Return profileIndex + 1
    End Function

    ''' <summary>
    ''' Gives a key below the default path a new name: its values and subkeys are copied to
    ''' NewSubKey, then SubKey is deleted. A missing SubKey changes nothing.
    ''' </summary>
    Public Sub RenameSubKey(ByVal SubKey As String, ByVal NewSubKey As String)
        ' TrimStart accepts SubKey with or without a leading backslash without producing a double
        ' separator.
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SceyeDefaultPath & "\" & SubKey.TrimStart("\"c))
        If reg Is Nothing Then
            Log("Key not found: " & SceyeDefaultPath & "\" & SubKey, 1)
            Exit Sub
        End If
        Dim newReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SceyeDefaultPath & "\" & NewSubKey.TrimStart("\"c))
        CopyKey(reg, newReg)
        newReg.Close()
        reg.Close()
        ' The source is deleted only after the copy finishes and both handles are closed. If
        ' copying throws, this line is not reached and SubKey stays in place.
        DeleteRegistryFolder(SubKey)
        Log("Key renamed  : " & SubKey & " -> " & NewSubKey)
    End Sub

    ''' <summary>
    ''' Copies each value with its original value kind, then recurses depth-first into every subkey,
    ''' creating it under newReg. Values in newReg with the same names are overwritten; its other
    ''' contents are kept.
    ''' </summary>
    Private Shared Sub CopyKey(ByVal reg As Microsoft.Win32.RegistryKey, ByVal newReg As Microsoft.Win32.RegistryKey)
        For Each ValueName As String In reg.GetValueNames()
            newReg.SetValue(ValueName, reg.GetValue(ValueName), reg.GetValueKind(ValueName))
        Next
        For Each KeyName As String In reg.GetSubKeyNames()
            Dim subReg As Microsoft.Win32.RegistryKey = reg.OpenSubKey(KeyName)
            Dim newSubReg As Microsoft.Win32.RegistryKey = newReg.CreateSubKey(KeyName)
            CopyKey(subReg, newSubReg)
            newSubReg.Close()
            subReg.Close()
        Next
    End Sub

    ''' <summary>
    ''' LOGSTYLEEVENT turns on Info events. Any other number silences Log, because Log reports only
    ''' for LOGSTYLEEVENT.
    ''' </summary>
    Public Sub SetLogStyle(ByVal LogStyle As Integer)
        m_LogStyle = LogStyle
    End Sub

End Class
