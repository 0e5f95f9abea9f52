' The registration Cam's ComRegisterFunction/ComUnregisterFunction call (regasm runs them when the assembly is
' registered for COM): the keys under HKEY_CLASSES_ROOT\CLSID\{class id} that make a COM class an ActiveX control
' for hosts such as VB6 and aximp. Mono has no COM and no regasm, so nothing calls these here.
Imports Microsoft.Win32

Friend Module ComRegistration

    ' OLEMISC flags of the control: recompose on resize, activate when visible, inside-out, set client site first.
    Private Const OLEMISC_FLAGS As Integer = &H1 Or &H80 Or &H100 Or &H20000

    Public Sub RegisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClassKey(t))
            key.CreateSubKey("Control").Close()
            key.CreateSubKey("MiscStatus").SetValue("", OLEMISC_FLAGS.ToString())
            key.CreateSubKey("TypeLib").SetValue("", Runtime.InteropServices.Marshal.GetTypeLibGuidForAssembly(t.Assembly).ToString("B"))
            Dim v As Version = t.Assembly.GetName().Version
            key.CreateSubKey("Version").SetValue("", v.Major & "." & v.Minor)
        End Using
    End Sub

    Public Sub UnregisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassKey(t), True)
            If key Is Nothing Then Return
            For Each strName As String In {"Control", "MiscStatus", "TypeLib", "Version"}
                key.DeleteSubKeyTree(strName, False)
            Next
        End Using
    End Sub

    Private Function ClassKey(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B")
    End Function

End Module
