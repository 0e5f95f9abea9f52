' Sends every file in an image folder as the pages of one new document in a remote file cabinet,
' tagged with four index values typed into the form. On load the form counts the folder's files
' and reads an ini file whose key;value lines give the service address, the organization, the
' cabinet name and, for each of four text boxes, a caption and the database name of the cabinet
' field it fills. The transfer button logs in through a dialog, opens the cabinet, writes the
' metadata, streams each file through UploadFile, stores the document and logs off, and then
' deletes the local files. The constructor must receive the control object whose credentials seed
' the login dialog.
Imports System.IO
Imports System.ServiceModel

Public Class frmDocuwareTransfer
    Public ImgFolder As String
    Public IniFilePath As String
    Private Filelist As New List(Of String)
    ''' <summary>
    ''' Filled by the transfer with the sorted folder listing; the delete loop reads this same list,
    ''' so only the files that were uploaded are removed.
    ''' </summary>
    Private MyFiles As Global.System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    ''' <summary>
    ''' Base address read from the ini file. Service names are appended to it directly, so it must
    ''' already end with the separator that comes before "DWService" and the other service names.
    ''' </summary>
    Private Hostname As String
    Private Organization As String
    Private fcDBName As String
    Private serviceClient As jalvinex.DWServiceClient
    Private clientSession As jalvinex.ClientServiceSession
    Private fcClient As jalvinex.FileCabinetServiceClient
    Private fcSession As jalvinex.FileCabinetSession
    Private fileCabinet As jalvinex.FileCabinet
    Private documentClient As jalvinex.DocumentServiceClient
    Private documentSession As jalvinex.DocumentSession
    Private filesClient As jalvinex.FilesServiceClient
    Private fileSession As jalvinex.FileUploadSession
    ''' <summary>
    ''' An upper bound of 4096 gives 4097 bytes; UploadFile reuses this one array for every block of
    ''' every file.
    ''' </summary>
    Private buffer() As Byte = New Byte(4096) {}
    Private m_clsDocuwareControl As clsDocuwareControl

    Private Sub Button_Transfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Transfer.Click
        Dim LoginForm As New LoginForm1

        Dim sLogin As String
        Dim sPassword As String


        Dim fileCabinets As jalvinex.FileCabinet()
        LoginForm.Text = "Anmeldung Docuware"

        ' Stored credentials prefill the dialog, and focus moves to the first box that still needs
        ' input.
        If m_clsDocuwareControl.Username.Trim.Length > 0 Then
            LoginForm.UsernameTextBox.Text = m_clsDocuwareControl.Username
            LoginForm.PasswordTextBox.Focus()
        End If
        If m_clsDocuwareControl.Password.Trim.Length > 0 Then
            LoginForm.PasswordTextBox.Text = m_clsDocuwareControl.Password
            LoginForm.OK.Focus()
        End If

        Me.Hide()
        LoginForm.BringToFront()
        LoginForm.ShowDialog()
        sLogin = LoginForm.UsernameTextBox.Text
        sPassword = LoginForm.PasswordTextBox.Text
        Me.Show()
        Me.Refresh()

        ' Only non-empty entries overwrite the stored credentials, so a blank box keeps the saved
        ' value but still stops the transfer below.
        If sLogin.Trim.Length > 0 Then
            m_clsDocuwareControl.Username = sLogin
        End If

        If sPassword.Trim.Length > 0 Then
            m_clsDocuwareControl.Password = sPassword
        End If

        If sLogin.Trim.Length = 0 Then
            MsgBox("Bitte Benutzernamen angeben.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If sPassword.Trim.Length = 0 Then
            MsgBox("Bitte Passwort angeben.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' Mono's HTTP client can deadlock a blocking call made under the UI thread's synchronization
        ' context; the next control created installs it again.
        System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        ' Each address is the ini hostname plus the service name; the first argument names an
        ' endpoint configuration that the client looks up in the application config.
        serviceClient = New jalvinex.DWServiceClient("BasicHttpBinding_IDWService", Hostname + "DWService")


        fcClient = New jalvinex.FileCabinetServiceClient("BasicHttpBinding_IFileCabinetService", Hostname + "FileCabinetService")
        documentClient = New jalvinex.DocumentServiceClient("BasicHttpBinding_IDocumentService", Hostname + "DocumentService")

        clientSession = Nothing
        Try
            clientSession = serviceClient.Login(sLogin, sPassword, Organization)
        Catch oFaultException As System.ServiceModel.FaultException
            ' The wrong-password case is recognised by its exact message text and the rights case
            ' by its fault code name; any fault ends the click before anything is uploaded.
            If oFaultException.Message = "Invalid DocuWare user password." Then
                MsgBox("Das Passwort ist falsch", MsgBoxStyle.Critical, "Fehler")
            ElseIf oFaultException.Code.Name = "RightsException" Then
                MsgBox("Der Benutzername wurde in der Organisation nicht gefunden oder die Organisation existiert nicht.", MsgBoxStyle.Critical, "Fehler")
            Else
                MsgBox("Ein unerwarteter Fehler ist aufgetreten." + Chr(13) + Chr(10) + oFaultException.Message, MsgBoxStyle.Critical, "Fehler")
            End If

            Exit Sub
        End Try
        Dim i As Integer
        Dim j As Integer
        Try
            fileCabinets = serviceClient.GetAvailableFileCabinets(clientSession)

            fileCabinet = Nothing
            ' The loop does not stop at a match, so if several cabinets share the configured
            ' database name, the last one wins.
            For iCabinet As Integer = 0 To fileCabinets.Length - 1
                If fileCabinets(iCabinet).DBName = fcDBName Then
                    fileCabinet = fileCabinets(iCabinet)
                End If
            Next


            ' Exit Sub inside this Try still runs the Finally, which logs off, and it also skips
            ' the delete loop.
            If fileCabinet Is Nothing Then
                MsgBox("Der Aktenschrank " & fcDBName & " wurde nicht gefunden.", MsgBoxStyle.Critical, "Fehler")
                Exit Sub
            End If
            fcSession = fcClient.Connect(clientSession, fileCabinet)

            Dim MyFields() As Field = fcClient.GetAllFields(fcSession)
            Dim FieldTrainer As Field = Nothing
            Dim FieldKurs As Field = Nothing
            Dim FieldBetreff As Field = Nothing
            Dim FieldNotiz As Field = Nothing


            ' Fields are matched against the database names that HandleIniSetting stored in the
            ' text boxes' Tags; a field with no match stays Nothing and is used as a metadata key
            ' in that state.
            For iField As Integer = 0 To MyFields.Length - 1
                If MyFields(iField).DbName = TextBox5.Tag Then
                    FieldTrainer = MyFields(iField)
                End If
                If MyFields(iField).DbName = TextBox6.Tag Then
                    FieldKurs = MyFields(iField)
                End If
                If MyFields(iField).DbName = TextBox7.Tag Then
                    FieldBetreff = MyFields(iField)
                End If
                If MyFields(iField).DbName = TextBox8.Tag Then
                    FieldNotiz = MyFields(iField)
                End If

            Next


            documentSession = documentClient.OpenNewDocument(fcSession)

            Dim EntryData As New MetaData

            ' An upper bound of 3 gives exactly four entries, one per configured attribute.
            EntryData.Content = New ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL(3) {}

            EntryData.Content(0) = New ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL()
            EntryData.Content(0).Key = FieldTrainer
            EntryData.Content(0).Value = TBox_Trainernummer.Text

            EntryData.Content(1) = New ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL()
            EntryData.Content(1).Key = FieldKurs
            EntryData.Content(1).Value = TBox_Kursnummer.Text

            EntryData.Content(2) = New ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL()
            EntryData.Content(2).Key = FieldBetreff
            EntryData.Content(2).Value = TBox_Betreff.Text

            EntryData.Content(3) = New ArrayOfKeyValueOfFieldstring_SzdRJmwLKeyValueOfFieldstring_SzdRJmwL()
            EntryData.Content(3).Key = FieldNotiz
            EntryData.Content(3).Value = TBox_Notiz.Text

            documentClient.ModifyMetadata(documentSession, EntryData)

            ProgressBar1.Enabled = True
            ' The folder is listed again here instead of reusing the Load count, so files added
            ' since the form opened are included.
            MyFiles = My.Computer.FileSystem.GetFiles(ImgFolder)
            ' The ordinal ignore-case sort fixes the page order; for example, "b.tif" comes before
            ' "C.tif".
            MyFiles = New Global.System.Collections.ObjectModel.ReadOnlyCollection(Of String)(MyFiles.OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).ToList())

            i = MyFiles.Count()
            ProgressBar1.Maximum = i
            ProgressBar1.Minimum = 0

            Dim sPath As String
            For j = 0 To i - 1
                ' Value runs from 1 to i against Maximum i, so the bar is full at the last file.
                ProgressBar1.Value = j + 1
                ' Shows only the file name, not the folder path.
                Fileinfo.Text = "Datei: " + FileSystem.Dir(MyFiles(j), FileAttribute.Normal)
                Me.Refresh()
                ProgressBar1.Refresh()
                Fileinfo.Refresh()
                sPath = MyFiles(j)
                ' j becomes the file's position inside the document, so pages follow the order of
                ' their file names.
                fileSession = documentClient.UploadFile(documentSession, j, Path.GetExtension(sPath))
                UploadFile(fileSession, sPath)
            Next
            ProgressBar1.Enabled = False
            ' Store commits the document with its metadata and all uploaded pages before the
            ' session is closed.
            documentClient.Store(documentSession)
            documentClient.CloseDocument(documentSession)
            Fileinfo.Text = i & " Dateien erfolgreich übertragen"
            Button_Transfer.Enabled = False

        Finally
            ' Runs on success, on the missing-cabinet exit and on any exception, so the session is
            ' logged off before an exception travels on.
            If serviceClient IsNot Nothing Then
                serviceClient.Logoff(clientSession)
                serviceClient.Close()
            End If
            fcClient.Close()
            documentClient.Close()
        End Try

        Dim sDel As String
        sDel = ""
        ' Reached only when the Try finished normally, so local files are deleted only after Store
        ' succeeded. A failure on one file is reported and the loop goes on with the next.
        For j = 0 To i - 1
            ' Use a try block to catch IOExceptions, to 
            ' handle the case of the file already being 
            ' opened by another process. 
            Try
                sDel = MyFiles(j)
                If System.IO.File.Exists(sDel) Then
                    System.IO.File.Delete(sDel)
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Löschen der Datei " & sDel & ": " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Opens a new files-service client for each file and sends the file in buffer-sized blocks,
    ''' passing the byte count actually read so a short last block sends only real data. It then
    ''' closes the upload and the client. For a 10000-byte file and the 4097-byte buffer, WriteBlock
    ''' gets 4097, 4097 and 1806 bytes; an empty file is opened and closed with no block sent.
    ''' </summary>
    Private Sub UploadFile(ByRef fileSession As jalvinex.FileUploadSession, ByVal file As String)
        filesClient = New jalvinex.FilesServiceClient("BasicHttpBinding_IFilesService", Hostname + "FilesService")

        filesClient.OpenFileWrite(fileSession)

        ' FileShare.Read lets other processes read the file, but not write it, while it is being
        ' sent.
        Dim stream As FileStream = New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
        Try
            Dim result As Integer = stream.Read(buffer, 0, buffer.Length)
            While (result > 0)
                filesClient.WriteBlock(fileSession, buffer, result)
                result = stream.Read(buffer, 0, buffer.Length)
            End While
        Finally
            ' The stream is closed even when WriteBlock throws.
            stream.Close()
        End Try

        ' The upload session is closed before its client.
        filesClient.CloseFile(fileSession)
        filesClient.Close()

    End Sub

    Private Sub Form_Transfer2Docuware_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileCount As Integer
        FileCount = 0
        ' This local list hides the field of the same name, so Load only counts the files and
        ' leaves the field for the transfer to fill.
        Dim MyFiles As New System.Collections.ObjectModel.ReadOnlyCollection(Of String)(Filelist)
        ' A missing or unreadable folder is swallowed and counted as zero files, which disables
        ' the transfer button.
        Try
            MyFiles = My.Computer.FileSystem.GetFiles(ImgFolder)
            FileCount = MyFiles.Count
        Catch ex As Exception
        End Try
        If FileCount > 0 Then
            Fileinfo.Text = "Dateianzahl: " & FileCount
            Button_Transfer.Enabled = True
        Else
            Fileinfo.Text = "Keine Dateien gefunden"
            Button_Transfer.Enabled = False
        End If

        ' Each line must hold at least one ";" because parts(1) is always read; any text after a
        ' second ";" is ignored.
        Using MyStream As StreamReader = My.Computer.FileSystem.OpenTextFileReader(IniFilePath)
            While Not MyStream.EndOfStream
                Dim line As String = MyStream.ReadLine
                Dim parts() As String = line.Split(New Char() {";"c})
                HandleIniSetting(parts(0), parts(1))

            End While
            MyStream.Close()
        End Using

        ProgressBar1.Enabled = False
        TBox_Trainernummer.Focus()
    End Sub

    ''' <summary>
    ''' Maps one ini key to form state. For the four attribute keys the value is caption|dbname; for
    ''' example, "Kurs|KURSNR" puts "Kurs" into the box and "KURSNR" into its Tag for field
    ''' matching. Keys that are not listed are ignored.
    ''' </summary>
    Private Sub HandleIniSetting(ByVal key As String, ByVal value As String)
        Dim myParts() As String

        Select Case key
            Case "<Attribut1>"
                myParts = value.Split(New Char() {"|"c})
                TextBox5.Text = myParts(0)
                TextBox5.Tag = myParts(1)
            Case "<Attribut2>"
                myParts = value.Split(New Char() {"|"c})
                TextBox6.Text = myParts(0)
                TextBox6.Tag = myParts(1)
            Case "<Attribut3>"
                myParts = value.Split(New Char() {"|"c})
                TextBox7.Text = myParts(0)
                TextBox7.Tag = myParts(1)
            Case "<Attribut4>"
                myParts = value.Split(New Char() {"|"c})
                TextBox8.Text = myParts(0)
                TextBox8.Tag = myParts(1)
            Case "<Hostname>"
                Hostname = value
            Case "<Organization>"
                Organization = value
            Case "<FileCabinet>"
                fcDBName = value
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the passed control object; the transfer reads its Username and Password and writes
    ''' non-empty entries back to it.
    ''' </summary>
    Public Sub New(ByRef aDocuwareControl As clsDocuwareControl)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_clsDocuwareControl = aDocuwareControl

    End Sub

End Class
