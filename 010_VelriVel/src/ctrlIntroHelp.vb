Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' The intro and help overlay of the programs. It lays itself over the program's view, loads the
''' page it is sent to (intro\urls.xml names the pages) and shows the page's text with its full
''' address, and the links of the page below it. A file address is read directly, an http(s)
''' address through WebClient; an address without a scheme is taken relative to the program
''' folder. A page that can't be loaded shows the error as its text.
''' The intro video (welcome.SWF) needs a Flash player, which is not to be had here: VPlay starts
''' Timer_Video, which runs while the video plays, and the video ends at once, with the FlashStopped
''' event a player raises at the end.
''' </summary>
Public Class ctrlIntroHelp

    ''' <summary>True while the overlay is open; ToggleVisibility closes it when True.</summary>
    Public m_bOpened As Boolean = False
    ''' <summary>Set by the host on the first start of a version; handed on to QueryAdditionalURLInfos.</summary>
    Public m_bFirstStart As Boolean = False
    ''' <summary>While True, the end of the video raises FlashStopped.</summary>
    Public m_bFireFlashEvent As Boolean = False
    Public m_strLanguage As String

    Private m_strApplication As String
    Private m_PageUri As Uri

    Private Const ANIMATIONSTEPS As Integer = 8

    Public Event FlashPlayAgain()
    Public Event FlashStopped()
    Public Event Navigated(ByVal strURL As String)
    Public Event QueryAdditionalURLInfos(ByRef strRetVal As String, ByVal bFirstStart As Boolean)
    Public Event QueryNavigate(ByRef bCancel As Boolean, ByVal strURL As String)
    Public Event VisibilityChanged(ByVal bVisible As Boolean)
    Public Event WaitCursor(ByVal bHourglass As Boolean)

    ''' <summary>
    ''' strApplication and strLanguage give the address infos when the host adds none. The three
    ''' addresses are the ones of intro\urls.xml; the hosts hand each to Navigate or
    ''' SetLinkLabel_Skip when it is wanted, so the control keeps none of them.
    ''' </summary>
    Public Sub New(ByVal strApplication As String, ByVal strLanguage As String, ByVal strFirstStartURL As String, ByVal strSecondaryURL As String, ByVal strHelpURL As String)
        InitializeComponent()
        m_strApplication = strApplication
        m_strLanguage = strLanguage
    End Sub

    Public Sub SetLinkLabel_Skip(ByVal strText As String, ByVal strURL As String, ByVal strTargetFrameName As String)
        LinkLabel_Skip.Text = strText
        LinkLabel_Skip.Tag = strURL
    End Sub

    Public Sub SetLinkLabel_PlayAgain(ByVal strText As String, ByVal strURL As String, ByVal strTargetFrameName As String)
        LinkLabel_PlayAgain.Text = strText
        LinkLabel_PlayAgain.Tag = strURL
    End Sub

    ''' <summary>
    ''' Opens the overlay when it is closed and closes it when it is open (m_bOpened). Open, it
    ''' covers rcTarget; with bAnimate it grows there from ptOrigin (the centre of the help button)
    ''' and shrinks back to it on closing. Raises VisibilityChanged with the new state.
    ''' </summary>
    Public Sub ToggleVisibility(ByVal ptOrigin As Point, ByVal rcTarget As Rectangle, ByVal bAnimate As Boolean)
        Dim rcOrigin As New Rectangle(ptOrigin, New Size(1, 1))

        If m_bOpened Then
            If bAnimate Then Animate(Me.Bounds, rcOrigin)
            Me.Visible = False
            m_bOpened = False
        Else
            Me.BringToFront()
            Me.Visible = True
            If bAnimate Then Animate(rcOrigin, rcTarget)
            Me.Bounds = rcTarget
            m_bOpened = True
        End If
        RaiseEvent VisibilityChanged(m_bOpened)
    End Sub

    Private Sub Animate(ByVal rcFrom As Rectangle, ByVal rcTo As Rectangle)
        For i As Integer = 1 To ANIMATIONSTEPS
            Me.Bounds = New Rectangle(rcFrom.X + (rcTo.X - rcFrom.X) * i \ ANIMATIONSTEPS, _
                                      rcFrom.Y + (rcTo.Y - rcFrom.Y) * i \ ANIMATIONSTEPS, _
                                      rcFrom.Width + (rcTo.Width - rcFrom.Width) * i \ ANIMATIONSTEPS, _
                                      rcFrom.Height + (rcTo.Height - rcFrom.Height) * i \ ANIMATIONSTEPS)
            If Me.Parent IsNot Nothing Then Me.Parent.Update()
            Threading.Thread.Sleep(15)
        Next
    End Sub

    ''' <summary>
    ''' Shows the page at strURL. With bAddURLInfos the host's infos (QueryAdditionalURLInfos, by
    ''' default "&amp;app=..&amp;lang=..") are appended to the address. QueryNavigate may cancel
    ''' before the page is loaded; Navigated follows with the full address. The overlay has one view,
    ''' so strTargetFrameName names no other place to show the page.
    ''' </summary>
    Public Sub Navigate(ByVal strURL As String, ByVal strTargetFrameName As String, ByVal bAddURLInfos As Boolean)
        Dim strFullURL As String = strURL
        Dim bCancel As Boolean = False

        If bAddURLInfos AndAlso strURL.Length > 0 Then
            Dim strInfos As String = "&app=" & m_strApplication & "&lang=" & m_strLanguage
            RaiseEvent QueryAdditionalURLInfos(strInfos, m_bFirstStart)
            If strURL.Contains("?") Then
                strFullURL = strURL & strInfos
            Else
                strFullURL = strURL & "?" & strInfos.TrimStart("&"c)
            End If
        End If

        RaiseEvent QueryNavigate(bCancel, strFullURL)
        If bCancel Then Exit Sub

        RaiseEvent WaitCursor(True)
        ShowPage(strFullURL)
        RaiseEvent WaitCursor(False)
        RaiseEvent Navigated(strFullURL)
    End Sub

    Private Sub ShowPage(ByVal strURL As String)
        Dim strHtml As String = ""

        TextBox_Address.Text = strURL
        FlowLayoutPanel_Links.Controls.Clear()
        m_PageUri = Nothing
        If strURL.Length = 0 Then
            TextBox_Page.Text = ""
            Exit Sub
        End If

        Try
            If Not Uri.TryCreate(strURL, UriKind.Absolute, m_PageUri) Then
                m_PageUri = New Uri(New Uri(Path.GetDirectoryName(GetType(ctrlIntroHelp).Assembly.Location) & "/"), strURL)
            End If
            If m_PageUri.IsFile Then
                ' A file address may carry the query the hosts append (Mono keeps it in LocalPath);
                ' the file is read without it.
                Dim strPath As String = m_PageUri.LocalPath
                If strPath.IndexOf("?"c) >= 0 Then strPath = strPath.Substring(0, strPath.IndexOf("?"c))
                strHtml = File.ReadAllText(strPath)
            Else
                Using aClient As New WebClient
                    aClient.Encoding = Encoding.UTF8
                    strHtml = aClient.DownloadString(m_PageUri)
                End Using
            End If
        Catch ex As Exception
            TextBox_Page.Text = "The page could not be loaded." & vbCrLf & ex.Message
            Exit Sub
        End Try

        TextBox_Page.Text = HtmlToText(strHtml)
        AddPageLinks(strHtml)
    End Sub

    ''' <summary>
    ''' The text of a page: its head, scripts, styles and comments go, block ends become line
    ''' breaks, the other tags are dropped and entities decoded.
    ''' </summary>
    Private Shared Function HtmlToText(ByVal strHtml As String) As String
        Dim strText As String = Regex.Replace(strHtml, "<(head|script|style)\b.*?</\1\s*>|<!--.*?-->", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        strText = Regex.Replace(strText, "\s+", " ")
        strText = Regex.Replace(strText, "<(br|/?p|/?div|/?h[1-6]|/?li|/?tr|/?ul|/?ol)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
        strText = WebUtility.HtmlDecode(Regex.Replace(strText, "<[^>]*>", ""))

        Dim sb As New StringBuilder
        Dim bBlank As Boolean = True
        For Each strLine As String In strText.Split(ChrW(10))
            strLine = strLine.Trim
            If strLine.Length > 0 Then
                sb.Append(strLine).Append(vbCrLf)
                bBlank = False
            ElseIf Not bBlank Then
                sb.Append(vbCrLf)
                bBlank = True
            End If
        Next
        Return sb.ToString.TrimEnd
    End Function

    ''' <summary>
    ''' One link label for each link of the page, below its text. A click navigates there, as a
    ''' click in the page would.
    ''' </summary>
    Private Sub AddPageLinks(ByVal strHtml As String)
        Dim strHref As String
        Dim strText As String

        For Each aMatch As Match In Regex.Matches(strHtml, "<a\s[^>]*?href\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))[^>]*>(.*?)</a\s*>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            strHref = WebUtility.HtmlDecode(aMatch.Groups(1).Value & aMatch.Groups(2).Value & aMatch.Groups(3).Value)
            strText = HtmlToText(aMatch.Groups(4).Value)
            If strText.Length = 0 Then strText = strHref

            Dim aLink As New LinkLabel
            Dim aUri As New Uri(m_PageUri, strHref)
            aLink.AutoSize = True
            aLink.Text = strText
            ' Mono escapes the "?" of a file address; the address is kept as it reads.
            If aUri.IsFile Then
                aLink.Tag = Uri.UnescapeDataString(aUri.AbsoluteUri)
            Else
                aLink.Tag = aUri.AbsoluteUri
            End If
            AddHandler aLink.LinkClicked, AddressOf PageLink_LinkClicked
            FlowLayoutPanel_Links.Controls.Add(aLink)
        Next
    End Sub

    Private Sub PageLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Navigate(CStr(CType(sender, LinkLabel).Tag), "", False)
    End Sub

    Private Sub LinkLabel_Skip_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Skip.LinkClicked
        m_bFireFlashEvent = False
        VStop()
        LinkLabel_Skip.Visible = False
        Navigate(CStr(LinkLabel_Skip.Tag), "", True)
    End Sub

    Private Sub LinkLabel_PlayAgain_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_PlayAgain.LinkClicked
        RaiseEvent FlashPlayAgain()
    End Sub

    ''' <summary>
    ''' Starts the intro video strMovie. With no Flash player here it ends at once: the address box
    ''' names the movie, the skip link shows, and the next timer tick ends it like the player's
    ''' end of movie (FlashStopped while m_bFireFlashEvent is set).
    ''' </summary>
    Public Sub VPlay(ByVal strMovie As String)
        m_bFireFlashEvent = True
        FlowLayoutPanel_Links.Controls.Clear()
        TextBox_Address.Text = strMovie
        TextBox_Page.Text = ""
        LinkLabel_Skip.Visible = True
        Timer_Video.Start()
    End Sub

    ''' <summary>
    ''' Stops the video. When one was playing and m_bFireFlashEvent is set, FlashStopped follows.
    ''' </summary>
    Public Sub VStop()
        Dim bPlaying As Boolean = Timer_Video.Enabled
        Timer_Video.Stop()
        If bPlaying AndAlso m_bFireFlashEvent Then RaiseEvent FlashStopped()
    End Sub

    Private Sub Timer_Video_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_Video.Tick
        VStop()
    End Sub

    ''' <summary>
    ''' Ends the overlay before the host lets it go: the video stops without an event.
    ''' </summary>
    Public Sub ExitControl()
        m_bFireFlashEvent = False
        VStop()
        m_bOpened = False
    End Sub

End Class
