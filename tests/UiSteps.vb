Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' The steps the VB tests take on a program's windows, written once: linked into every VB test project by
''' tests/Directory.Build.props. WaitFor only reports; the caller asserts on it.
''' </summary>
Friend Module UiSteps
    Sub Pump(ms As Integer)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    Function WaitFor(condition As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            If condition() Then Return True
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
        Return condition()
    End Function

    ''' <summary>Once a visible form with the title appears (a modal dialog), acts on it as the user would.</summary>
    Sub Answer(title As String, act As Action(Of Form))
        Answer(Function(f) f.Text = title, act)
    End Sub

    ''' <summary>Once a visible form that fits appears (a modal dialog), acts on it as the user would (until then, or
    ''' until the returned timer is disposed).</summary>
    Function Answer(fits As Func(Of Form, Boolean), act As Action(Of Form)) As IDisposable
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Visible AndAlso fits(f) Then
                                       t.Stop()
                                       t.Dispose()
                                       act(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>The first control of the type below parent that the predicate picks, or Nothing.</summary>
    Function Find(Of T As Control)(parent As Control, predicate As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso predicate(DirectCast(c, T)) Then Return DirectCast(c, T)
            Dim inner = Find(c, predicate)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>All controls of the type below parent.</summary>
    Function All(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(DirectCast(c, T))
            found.AddRange(All(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>Runs a command line tool and returns what it printed.</summary>
    Function Tool(file As String, args As String) As String
        Dim psi As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>A file of the repository, found upwards from the test's folder.</summary>
    Function Repo(relative As String) As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, relative))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, relative)
    End Function
End Module

''' <summary>A registry subtree as it was when made; Restore puts it back so (deletes what came since).</summary>
Friend Class RegistryCopy
    Private ReadOnly m_Root As RegistryKey
    Private ReadOnly m_Path As String
    Private ReadOnly m_Values As New List(Of Tuple(Of String, String, Object, RegistryValueKind))
    Private ReadOnly m_Keys As New List(Of String)

    Public Sub New(ByVal root As RegistryKey, ByVal strPath As String)
        m_Root = root
        m_Path = strPath
        Read(strPath)
    End Sub

    Private Sub Read(ByVal strPath As String)
        Using k As RegistryKey = m_Root.OpenSubKey(strPath)
            If k Is Nothing Then Exit Sub
            m_Keys.Add(strPath)
            For Each n As String In k.GetValueNames()
                m_Values.Add(Tuple.Create(strPath, n, k.GetValue(n), k.GetValueKind(n)))
            Next
            For Each s As String In k.GetSubKeyNames()
                Read(strPath & "\" & s)
            Next
        End Using
    End Sub

    Public Sub Restore()
        m_Root.DeleteSubKeyTree(m_Path, False)
        If m_Keys.Count = 0 Then Exit Sub
        For Each p As String In m_Keys
            m_Root.CreateSubKey(p).Close()
        Next
        For Each v In m_Values
            Using k As RegistryKey = m_Root.OpenSubKey(v.Item1, True)
                k.SetValue(v.Item2, v.Item3, v.Item4)
            End Using
        Next
    End Sub
End Class
