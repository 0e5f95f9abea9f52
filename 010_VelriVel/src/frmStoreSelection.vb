''' <summary>
''' Lets the user pick one of a list of stored target folders and reports the choice through public
''' fields. Each target has a display name, a folder and a save format of TIFF, PDF or PDFplus. The
''' caller sets the public caption strings and m_bPDFPlusLicenceValid, then calls InitListView,
''' which builds the icon, name, folder and format columns and loads the targets from the registry
''' subkey Speicherziele. The user can add, rename or delete entries; OK or a double-click runs
''' SaveAndClose, which fills m_strSelectedFolder and the three format flags. OK and Cancel both
''' rewrite the whole list to the registry and end the dialog by hiding it, so list edits persist
''' either way.
''' </summary>
Public Class frmStoreSelection

    Private m_bTargetsDirty As Boolean
    Public m_strSelectedFolder, m_strDrive As String
    Public m_strListboxColumnName, m_strListboxColumnFolder, m_strNewFilename, m_strNewFilenameTitle As String
    Public m_strListboxColumnSaveFormat As String
    Public m_strFrmSaveFormatTitle, m_strFrmSaveFormatTIFF, m_strFrmSaveFormatPDF, m_strFrmSaveFormatPDFPlus As String
    Public m_bSaveFormatTIFF, m_bSaveFormatPDF, m_bSaveFormatPDFplus, m_bPDFPlusLicenceValid As Boolean
    Dim m_clsLanguage As VelriVel.Telratro.ClsLanguage

    Private Sub Button_NewTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NewTarget.Click
        Dim SelFolder As New FolderBrowserDialog
        SelFolder.SelectedPath = "C:\"
        Dim Response As DialogResult = SelFolder.ShowDialog(Me)
        Dim SelItem As ListViewItem
        Dim Anzahl As Integer = ListView1.Items.Count

        If Response = System.Windows.Forms.DialogResult.OK Then


            Dim sTemp As String = SelFolder.SelectedPath
            Dim frmSaveFormat As New frmSaveFormat()
            frmSaveFormat.Text = m_strFrmSaveFormatTitle
            frmSaveFormat.RadioButton1.Text = m_strFrmSaveFormatTIFF
            frmSaveFormat.RadioButton2.Text = m_strFrmSaveFormatPDF
            frmSaveFormat.RadioButton3.Text = m_strFrmSaveFormatPDFPlus
            If m_bPDFPlusLicenceValid = True Then
                frmSaveFormat.RadioButton3.Enabled = True
            Else
                frmSaveFormat.RadioButton3.Enabled = False
            End If
            ' The format choice is modal and is read from the radio buttons further down, so those
            ' reads must stay before the dialog is disposed.
            frmSaveFormat.ShowDialog(Me)

            ' Each row keeps an empty text column for the icon, then subitem 1 for the name, 2 for
            ' the folder and 3 for the format; SaveTargets and SaveAndClose read these positions.
            SelItem = Me.ListView1.Items.Add("")
            SelItem.ImageIndex = 0
            ' A drive root such as "C:\" has no last segment, so its name is the drive caption
            ' plus the letter, e.g. m_strDrive "Drive" gives "Drive C".
            If sTemp.Length = 3 Then
                If sTemp.EndsWith("\") Then
                    SelItem.SubItems.Add(Me.m_strDrive & " " & sTemp.Substring(0, 1))
                End If
            Else
                ' Otherwise the last path segment is used, so "C:\Scans\Inbox" (or "/scans/inbox")
                ' gets the name Inbox.
                SelItem.SubItems.Add(SelFolder.SelectedPath.Substring(SelFolder.SelectedPath.LastIndexOfAny({"\"c, "/"c}) + 1))
            End If
            SelItem.SubItems.Add(SelFolder.SelectedPath)
            If frmSaveFormat.RadioButton1.Checked Then
                SelItem.SubItems.Add("TIFF")
                SelItem.Tag = ("TIFF")
            ElseIf frmSaveFormat.RadioButton2.Checked Then
                SelItem.SubItems.Add("PDF")
                SelItem.Tag = ("PDF")
            ElseIf frmSaveFormat.RadioButton3.Checked Then
                SelItem.SubItems.Add("PDFplus")
                SelItem.Tag = ("PDFPlus")
            End If


            frmSaveFormat.Hide()
            frmSaveFormat.Close()
            frmSaveFormat.Dispose()
            frmSaveFormat = Nothing


            ' Selecting the new row raises SelectedIndexChanged, which enables OK for it.
            SelItem.Selected = True
            Me.ListView1.Update()

            m_bTargetsDirty = True
        End If
        ResizeColumns()

    End Sub


    Public Sub New(ByRef aClsLanguage As VelriVel.Telratro.ClsLanguage)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_clsLanguage = aClsLanguage
        ' Keeps the selected row highlighted while focus is on a button or menu, so the user sees
        ' which target OK applies to.
        Me.ListView1.HideSelection = False

    End Sub

    Public Sub InitListView()
        ' We init the ListView with the (clean) columns.
        ListView1.Columns.Clear()
        ' Clear removes items and columns alike, so repeated calls start from an empty list
        ' instead of appending duplicates.
        ListView1.Clear()
        ListView1.Columns.Add("", 60, HorizontalAlignment.Left)
        ListView1.Columns.Add(m_strListboxColumnName, 60, HorizontalAlignment.Left)
        ListView1.Columns.Add(m_strListboxColumnFolder, 60, HorizontalAlignment.Left)
        ListView1.Columns.Add(m_strListboxColumnSaveFormat, 60, HorizontalAlignment.Left)

        m_strSelectedFolder = ""

        LoadTargets()
        ' Preselecting the first target enables OK at once.
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub

    Private Sub LoadTargets()

        Dim SelItem As ListViewItem
        Dim objReg As New ClsRegistry("Software\Telratro\sceye5\velrivel")
        Dim nTempIndex As Integer = 0
        Dim vsUmgebung() As String
        ' Values are named "0", "1", "2" and so on; the default "-1" marks the first missing index
        ' and ends the loop, so a gap in the numbering hides every later entry.
        Dim sTemp As String = objReg.GetStrValue("\Speicherziele", CStr(nTempIndex), "-1", False)
        Dim strFormat As String
        Do Until sTemp = "-1"
            ' A stored entry is "name>format>path", e.g. "Inbox>PDF>C:\Scans\Inbox"; an entry with
            ' only two parts is read as "name>path" and gets TIFF.
            vsUmgebung = sTemp.Split(">"c)
            SelItem = Me.ListView1.Items.Add("")
            If vsUmgebung.Length = 2 Then
                SelItem.SubItems.Add(vsUmgebung(0))
                SelItem.SubItems.Add(vsUmgebung(1))
                SelItem.SubItems.Add("TIFF")
                SelItem.Tag = ("TIFF")
            Else
                SelItem.SubItems.Add(vsUmgebung(0))
                strFormat = vsUmgebung(1)
                ' PDFPLUS is matched in any letter case and its tag is normalized; without a
                ' licence the row shows PDF, but the tag keeps PDFPLUS so SaveTargets writes it
                ' back unchanged.
                If strFormat.Equals("PDFPLUS", StringComparison.InvariantCultureIgnoreCase) Then
                    SelItem.Tag = ("PDFPLUS")
                    If Not m_bPDFPlusLicenceValid Then
                        SelItem.SubItems.Add(vsUmgebung(2))
                        SelItem.SubItems.Add("PDF")
                    Else
                        SelItem.SubItems.Add(vsUmgebung(2))
                        SelItem.SubItems.Add(strFormat)
                    End If
                Else
                    SelItem.Tag = (strFormat)
                    SelItem.SubItems.Add(vsUmgebung(2))
                    SelItem.SubItems.Add(strFormat)
                End If

            End If
            SelItem.ImageIndex = 0
            nTempIndex += 1
            sTemp = objReg.GetStrValue("\Speicherziele", CStr(nTempIndex), "-1", False)

        Loop

        objReg = Nothing

        ResizeColumns()
    End Sub

    Private Sub SaveTargets()

        Dim objLvi As ListViewItem
        Dim objReg As New ClsRegistry("Software\Telratro\sceye5\velrivel")
        Dim nTempIndex As Integer = 0
        Dim strTemp As String

        ' The subkey is deleted before rewriting; otherwise, after a deletion, the old value at
        ' the highest index would survive and LoadTargets would load it again.
        objReg.DeleteRegistryFolder("\Speicherziele")
        ' Writing indices 0 to Count-1 in list order keeps the numbering free of gaps, as
        ' LoadTargets needs.
        For nTempIndex = 0 To Me.ListView1.Items.Count - 1 Step 1
            objLvi = ListView1.Items.Item(nTempIndex)
            If Not (objLvi.SubItems(3) Is Nothing) Then
                ' The format comes from the tag rather than the shown text, so an unlicensed
                ' PDFPLUS entry shown as PDF is still stored as PDFPLUS.
                strTemp = objLvi.SubItems(1).Text & ">" & objLvi.Tag & ">" & objLvi.SubItems(2).Text
            Else
                strTemp = objLvi.SubItems(1).Text & ">" & "TIFF" & ">" & objLvi.SubItems(2).Text
            End If
            objReg.WriteStrValue("\Speicherziele", CStr(nTempIndex), strTemp, False)
            objLvi = Nothing
        Next

        objReg = Nothing
    End Sub

    Private Sub ResizeColumns()
        ' Needs the four columns built by InitListView. The icon column is fixed at 24, the format
        ' column at 100 and the name column is at least 100.
        ListView1.Columns.Item(0).Width = 24
        ListView1.Columns.Item(1).Width = 100
        ListView1.Columns.Item(3).Width = 100

        ListView1.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)
        If ListView1.Columns.Item(1).Width < 100 Then
            ListView1.Columns.Item(1).Width = 100
        End If

        ListView1.AutoResizeColumn(2, ColumnHeaderAutoResizeStyle.ColumnContent)
        ' The folder column is widened to fill what is left after the icon and format columns
        ' (124) and the name column, less 2; e.g. a list 500 wide with a name column of 150 gives
        ' the folder column at least 500 - 124 - 150 - 2 = 224.
        If ListView1.Width - 124 - ListView1.Columns.Item(1).Width - 2 > 0 Then
            If ListView1.Columns.Item(2).Width < ListView1.Width - 124 - ListView1.Columns.Item(1).Width - 2 Then
                ListView1.Columns.Item(2).Width = ListView1.Width - 124 - ListView1.Columns.Item(1).Width - 2
            End If
        End If

    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        Me.SaveAndClose()
    End Sub

    Public Sub SaveAndClose()
        If Me.ListView1.SelectedItems.Count = 1 Then
            ' The result folder is the full path in subitem 2, not the display name.
            Me.m_strSelectedFolder = Me.ListView1.SelectedItems.Item(0).SubItems(2).Text

            ' Only the exact tags TIFF and PDF are matched here; any other tag, such as PDFPlus or
            ' PDFPLUS, selects searchable PDF, which without a licence is PDF, as the list shows it.
            If Me.ListView1.SelectedItems.Item(0).Tag.Equals("TIFF") Then
                m_bSaveFormatTIFF = True
                m_bSaveFormatPDF = False
                m_bSaveFormatPDFplus = False
            ElseIf Me.ListView1.SelectedItems.Item(0).Tag.Equals("PDF") Or Not m_bPDFPlusLicenceValid Then
                m_bSaveFormatTIFF = False
                m_bSaveFormatPDF = True
                m_bSaveFormatPDFplus = False
            Else
                m_bSaveFormatTIFF = False
                m_bSaveFormatPDF = False
                m_bSaveFormatPDFplus = True
            End If

            ' The list is saved here as well, so added, renamed and deleted targets persist along
            ' with the choice.
            Me.SaveTargets()
            ' The form is hidden rather than closed, so the caller can still read the public
            ' result fields after ShowDialog returns. The result ends the dialog first: a modal
            ' form only hidden leaves its owner disabled on Mono.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
        Else
            ' With no single selection the form stays open and reports no folder.
            Me.m_strSelectedFolder = ""
        End If
    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.SaveAndClose()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.m_strSelectedFolder = ""
        ' Cancel discards only the selection; list edits made in this session are still written to
        ' the registry.
        Me.SaveTargets()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub AnderenNamenFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnderenNamenFestlegenToolStripMenuItem.Click
        Dim response As String

        If Me.ListView1.SelectedItems.Count = 1 Then
            ' InputBox returns an empty string when cancelled, which fails the length check below
            ' and leaves the name unchanged.
            response = InputBox(m_strNewFilename, m_strNewFilenameTitle)
            ' A name containing ">" is refused because ">" separates the fields of the stored
            ' registry entry.
            If response.Trim().Length > 0 AndAlso response.IndexOf(">"c) < 0 Then
                Me.ListView1.SelectedItems.Item(0).SubItems(1).Text = response
            End If
        End If
    End Sub

    Private Sub EintragLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EintragLöschenToolStripMenuItem.Click
        Dim itm As ListViewItem
        Dim i As Integer

        If Me.ListView1.SelectedItems.Count = 1 Then
            itm = Me.ListView1.SelectedItems.Item(0)
            ' The removal reaches the registry only when SaveTargets runs on OK or Cancel.
            Me.ListView1.Items.Remove(itm)
            itm = Nothing
            ' After a removal, each remaining row's text column is set to its current index.
            For i = 0 To Me.ListView1.Items.Count - 1 Step 1
                Me.ListView1.Items.Item(i).Text = CStr(i)
            Next
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' OK is enabled only for exactly one selected row, which is the case SaveAndClose acts on.
        If Me.ListView1.SelectedItems.Count = 1 Then
            Me.Button_OK.Enabled = True
        Else
            Me.Button_OK.Enabled = False
        End If
    End Sub

End Class
