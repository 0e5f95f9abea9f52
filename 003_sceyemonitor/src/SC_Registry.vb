' Wraps the Win32 ANSI registry API to create keys, write string or DWORD values, read a value
' back as text, and list the subkeys or value names of a key. SetRegBasePath stores a prefix in
' gBasePath. GetSettingEx and SaveSettingEx put that prefix in front of group and section, always
' under HKEY_CURRENT_USER, so it must be set before they are called. SCCreateNewSection and
' SCSaveSetting take the root handle from the caller. Get_SubFolders and Get_KeyValues open paths
' directly under HKEY_CURRENT_USER and share the module-level RetVal for their API results. Every
' handle that opens is closed before returning, and write functions return 0 on success, a Win32
' error code, or -1 for an unsupported type.
Option Strict Off
Option Explicit On
Imports Microsoft.win32
Module SC_Registry

    ' Allow registry keys to be created or deleted.
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hkey As Integer) As Integer
    ''' <summary>
    ''' Reports the name and data of the value at dwIndex; lpcbValueName and lpcbData are in/out
    ''' sizes that the call overwrites, so callers reset them before each call.
    ''' </summary>
    Private Declare Function RegEnumValue Lib "advapi32.dll" Alias "RegEnumValueA" (ByVal hkey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Byte, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hkey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal lpSecurityAttributes As Integer, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hkey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer

    ' Allow registry keys to be accessed; created, queried, and/or updated.
    Private Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' The same RegQueryValueExA entry is declared three times, with lpData typed as a string
    ''' buffer, a ByRef Integer or a plain pointer, so each call site can pass the kind of buffer it
    ''' needs.
    ''' </summary>
    Private Declare Function RegQueryValueExLong Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' Passing 0 for lpData asks only for the value's type and byte size, which GetSettingEx uses
    ''' to size its read buffer.
    ''' </summary>
    Private Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As Integer, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' cbData is a byte count; for REG_SZ the callers pass the text length plus one for the
    ''' terminating null.
    ''' </summary>
    Private Declare Function RegSetValueExString Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByVal dwType As Integer, ByVal lpValue As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByVal dwType As Integer, ByRef lpValue As Integer, ByVal cbData As Integer) As Integer


    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hkey As Integer, ByVal lpSubKey As String) As Integer
    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hkey As Integer, ByVal lpValueName As String) As Integer

    ' Used for registry key enumeration.
    Private Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hkey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByVal cbName As Integer) As Integer

    ''' <summary>
    ''' Predefined registry root handles; any of them can be passed as hkey to SCCreateNewSection or
    ''' SCSaveSetting.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005
    Public Const HKEY_DYN_DATA As Integer = &H80000006
    ''' <summary>
    ''' Path prefix ending in a backslash, set by SetRegBasePath and prepended to group and section
    ''' by GetSettingEx and SaveSettingEx.
    ''' </summary>
    Private gBasePath As String

    Private Enum KeyAccess
        KEY_CREATE_LINK = &H20
    End Enum
    ''' <summary>
    ''' Access masks; each function requests only the rights it uses, such as KEY_QUERY_VALUE for
    ''' reading or KEY_CREATE_SUB_KEY Or KEY_SET_VALUE for writing.
    ''' </summary>
    Private Const KEY_CREATE_SUB_KEY As Integer = &H4
    Private Const KEY_QUERY_VALUE As Integer = &H1
    Private Const KEY_SET_VALUE As Integer = &H2
    Private Const KEY_WRITE As Integer = &H20006
    Private Const KEY_READ As Integer = &H20019
    Private Const KEY_NOTIFY As Integer = &H10
    Private Const KEY_EXECUTE As Integer = &H20019
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_ALL_ACCESS As Integer = &HF003F
    Private Const REG_SZ As Integer = &H1
    Private Const REG_DWORD As Integer = &H4
    Private Const REG_OPTION_NON_VOLATILE As Short = 0
    ''' <summary>
    ''' Returned when a supplied buffer is too small, with the size argument then holding the size
    ''' needed.
    ''' </summary>
    Private Const ERROR_MORE_DATA As Integer = 234

    ''' <summary>
    ''' Holds the last API result in Get_SubFolders and Get_KeyValues; any nonzero value ends their
    ''' loops.
    ''' </summary>
    Private RetVal As Integer

    ''' <summary>
    ''' Creates Section under hkey, including any missing intermediate keys, or opens it if it
    ''' exists, then closes the handle at once. Returns the Win32 result, 0 on success.
    ''' </summary>
    Public Function SCCreateNewSection(ByRef hkey As Integer, ByRef Section As String) As Integer
        Dim phkResult, lpdwDisposition, lResult As Integer

        lResult = RegCreateKeyEx(hkey, Section, 0, vbNullString, REG_OPTION_NON_VOLATILE, KEY_CREATE_SUB_KEY, 0, phkResult, lpdwDisposition)
        If lResult = 0 Then
            'Success
            Call RegCloseKey(phkResult)
        End If

        SCCreateNewSection = lResult
    End Function

    ''' <summary>
    ''' Writes Setting as value Key under hkey\Section, creating the key if needed. Only a Boolean
    ''' False in SaveAsString selects DWORD storage; an omitted or any other SaveAsString stores
    ''' text.
    ''' </summary>
    Public Function SCSaveSetting(ByRef hkey As Integer, ByRef Section As String, ByRef Key As String, ByRef Setting As Object, Optional ByRef SaveAsString As Object = Nothing) As Integer
        Dim lpdwDisposition, lResult, lpValue As Integer
        Dim phkResult As Integer
        Dim bool_string As Boolean
        Dim ValueString As String

        If IsNothing(SaveAsString) Then
            bool_string = True
        Else
            If VarType(SaveAsString) = VariantType.Boolean Then
                bool_string = SaveAsString
            Else
                bool_string = True
            End If
        End If
        'Create/Open the Application Key under VB and VB Programs
        lResult = RegCreateKeyEx(hkey, Section, 0, vbNullString, REG_OPTION_NON_VOLATILE, KEY_CREATE_SUB_KEY Or KEY_SET_VALUE, 0, phkResult, lpdwDisposition)

        ' The key is created or opened before the type is checked, so an unsupported type in DWORD
        ' mode still leaves the key in place and returns -1.
        If lResult = 0 Then 'Success
            If Not bool_string Then
                Select Case VarType(Setting)
                    Case VariantType.Integer

                        ' Len of an Integer is 4, the size of a REG_DWORD; a Short is widened to
                        ' the same 4-byte value in the next case.
                        lpValue = CInt(Setting)
                        lResult = RegSetValueExLong(phkResult, Key, 0, REG_DWORD, lpValue, Len(lpValue))
                    Case VariantType.Short

                        lpValue = CInt(Setting)
                        lResult = RegSetValueExLong(phkResult, Key, 0, REG_DWORD, lpValue, Len(lpValue))

                    Case Else
                        ' Unsupported Type
                        lResult = -1
                End Select
            ElseIf bool_string = True Then   'bool_string = True
                Dim lpValueString As String
                lpValueString = CStr(Setting)
                ' The byte count includes the terminating null: for "abc" Len is 3 and 4 bytes are
                ' written.
                lResult = RegSetValueExString(phkResult, Key, 0, REG_SZ, lpValueString, Len(lpValueString) + 1)
            End If
            ' Reached on every branch inside the success check, since the handle exists only when
            ' the create call returned 0.
            Call RegCloseKey(phkResult)
        End If
        SCSaveSetting = lResult

    End Function

    ''' <summary>
    ''' Lists the names of the direct subkeys of StartFolder under HKEY_CURRENT_USER. If the key
    ''' cannot be opened or has no subkeys, the result is a one-element array whose element was
    ''' never assigned.
    ''' </summary>
    Public Function Get_SubFolders(ByVal StartFolder As String)

        'use this to return an array of sub folder names in a reg key folder
        Dim Value, Datelength, Datatype, sfolder, retArray() As String
        Dim hkey As Integer
        Dim valueindex As Integer
        Dim folderIndex As Integer

        ReDim retArray(0)

        'open the key
        RetVal = RegOpenKeyEx(HKEY_CURRENT_USER, StartFolder, 0, KEY_ENUMERATE_SUB_KEYS, hkey)

        ' Any nonzero code means the open failed; no handle exists, so the function returns
        ' without closing one.
        If RetVal Then
            Get_SubFolders = retArray.Clone()
            Exit Function
        End If

        ' Enumerates by index from 0; once the index passes the last subkey RegEnumKey returns a
        ' nonzero code, which ends the loop.
        Do
            'set up buffer
            Value = Space(255)

            'get folder names
            RetVal = RegEnumKey(hkey, folderIndex, Value, Len(Value))

            'break on error
            If RetVal Then Exit Do

            'save the value
            ReDim Preserve retArray(folderIndex)
            ' The array is grown to folderIndex before the increment, so UBound equals the index
            ' just read: the third subkey (index 2) lands in retArray(2).
            folderIndex = folderIndex + 1
            ' The API writes a null-terminated name into the 255-space buffer; the null and
            ' everything after it are cut off.
            retArray(UBound(retArray)) = Left$(Value, InStr(1, Value, vbNullChar) - 1)

        Loop

        'close the key
        Call RegCloseKey(hkey)

        Get_SubFolders = retArray.Clone()

    End Function

    ''' <summary>
    ''' Lists the value names, not their data, in StartFolder under HKEY_CURRENT_USER, with the same
    ''' result shape as Get_SubFolders: a one-element array with an unassigned element when the key
    ''' cannot be opened or holds no values.
    ''' </summary>
    Public Function Get_KeyValues(ByVal StartFolder As String)

        'use this to return an array of keys in a reg key folder
        Dim Value, sfolder, retArray() As String
        Dim Datelength, Datatype, Datasize As Integer
        Dim byteArray(255) As Byte
        Dim hkey As Integer
        Dim valueindex As Integer

        ReDim retArray(0)

        'open the key
        RetVal = RegOpenKeyEx(HKEY_CURRENT_USER, StartFolder, 0, KEY_QUERY_VALUE, hkey)

        If RetVal <> 0 Then
            Get_KeyValues = retArray.Clone()
            Exit Function
        End If

        Do

            'set up buffers
            Value = Space(255)
            ' Datelength goes in as the buffer capacity and comes back as the name length, so it
            ' is reset for every index.
            Datelength = Len(Value)

            'enumerate values
            Datasize = UBound(byteArray) + 1
            ' Each value's data is read into byteArray and then dropped; only the name is kept.
            RetVal = RegEnumValue(hkey, valueindex, Value, Datelength, 0, Datatype, byteArray(0), Datasize)
            ' Example: a value holding 1000 bytes returns 234 with Datasize set to 1000, so
            ' byteArray becomes 0 to 999 and the same index is read again. The enlarged buffer
            ' stays for later values, and Datelength is reset because the first call changed it.
            If RetVal = ERROR_MORE_DATA Then
                ' Grow the data buffer to the reported size and read the same value again.
                ReDim byteArray(Datasize - 1)
                Datelength = Len(Value)
                RetVal = RegEnumValue(hkey, valueindex, Value, Datelength, 0, Datatype, byteArray(0), Datasize)
            End If

            'break on error
            If RetVal <> 0 Then Exit Do

            'save the value
            ReDim Preserve retArray(valueindex)
            valueindex = valueindex + 1
            retArray(UBound(retArray)) = Left$(Value, InStr(1, Value, vbNullChar) - 1)

        Loop

        'close the key
        Call RegCloseKey(hkey)

        Get_KeyValues = retArray.Clone()

    End Function
    'UPGRADE_NOTE: Default wurde hochgestuft in Default_Renamed. Klicken Sie hier, um weitere Informationen zu erhalten.
    Public Function GetSettingEx(ByRef group As String, ByRef Section As String, ByRef Key As String, ByRef Default_Renamed As String) As String
        ' Reads gBasePath & group & "\" & Section, value Key, under HKEY_CURRENT_USER and returns
        ' it as text, with a REG_DWORD turned into its decimal string. Default_Renamed is returned
        ' only when the key cannot be opened; once it opens, a missing value or another type
        ' yields the blank sRet.
        Dim lResult, lDataSizeL, lKeyValueL, lKeyTypeL As Integer
        Dim hKey As Integer
        Dim sRet As String
        Dim sInit As String
        'UPGRADE_NOTE: sTemp wurde aktualisiert, um den von Visual Basic zulässigen Umfang zu gewährleisten. Klicken Sie hier, um weitere Informationen zu erhalten.
        Dim sTemp As String

        sTemp = Default_Renamed

        sRet = ""
        ' lResult briefly holds the root handle before it is reused for the open result.
        lResult = HKEY_CURRENT_USER

        ' Section is ByRef, so the caller's variable now holds the full path: base
        ' "Software\Tool\", group "App" and Section "Win" give "Software\Tool\App\Win".
        Section = gBasePath & group & "\" & Section

        'Open the KEY
        lResult = RegOpenKeyEx(lResult, Section, 0, KEY_QUERY_VALUE, hKey)

        If lResult = 0 Then 'SUCCESS

            ' Get Size of Key
            lResult = RegQueryValueExNULL(hKey, Key, 0, lKeyTypeL, 0, lDataSizeL)


            ' lDataSizeL now holds the stored byte count including the terminating null, and
            ' lKeyTypeL the value's type.
            If lResult = 0 Then ' Success

                Select Case lKeyTypeL
                    Case REG_SZ 'String 
                        ' The buffer is filled with nulls to exactly the reported size; for a
                        ' stored "abc" lDataSizeL is 4, and Left then drops the final null to give
                        ' "abc".
                        sInit = New String(CChar(vbNullChar), lDataSizeL)

                        lResult = RegQueryValueExString(hKey, Key, 0, lKeyTypeL, sInit, lDataSizeL)
                        If lResult = 0 Then
                            ' A zero size would make Left's length -1, which raises an error, so
                            ' that case is handled separately.
                            If (lDataSizeL > 0) Then
                                sRet = Left(sInit, lDataSizeL - 1)
                            Else
                                sRet = ""
                            End If
                        End If

                    Case REG_DWORD
                        lResult = RegQueryValueExLong(hKey, Key, 0, lKeyTypeL, lKeyValueL, lDataSizeL)
                        If lResult = 0 Then
                            ' With Option Strict Off the Integer converts implicitly to its
                            ' decimal string, so 42 becomes "42".
                            sRet = lKeyValueL
                        End If
                    Case Else
                        ' The -1 is not returned; sRet stays blank for any other value type.
                        lResult = -1
                End Select

            End If

            ' Return Default value
            sTemp = sRet

            Call RegCloseKey(hKey)

        End If
        GetSettingEx = sTemp

    End Function

    ''' <summary>
    ''' Writes Setting as text under HKEY_CURRENT_USER\gBasePath\group\Section, creating missing
    ''' keys, and returns 0 on success or the Win32 error code. As in GetSettingEx, the caller's
    ''' Section variable is replaced by the full path.
    ''' </summary>
    Public Function SaveSettingEx(ByRef group As String, ByRef Section As String, ByRef Key As String, ByRef Setting As Object) As Integer
        Dim lResult, lpdwDisposition, lpValue As Integer
        Dim hKey As Integer
        Dim sString As String
        Dim lBasePath As Integer
        Dim phkResult As Integer
        Dim bool_string As Boolean
        bool_string = True


        lBasePath = HKEY_CURRENT_USER

        Section = gBasePath & group & "\" & Section
        lResult = RegCreateKeyEx(lBasePath, Section, 0, vbNullString, REG_OPTION_NON_VOLATILE, KEY_CREATE_SUB_KEY Or KEY_SET_VALUE, 0, phkResult, lpdwDisposition)

        If lResult = 0 Then 'Success

            Select Case bool_string
                Case True
                    ' CStr gives the stored form, so a number is saved as its decimal text, which
                    ' GetSettingEx later returns unchanged.
                    sString = CStr(Setting)
                    lResult = RegSetValueExString(phkResult, Key, 0, REG_SZ, sString, Len(sString) + 1)
                Case Else
                    Select Case VarType(Setting)
                        Case VariantType.Integer
                            lpValue = CInt(Setting)
                            lResult = RegSetValueExLong(phkResult, Key, 0, REG_DWORD, lpValue, 4)
                        Case VariantType.Short
                            lpValue = CInt(Setting)
                            lResult = RegSetValueExLong(phkResult, Key, 0, REG_DWORD, lpValue, Len(lpValue))
                        Case Else
                            ' Unsupported Type
                            lResult = -1
                    End Select
            End Select
            ' Closed only inside the success check, where the handle exists.
            Call RegCloseKey(phkResult)
        End If
        SaveSettingEx = lResult

    End Function

    Public Sub SetRegBasePath(ByRef pfad As String)

        gBasePath = pfad

        ' A backslash is appended only when missing: "Software\Tool" becomes "Software\Tool\",
        ' while "Software\Tool\" is kept, so joined paths get no doubled separator.
        If Right(gBasePath, 1) <> "\" Then gBasePath = gBasePath & "\"

    End Sub

    Public Sub WriteLogFile(ByVal out As String, Optional ByVal level As Integer = 3)

    End Sub

End Module
