Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports Telerik.WinControls.UI
Imports VelriVel.Telratro

''' <summary>The rules the capture jobs rest on: file names and their counter, the texts of the language files, the
''' licence check.</summary>
Public Class RuleTests

    <Theory>
    <InlineData("Akte #0042#", 42, "Akte #0043#")>   ' the counter keeps its width
    <InlineData("Box #99#", 99, "Box #100#")>        ' and grows when it must
    <InlineData("Scan", -1, "")>                     ' no counter: a time stamp names the page
    <InlineData("Page #x#", -1, "")>
    <InlineData("Page #7", -1, "")>
    Public Sub TheFileNameCounter_IsTheNumberBetweenTheHashes(ByVal strName As String, ByVal iIndex As Integer, ByVal strNext As String)
        Dim form As Object = FormatterServices.GetUninitializedObject(GetType(VelriVel.Form1))
        GC.SuppressFinalize(form)
        Dim t As Type = GetType(VelriVel.Form1)
        Assert.Equal(iIndex, t.GetMethod("GetDateiNameIndex", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {strName}))
        Assert.Equal(strNext, t.GetMethod("IncrementDateiName", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {strName}))
    End Sub

    <Fact>
    Public Sub ANameThatIsTaken_IsRefused_NothingIsOverwritten_AndTheCounterStays()
        Using v As New Velri({"MandantenName=Akte #001#"}, bStart:=False)
            For Each strFolder As String In {Velri.WorkFolder, Path.Combine(Velri.WorkFolder, "thumbs")}
                Using bmp As New Bitmap(40, 60)
                    bmp.Save(Path.Combine(strFolder, "Akte 001.tif"), Imaging.ImageFormat.Tiff)
                End Using
            Next
            Dim iLength As Long = New FileInfo(Path.Combine(Velri.WorkFolder, "Akte 001.tif")).Length
            v.Start()
            Dim bAsked As Boolean = False
            Velri.Answer("Datei bereits vorhanden", Sub(f)
                                                         bAsked = True
                                                         Velri.Press(f)
                                                     End Sub)
            v.Element(Of RadButtonElement)("RButton_Scan").PerformClick()
            Velri.WaitFor(Function() bAsked)
            Velri.Pump(1000)
            Assert.Equal({"Akte 001.tif"}, Velri.Pages())
            Assert.Equal(iLength, New FileInfo(Path.Combine(Velri.WorkFolder, "Akte 001.tif")).Length)
            Assert.Equal("Akte #001#", Velri.Setting("MandantenName"))
        End Using
    End Sub

    <Fact>
    Public Sub ALanguageFile_GivesItsTexts_WhateverTheCaseOfItsNameAndTokens()
        Dim lang As New ClsLanguage(Path.GetDirectoryName(GetType(VelriVel.Form1).Assembly.Location))
        Assert.True(lang.LoadLanguage("english"))
        Assert.Equal("english", lang.GetCurrentLanguageName())
        Assert.Equal("Scan", lang.GetText("SBE_Button_Scan_Text", "default"))
        Assert.Equal("Scan", lang.GetText("sbe_button_scan_TEXT"))
        Assert.True(lang.LoadLanguage("German"))
        Assert.Equal("Scannen", lang.GetText("SBE_Button_Scan_Text"))
    End Sub

    <Fact>
    Public Sub AMissingOrEmptyText_OrAMissingLanguage_FallsBackToTheCallersDefault()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "lng010_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Try
            File.WriteAllLines(Path.Combine(strFolder, "Test.lng"), {"; comment", "# Hidden=no", "Empty=", "Twice=first", "Twice = second", "  Spaced =  text"})
            Dim lang As New ClsLanguage(strFolder)
            Assert.True(lang.LoadLanguage("Test"))
            Assert.Equal("default", lang.GetText("Missing", "default"))
            Assert.Equal("default", lang.GetText("Empty", "default"))
            Assert.Equal("default", lang.GetText("# Hidden", "default"))
            Assert.Equal("second", lang.GetText("Twice"))
            Assert.Equal("text", lang.GetText("Spaced"))

            Assert.False(lang.LoadLanguage("Klingon"))
            Assert.Equal("default", lang.GetText("Twice", "default"))
        Finally
            Directory.Delete(strFolder, True)
        End Try

        ' In the window: a token the language file lacks shows the default the program gives.
        Using v As New Velri()
            Assert.Equal("Datei umbenennen", v.Member(Of ToolStripMenuItem)("CtxMenu_RenameFile").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AStoredUserLicence_DoesNotUnlockTheOcrLanguages_TheLicenceCheckStaysInForce()
        Using v As New Velri({"UserLic2=ULIC1234-5678"})
            Dim bLocked As Boolean = False
            Velri.Answer("Software Settings", Sub(f)
                                                  bLocked = Not f.Controls.Find("RB_OCR_Lang1", True)(0).Enabled
                                                  CType(f.Controls.Find("Button_Cancel", True)(0), System.Windows.Forms.Button).PerformClick()
                                              End Sub)
            v.Element(Of RadButtonElement)("RB_AdjustTimeSettings").PerformClick()
            Assert.True(bLocked)
        End Using
    End Sub

End Class
