''' <summary>
''' Hotkeys for the whole desktop, each under a name ("Group0", "Group1"), registered with Windows
''' (RegisterHotKey) on a window of their own; a pressed one raises HotKeyPressed with its name. The
''' modifiers are Windows' flags: ALT = 1, CTRL = 2, SHIFT = 4. Where user32 is missing (Mono) a
''' hotkey can't be registered: the failure is caught and the key does nothing.
''' </summary>
Public Class clsHotKey
    Inherits NativeWindow

    Private Const WM_HOTKEY As Integer = &H312

    Private Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean

    Public Event HotKeyPressed(ByVal strName As String)

    ' The hotkey id of a name is its place in this list + 1; m_lstActive holds the names set and not removed.
    Private m_lstNames As New List(Of String)
    Private m_lstActive As New List(Of String)

    Public Sub New()
        CreateHandle(New CreateParams With {.Caption = ""})
    End Sub

    ''' <summary>
    ''' Registers iKey (a Keys value) with the modifier flags under strName, in place of what strName
    ''' had. False when Windows refuses it (another program holds the key) or user32 is missing.
    ''' </summary>
    Public Function AddHotKey(ByVal strName As String, ByVal iKey As Integer, ByVal iModifier As Integer) As Boolean
        RemoveHotKey(strName)
        If Not m_lstNames.Contains(strName) Then m_lstNames.Add(strName)
        m_lstActive.Add(strName)
        Try
            Return RegisterHotKey(Handle, m_lstNames.IndexOf(strName) + 1, iModifier, iKey)
        Catch ex As Exception
            ConsoleWrite("hotkey " & strName & " not registered: " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub RemoveHotKey(ByVal strName As String)
        If Not m_lstActive.Remove(strName) Then Exit Sub
        Try
            UnregisterHotKey(Handle, m_lstNames.IndexOf(strName) + 1)
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_HOTKEY AndAlso m.WParam.ToInt32 >= 1 AndAlso m.WParam.ToInt32 <= m_lstNames.Count AndAlso m_lstActive.Contains(m_lstNames(m.WParam.ToInt32 - 1)) Then
            RaiseEvent HotKeyPressed(m_lstNames(m.WParam.ToInt32 - 1))
        End If
        MyBase.WndProc(m)
    End Sub
End Class
