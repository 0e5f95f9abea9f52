Imports System.Threading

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
End Module
