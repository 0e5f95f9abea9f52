Public NotInheritable Class AboutBox1

    ' Declarations
    Public m_strSerialNumber As String
    Public m_strSerialNumberString As String
    Public m_strLanguageName As String
    Public m_strLinkLabelOnlineHelp As String

    ' Form  AboutBox1
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set text and names of labels fields
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        LabelProductName.Text = My.Application.Info.ProductName
        LabelCopyright.Text = My.Application.Info.Copyright
        ' The company label is blanked rather than filled from the assembly info.
        LabelCompanyName.Text = ""

    End Sub

    ' Ok-Button
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    ' Link to web site for the serial number
    Private Sub LabelText_Serial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LabelText_Serial.LinkClicked

        ' Open link in browser
        Dim linkurl As String
        linkurl = "http://www.device-service.example/sceye_oms/default.aspx?service_id=19&partner=sc&group_id=174&lang=" & m_strLanguageName & "&input=" & LabelText_Serial.Text
        ' m_strSerialNumberString must be set before this click, because StartsWith is called on
        ' it. For example, "SC_52X…" gives dt=101, while "SC_53X…" or any other prefix gives
        ' dt=100.
        If m_strSerialNumberString.StartsWith("SC_51X") Or m_strSerialNumberString.StartsWith("SC_52X") Then
            linkurl = linkurl & "&dt=101"
        Else
            linkurl = linkurl & "&dt=100"
        End If
        ' A URL passed to Process.Start is opened by the shell in the default browser.
        Process.Start(linkurl)

    End Sub

    ' Link to web site for online help
    Private Sub LinkLabel_OnlineHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_OnlineHelp.LinkClicked
        ' An empty or unset help address cannot be opened.
        Process.Start(m_strLinkLabelOnlineHelp)
    End Sub

End Class
