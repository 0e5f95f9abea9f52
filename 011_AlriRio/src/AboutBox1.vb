' Fills the about dialog from the running assembly's information when the form loads, except for
' the version label, which is read from a separate executable's file version through GetFileInfo.
' GetFileInfo shows "1.0.0" whenever that file is missing or its version cannot be read, so the
' dialog always opens. The OK button only closes the form.
Imports System.IO

Public NotInheritable Class AboutBox1

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 使用程式集資訊以自訂方式設定表單文字。
        ' 程式集資訊可以從下列四方面做調整: 
        ' AssemblyTitle(組件名稱) AssemblyDescription(組件描述)
        ' AssemblyProduct (產品名稱) AssemblyCopyright(組件版權)
        ' AssemblyCompany(組件公司)

        Dim strApplicationTitle As String
        ' 如果應用程式具有標題，則將它用於說明方塊中; 
        ' 否則，使用應用程式的名稱。
        If (My.Application.Info.Title <> "") Then
            strApplicationTitle = My.Application.Info.Title
        Else
            strApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("Info {0}", strApplicationTitle)
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' The version shown is not this assembly's own version but that of sceye_monitor.exe in a
        ' components folder beside the startup folder's parent.
        Me.LabelVersion.Text = "Version " & GetFileInfo(Application.StartupPath & "\..\components\sceye_monitor.exe")
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Function GetFileInfo(ByVal filename As String) As String
        If File.Exists(filename) Then
            Try
                ' If you want to get copyright info, take a look at 
                ' FileVersionInfo.LegalCopyright
                Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(filename)

                Dim myVersion As String = String.Format("{0}.{1}.{2}", myFileVersionInfo.ProductMajorPart, myFileVersionInfo.ProductMinorPart, myFileVersionInfo.ProductBuildPart)


                Return myVersion
            Catch ex As Exception
                ' Any failure while reading the version gives the same default as a missing file,
                ' so the caller never sees an exception.
                Return "1.0.0"
            End Try
        Else
            Return "1.0.0"
        End If
    End Function
End Class
