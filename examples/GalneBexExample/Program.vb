' Example: how a program uses 014's dialogs with 001's language control.
Module Program

    Sub Main()
        Application.EnableVisualStyles()

        ' The camera details come from the camera service (a stand-in here, found by CreateObject).
        Dim aService As New GalneBex.clsSceyeService()
        Dim pid, firmware, serialnumber As UInteger
        If aService.Init() AndAlso aService.GetCameraDetails(pid, firmware, serialnumber) Then
            Console.WriteLine("Camera: pid " & pid & ", firmware " & firmware & ", serial number " & serialnumber)
        Else
            Console.WriteLine("Camera service not available")
        End If

        ' The help addresses are kept in an XML file.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "ExplorerURLs.xml")
        Dim aURLs As New GalneBex.ExplorerURLs("http://localhost/intro", "http://localhost/start", "http://localhost/help")
        aURLs.Save(strFile)
        Dim aLoaded As New GalneBex.ExplorerURLs()
        aLoaded.Load(strFile)
        Console.WriteLine("ExplorerURLs from " & strFile & ": " & aLoaded.FirstStartURL & " " & aLoaded.SecondaryURL & " " & aLoaded.HelpURL)

        ' The language picker: OK stays disabled until one language is selected.
        Dim aLanguageForm As New GalneBex.frmLanguage()
        AddHandler aLanguageForm.InitializeLanguageList, Sub(ByRef aList As List(Of String)) aList.AddRange({"deutsch", "english", "français", "español"})
        AddHandler aLanguageForm.SelectLanguage, Sub(strLanguage As String) Console.WriteLine("SelectLanguage: " & strLanguage)
        Application.Run(aLanguageForm)

        ' The about box.
        Dim aAbout As New GalneBex.AboutBox1()
        aAbout.m_strLanguageName = "english"
        aAbout.m_strSerialNumberString = serialnumber.ToString()
        aAbout.m_strLinkLabelOnlineHelp = aLoaded.HelpURL
        Application.Run(aAbout)
    End Sub

End Module
