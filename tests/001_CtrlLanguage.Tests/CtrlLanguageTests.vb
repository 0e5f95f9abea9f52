Imports System.Reflection

Public Class CtrlLanguageControlTests

    ''' <summary>
    ''' Reads an instance property of the control by reflection, public or not, so a test can reach
    ''' the inner list box, button and progress bar; with a wrong name GetProperty gives Nothing and
    ''' the call fails.
    ''' </summary>
    Private Shared Function Part(Of T)(ByVal aOwner As Object, ByVal strName As String) As T
        Return CType(aOwner.GetType().GetProperty(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(aOwner), T)
    End Function

    <Fact>
    Public Sub Ok_RaisesSelectLanguage_OnlyForExactlyOneSelectedItem()
        Using c As New CtrlLanguage.CtrlLanguage()
            Dim lstPicked As New List(Of String)
            AddHandler c.SelectLanguage, Sub(s) lstPicked.Add(s)
            c.LanguageList = New List(Of String) From {"deutsch", "english"}
            Dim aList = Part(Of ListBox)(c, "ListBox1")
            Dim aOk = Part(Of Button)(c, "Button1")

            ' With items but no selection OK starts disabled, and PerformClick on a disabled
            ' button raises no Click, so nothing is picked.
            Assert.False(aOk.Enabled)
            aOk.PerformClick()
            Assert.Empty(lstPicked)

            aList.SelectedIndex = 1
            Assert.True(aOk.Enabled)
            aOk.PerformClick()
            Assert.Equal({"english"}, lstPicked)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageList_IgnoresEmptyLists_AndANewListClearsTheSelection()
        Using c As New CtrlLanguage.CtrlLanguage()
            c.LanguageList = New List(Of String) From {"deutsch", "english"}
            Dim aList = Part(Of ListBox)(c, "ListBox1")
            aList.SelectedIndex = 0

            ' Nothing and an empty list are both ignored: the two items and the selection on index
            ' 0 stay, so OK is still enabled.
            c.LanguageList = Nothing
            c.LanguageList = New List(Of String)
            Assert.Equal(2, aList.Items.Count)
            Assert.True(Part(Of Button)(c, "Button1").Enabled)

            c.LanguageList = New List(Of String) From {"español"}
            Assert.Equal({"español"}, aList.Items.Cast(Of String)())
            Assert.False(Part(Of Button)(c, "Button1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ProgressBarValue_AboveMaximum_IsSkipped()
        Using c As New CtrlLanguage.CtrlLanguage()
            Dim aBar = Part(Of ProgressBar)(c, "ProgressBar1")
            c.ProgressBarMaximum = 10
            c.ProgressBarValue = 7
            ' 11 is above the maximum of 10 and is dropped instead of reaching ProgressBar.Value,
            ' which would throw; the bar keeps 7.
            c.ProgressBarValue = 11
            Assert.Equal(7, aBar.Value)
        End Using
    End Sub

End Class
