Imports System.Reflection

Public Class FrmLanguageTests

    ''' <summary>
    ''' Only properties are looked up, public or not; unlike Race.Part there is no fallback to
    ''' fields, so a name that is no property throws.
    ''' </summary>
    Private Shared Function Part(Of T)(ByVal aOwner As Object, ByVal strName As String) As T
        Return CType(aOwner.GetType().GetProperty(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(aOwner), T)
    End Function

    <Fact>
    Public Sub PickingALanguage_RaisesSelectLanguage_AndClosesTheForm()
        Using f As New GalneBex.frmLanguage()
            Dim strPicked As String = Nothing
            ' The form asks for its list through this ByRef event, so these three names fill it in
            ' this order.
            AddHandler f.InitializeLanguageList, Sub(ByRef aList As List(Of String)) aList.AddRange({"deutsch", "english", "français"})
            AddHandler f.SelectLanguage, Sub(s) strPicked = s
            f.Show()
            Application.DoEvents()

            Dim c = Part(Of CtrlLanguage.CtrlLanguage)(f, "CtrlLanguage1")
            ' Index 2 is "français"; the button click must pass that text to SelectLanguage.
            Part(Of ListBox)(c, "ListBox1").SelectedIndex = 2
            Part(Of Button)(c, "Button1").PerformClick()
            Application.DoEvents()

            Assert.Equal("français", strPicked)
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadLanguageFiles_ReplacesTheList_OnlyWhenTheHandlerGivesOne()
        Using f As New GalneBex.frmLanguage()
            Dim lstDownloaded As New List(Of String)
            AddHandler f.InitializeLanguageList, Sub(ByRef aList As List(Of String)) aList.Add("deutsch")
            ' The handler adds whatever lstDownloaded holds at the time of the click: nothing on
            ' the first click, two names on the second.
            AddHandler f.DownloadLanguageFiles, Sub(ByRef aList As List(Of String)) aList.AddRange(lstDownloaded)
            f.Show()
            Application.DoEvents()
            Dim c = Part(Of CtrlLanguage.CtrlLanguage)(f, "CtrlLanguage1")
            Dim aLink = Part(Of LinkLabel)(c, "LinkLabel1")
            ' OnLinkClicked is protected, so it is invoked by reflection to raise LinkClicked as a
            ' user's click would.
            Dim aRaise = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic)

            aRaise.Invoke(aLink, {New LinkLabelLinkClickedEventArgs(Nothing)})
            ' An empty list from the download handler keeps the list InitializeLanguageList gave.
            Assert.Equal({"deutsch"}, c.LanguageList)

            lstDownloaded.AddRange({"english", "italiano"})
            aRaise.Invoke(aLink, {New LinkLabelLinkClickedEventArgs(Nothing)})
            ' A non-empty list replaces the old one rather than adding to it, so "deutsch" is
            ' gone.
            Assert.Equal({"english", "italiano"}, c.LanguageList)
        End Using
    End Sub

End Class

Public Class GalneBexPartsTests

    <Fact>
    Public Sub ExplorerURLs_SaveAndLoad_RoundTrip()
        Dim strFile As String = Path.GetTempFileName()
        Try
            ' Save reports success with True; Load must then give back the three URLs in the
            ' constructor's order.
            Assert.True(New GalneBex.ExplorerURLs("http://localhost/a", "http://localhost/b", "http://localhost/c").Save(strFile))
            Dim aLoaded As New GalneBex.ExplorerURLs()
            Assert.True(aLoaded.Load(strFile))
            Assert.Equal({"http://localhost/a", "http://localhost/b", "http://localhost/c"}, {aLoaded.FirstStartURL, aLoaded.SecondaryURL, aLoaded.HelpURL})
        Finally
            File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub ExplorerURLs_Load_RefusesADtd()
        Dim strFile As String = Path.GetTempFileName()
        Try
            ' The file declares an internal DTD with an entity used in HelpURL; Load must throw
            ' rather than resolve it.
            File.WriteAllText(strFile, "<?xml version=""1.0""?><!DOCTYPE ExplorerURLs [<!ENTITY e ""x"">]><ExplorerURLs><HelpURL>&e;</HelpURL></ExplorerURLs>")
            Assert.ThrowsAny(Of Exception)(Function() New GalneBex.ExplorerURLs().Load(strFile))
        Finally
            File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub CameraService_GivesTheDetailsOfTheConnectedCamera_OnlyAfterInit()
        Dim aService As New GalneBex.clsSceyeService()
        Dim pid, firmware, serialnumber As UInteger
        ' GetCameraDetails returns False before Init; after Init it returns True and fills all
        ' three values with the constants of SC_MVCam1.
        Assert.False(aService.GetCameraDetails(pid, firmware, serialnumber))

        Assert.True(aService.Init())
        Assert.True(aService.GetCameraDetails(pid, firmware, serialnumber))
        Assert.Equal(New UInteger() {SC_MVCAM1Lib.SC_MVCam1.P_ID, SC_MVCAM1Lib.SC_MVCam1.Firmware, SC_MVCAM1Lib.SC_MVCam1.SerialNumber}, {pid, firmware, serialnumber})
    End Sub

    <Fact>
    Public Sub AboutBox_Opens()
        Using f As New GalneBex.AboutBox1()
            f.m_strSerialNumberString = "SC"
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
        End Using
    End Sub

End Class
