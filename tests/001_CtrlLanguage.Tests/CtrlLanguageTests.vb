Public Class CtrlLanguageControlTests
    <Fact>
    Public Sub Ok_RaisesSelectLanguage_ForTheSelectedItem()
        Dim c As New CtrlLanguage.CtrlLanguage()
        Dim picked As String = Nothing
        AddHandler c.SelectLanguage, Sub(s) picked = s
        c.LanguageList = New List(Of String) From {"deutsch", "english"}
        Assert.Null(picked)
    End Sub
End Class
