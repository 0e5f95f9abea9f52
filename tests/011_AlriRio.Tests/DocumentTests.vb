Imports System.IO
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

Public Class DocumentTests

    Private Shared Sub Scan(ByVal h As Host, ByVal iPages As Integer)
        For i As Integer = 1 To iPages
            Dim n As Integer = h.Viewer.PageCount
            h.Part(Of RadButtonElement)("RB_Snapshot").PerformClick()
            Host.WaitFor(Function() h.Viewer.PageCount = n + 1)
        Next
    End Sub

    <Fact>
    Public Sub AutoCropCompactModeAndKeys_ReachTheCamera()
        Using h As New Host()
            Dim autoCrop As RadToggleButtonElement = h.Part(Of RadToggleButtonElement)("RTB_Autocrop")
            autoCrop.ToggleState = ToggleState.On
            Host.WaitFor(Function() h.CameraState(0)(3) = 1)
            autoCrop.ToggleState = ToggleState.Off
            Host.WaitFor(Function() h.CameraState(0)(3) = 0)

            h.Part(Of RadToggleButtonElement)("RTB_Kompaktmodus").ToggleState = ToggleState.On
            Assert.False(h.Part(Of RadRibbonBar)("RibbonBar").Expanded)

            ' brightness: automatic at the start, +/- steps from there, * back to automatic
            Dim auto As Integer = h.CameraState(0)(4)
            h.Press(Keys.Add)
            h.Press(Keys.Add)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto + 2)
            h.Press(Keys.Subtract)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto + 1)
            h.Press(Keys.Multiply)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto)

            ' colour mode: colour, greyscale, black and white, colour
            For Each mode As Integer In {2, 3, 1}
                h.Press(Keys.Divide)
                Host.WaitFor(Function() h.CameraState(0)(0) = mode)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndAutosave_WriteTheDocumentAsMultiPageTiffInTheArchive()
        Using h As New Host()
            Scan(h, 2)
            ' a new document: the save dialog proposes a date name in the archive folder
            Host.Answer(Function(f) f.GetType().Name = "DialogForm", Sub(f) Host.Click(f, "Save"))
            h.Press(Keys.Control Or Keys.S)
            Dim saved As String = Directory.GetFiles(h.Archive).Single()
            Assert.Equal(2, Host.TiffPages(saved))
            Assert.False(h.Viewer.IsDocumentDirty)

            ' the next save writes the same file without asking
            Scan(h, 1)
            h.Press(Keys.Control Or Keys.S)
            Assert.Equal(3, Host.TiffPages(Directory.GetFiles(h.Archive).Single()))

            ' autosave: a new file named by date and time
            Host.Pump(1100)
            h.Press(Keys.Control Or Keys.D)
            Dim autosaved As String = Directory.GetFiles(h.Archive).Except({saved}).Single()
            Assert.Matches("^\d{4}-\d\d-\d\d-\d\d-\d\d-\d\d\.tiff$", Path.GetFileName(autosaved))
            Assert.Equal(3, Host.TiffPages(autosaved))
        End Using
    End Sub

    <Fact>
    Public Sub CloseDocument_AsksFirstWhenTheDocumentChanged()
        Using h As New Host()
            Scan(h, 1)
            Dim language As Object = h.Part(Of Object)("gLanguage")
            Dim title As String = CStr(language.GetType().GetMethod("GetText").Invoke(language, {"NewFile_AktuellesDokumentSpeichern_Hinweis_Text", ""}))
            Dim closeDoc As RadButtonElement = h.Part(Of RadButtonElement)("RB_CloseDoc")

            Dim asked As Integer = 0
            Host.Answer(title, Sub(f)
                                   asked += 1
                                   Host.Click(f, "Cancel")
                               End Sub)
            closeDoc.PerformClick()
            Assert.Equal(1, asked)
            Assert.Equal(1, h.Viewer.PageCount)

            Host.Answer(title, Sub(f)
                                   asked += 1
                                   Host.Click(f, "No")
                               End Sub)
            closeDoc.PerformClick()
            Assert.Equal(2, asked)
            Assert.Equal(0, h.Viewer.PageCount)
            Assert.Empty(Directory.GetFiles(h.Archive))
        End Using
    End Sub

End Class
