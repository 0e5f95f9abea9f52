' Shows a USB-unplug message dialog and closes it once sceyeform.StillConnected returns 0. On
' load, the message text is read from a per-user registry value through Load_String, and a
' one-second timer is started. Each timer tick polls the connection state and shuts the dialog
' down.
Option Strict Off
Option Explicit On
Partial Friend Class Dialog_USBunplug
	Inherits System.Windows.Forms.Form
	
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hkey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hkey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As Integer, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hkey As Integer) As Integer

    Const REG_SZ = 1
    Const REG_DWORD = 4

    Const REG_OPTION_NON_VOLATILE As Short = 0

	Private Sub OKButton_Click()
		Me.Close()
	End Sub
	
    Private Sub Dialog_USBunplug_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sText As String
        sText = Me.Load_String("USB-Unplug")
        ' An empty result means the value could not be read, so the text already set on Text1
        ' stays in place.
        If sText <> "" Then
            Me.Text1.Text = sText
        End If
        ' The interval is in milliseconds, so the connection is checked once a second.
        Me.Timer1.Interval = 1000
        Me.Timer1.Enabled = True
    End Sub

    Private Function Load_String(ByRef Key As String) As String
        Dim lResult As Integer
        Dim lKeyValue As Integer
        Dim sTemp As String
        Dim sKey As String
        sTemp = ""
        sKey = "Software\TelraTro\sceye5\sceye_messages" ' messages are stored locally on the user's machine
        Dim lRegResult As Integer
        Dim lValueType As Integer
        Dim lDataBufferSize As Integer
        Dim strPath As String
        Dim RetVal As String
        strPath = ""

        ' The key is opened under HKEY_CURRENT_USER and access mask 1 is KEY_QUERY_VALUE, so the
        ' messages are read per user and only read.
        lRegResult = RegOpenKeyEx(HKEY_CURRENT_USER, sKey, 0, 1, lKeyValue) 'Try to access the key

        If lRegResult = 0 Then
            ' Passing 0 as the data pointer makes this first query return only the type and the
            ' size in bytes, including the terminating null.
            lRegResult = RegQueryValueExNULL(lKeyValue, Key, 0, lValueType, 0, lDataBufferSize) 'Then, get the type of variable stored in this key (string, DWORD...)

            If lRegResult = 0 Then
                ' The buffer is filled with nulls to the reported size, so the second query has
                ' room for the whole value.
                RetVal = New String(Chr(0), lDataBufferSize)
                lRegResult = RegQueryValueExString(lKeyValue, Key, 0, REG_SZ, RetVal, lDataBufferSize) 'Get the value of the key

                If lRegResult = 0 Then
                    If lDataBufferSize > 0 Then
                        ' The trailing null is dropped. For a stored "Unplug", the size is 7 and
                        ' Left keeps 6 characters.
                        strPath = Strings.Left(RetVal, lDataBufferSize - 1)
                    Else
                        strPath = ""
                    End If
                End If

            End If

            ' If either query fails, strPath is still "" here, so the caller gets an empty string.
            sTemp = strPath
            lRegResult = RegCloseKey(lKeyValue) 'Close the key

        End If

        Load_String = sTemp
    End Function

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		If sceyeform.StillConnected() = 0 Then
			' The timer is disabled before closing so that no further tick runs against a closing
			' form.
			Me.Timer1.Enabled = False
			Me.Close()
		End If
	End Sub
End Class
