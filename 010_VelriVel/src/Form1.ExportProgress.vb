Imports Telerik.WinControls.UI

''' <summary>
''' Members of Form1: the licence check, the GUID of an OCR job, auto-capture of a newly detected
''' document, the page time-out of the multi-page assistant, the export progress window and the
''' auto-export profiles.
''' </summary>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True when the user licence stored for this camera (UserLic2 under the program's key) is the
    ''' one the licence calculation gives for the camera's serial number, as 011's Form2 checks it.
    ''' It unlocks PDF-Plus targets and the OCR language.
    ''' </summary>
    Private Function VerifyULic() As Boolean
        Dim iCameras, iModel, iSerial As Integer
        Try
            ' The camera is asked only while the window is shown larger than 10 x 10.
            If Me.Width > 10 And Me.Height > 10 And Me.WindowState <> FormWindowState.Minimized Then
                CamControl1.GetCameraDetails(iCameras, iModel, iSerial)
            End If
        Catch ex As Exception
            iSerial = 0
        End Try
        If iSerial <= 0 Then Return False

        Dim strULic2 As String = m_clsRegistry.GetStrValue("", "UserLic2", "", False)
        If strULic2.Trim.Length = 0 Then Return False
        Dim bValid As Boolean = False
        Return strULic2.Equals(SceyeLic_Service.Calc_Sceye_User_Lic(2543L * Calc_Sceye_Basiszahl(iSerial), bValid))
    End Function

    ''' <summary>
    ''' The base number of the licence: the serial's first two digits (year) times 3, the next two
    ''' (month) times 5 and the rest times 7; 10042317 gives 30 + 20 + 16219 = 16269.
    ''' </summary>
    Private Function Calc_Sceye_Basiszahl(ByVal iSerial As Integer) As Integer
        Dim strSerial As String = CStr(iSerial)
        Dim lYear As Long = CLng(strSerial.Substring(0, 2))
        Dim lMonth As Long = CLng(strSerial.Substring(2, 2))
        Return CInt(lYear * 3 + lMonth * 5 + (iSerial - (lYear * 1000000 + lMonth * 10000)) * 7)
    End Function

    ''' <summary>A new GUID in its 36-character form, naming one OCR job folder.</summary>
    Private Function GenerateGUID() As String
        Return Guid.NewGuid().ToString()
    End Function

    ''' <summary>
    ''' The camera saw a new document (any status but -1, which is a new frame or a light change):
    ''' the pause timer lets it settle, then HandleNewObjectDetected_PauseSymbol takes it.
    ''' </summary>
    Private Sub CamControl1_NewObjectDetected(ByVal status As Integer, ByVal ObjCounter As Integer, ByVal AutoBrightnessSteadyState As Integer, ByVal NumValidCorners As Integer) Handles CamControl1.NewObjectDetected
        If status = -1 Or m_bLockEvents Then Exit Sub
        m_tmrNewObjDetected_PauseSymbol.Enabled = False
        m_tmrNewObjDetected_PauseSymbol.Enabled = True
    End Sub

    ''' <summary>
    ''' The camera connects on its own time after InitCam (and may go away): capture is offered while
    ''' it is connected (status 3), as the Load sets it from the status it finds.
    ''' </summary>
    Private Sub CamControl1_ConnectionStatusChanged(ByVal OldStatus As Long, ByVal NewStatus As Long) Handles CamControl1.ConnectionStatusChanged
        SetButtonsActive(NewStatus = 3)
    End Sub

    ''' <summary>
    ''' After the pause: with auto-capture on, the new document is captured as the Scan button
    ''' does it, unless a dialog holds snapshots back.
    ''' </summary>
    Private Sub HandleNewObjectDetected_PauseSymbol()
        If RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On And Not m_bLockSnapshot Then
            Timer_Snapshot.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts the wait for the next page of the multi-page assistant anew: the progress window
    ''' counts m_iPageTimeoutCount ticks of the page time-out timer; when it is full the buffer is
    ''' closed into one document (AbortPageTimeOutTimer). The window and the timer of a wait that
    ''' runs are kept and only reset; AbortPageTimeOutTimer lets both go.
    ''' </summary>
    Private Sub RestartPageTimeout()
        If m_frmProgress Is Nothing OrElse m_frmProgress.IsDisposed Then OpenProgressTimer()
        m_frmProgress.ProgressBar1.Minimum = 0
        m_frmProgress.ProgressBar1.Maximum = m_iPageTimeoutCount
        m_frmProgress.ProgressBar1.Value = 0
        If m_tmrPageTimeout Is Nothing Then m_tmrPageTimeout = New System.Windows.Forms.Timer With {.Interval = 500}
        m_tmrPageTimeout.Stop()
        m_tmrPageTimeout.Start()
    End Sub

    ''' <summary>
    ''' Creates the export progress window (frmProgressbarList with 016's ProgressBarList) once,
    ''' owned by this form and placed over its lower-left corner above the status strip, as Move
    ''' and Resize keep it. bHidden keeps it hidden until an export shows it.
    ''' </summary>
    Private Sub SetupFrmExportProgressbarList(ByVal bHidden As Boolean)
        If m_frmExportProgressbarList Is Nothing Then
            m_frmExportProgressbarList = New frmProgressbarList
            m_frmExportProgressbarList.Owner = Me
        End If
        m_frmExportProgressbarList.Location = New Point(Me.Left + StatusStrip1.Left + 3, Me.Top + Me.Height - m_frmExportProgressbarList.Height - StatusStrip1.Height - 2)
        If Not bHidden Then m_frmExportProgressbarList.Show()
    End Sub

    ''' <summary>
    ''' Lists the transfer targets (registry Speicherziele\0, 1, ... as "name>format>folder", the
    ''' list frmStoreSelection keeps) as auto-export profiles: each item shows the name and carries
    ''' the whole entry as its Tag. A last item without a Tag adds a profile: CheckAutoExport then
    ''' opens the target selection.
    ''' </summary>
    Private Sub RefreshAutoExportComboBox()
        RCombo_AutoExportProfile.Items.Clear()
        Dim i As Integer = 0
        Dim strTarget As String = m_clsRegistry.GetStrValue("\Speicherziele", CStr(i), "-1", False)
        Do Until strTarget = "-1"
            RCombo_AutoExportProfile.Items.Add(New RadComboBoxItem(strTarget.Split(">"c)(0)) With {.Tag = strTarget})
            i += 1
            strTarget = m_clsRegistry.GetStrValue("\Speicherziele", CStr(i), "-1", False)
        Loop
        RCombo_AutoExportProfile.Items.Add(New RadComboBoxItem(m_clsLanguage.GetText("SBE_AutoExportProfile_AddProfile_Text", "")))
    End Sub

    ''' <summary>The context menu's Rename does what F2 does.</summary>
    Private Sub CtxMenu_RenameFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CtxMenu_RenameFile.Click
        m_bLockEvents = True
        m_bLockSnapshot = True
        DoRenameDocument()
        m_bLockEvents = False
        m_bLockSnapshot = False
    End Sub

    ''' <summary>
    ''' The last item of the auto-export profiles adds one: the target selection opens, and the
    ''' target picked there becomes the profile selected; without a pick the one selected before
    ''' stays.
    ''' </summary>
    Private Sub RCombo_AutoExportProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCombo_AutoExportProfile.SelectedIndexChanged
        Dim iIndex As Integer = RCombo_AutoExportProfile.SelectedIndex
        If iIndex >= 0 AndAlso RCombo_AutoExportProfile.Items(iIndex).Tag Is Nothing Then
            Dim iSelect As Integer = m_iComboBoxPrevIndex
            Dim strFolder As String = ""
            Dim iFormat As Integer
            If ShowStoreSelection(strFolder, iFormat) Then
                For i As Integer = 0 To RCombo_AutoExportProfile.Items.Count - 2
                    If CStr(RCombo_AutoExportProfile.Items(i).Tag).EndsWith(">" & strFolder) Then iSelect = i
                Next
            End If
            RCombo_AutoExportProfile.SelectedIndex = iSelect
        Else
            m_iComboBoxPrevIndex = iIndex
        End If
    End Sub

    ' Documents of the running export whose pages are all done.
    Private m_iExportDocumentsDone As Integer

    ''' <summary>
    ''' Lists the pages of the documents about to be exported in the export progress window, one row
    ''' a page in the order given, and shows it with the status strip's progress bar.
    ''' </summary>
    Private Sub StartExportProgress(ByVal lstFiles As List(Of String))
        SetupFrmExportProgressbarList(True)
        m_frmExportProgressbarList.ProgressBarList1.Reset()
        m_iExportDocumentsDone = 0
        For iDoc As Integer = 0 To lstFiles.Count - 1
            Dim strDocID As String = GetFilenameOnly(lstFiles(iDoc), True)
            Dim iPages As Integer = 1
            Try
                iPages = GetTiffPageCount(lstFiles(iDoc))
            Catch ex As Exception
            End Try
            For iPage As Integer = 1 To iPages
                ' Page types: 8 first page of a document, 2 its last, 4 the last of the last.
                Dim iPageType As Integer = If(iPage = 1, 8, 0) Or If(iPage = iPages, 2 Or If(iDoc = lstFiles.Count - 1, 4, 0), 0)
                m_frmExportProgressbarList.ProgressBarList1.AddEntry(strDocID, If(iPage = 1, strDocID, m_clsLanguage.GetText("SBE_SnapshotPage_Text", "Seite") & " " & iPage), 0, iPageType, False)
            Next
        Next
        ' The grid is built once, for all rows.
        m_frmExportProgressbarList.ProgressBarList1.RefreshView(True)
        With m_ProgressData
            .bProgressVisible = True
            .bProgressBarListVisible = True
            .iProgressValue1 = 0
            .iProgressMaxValue1 = m_DataColl.Count
            .bUpdateLabel = True
        End With
        m_ProgressTimer_Tick(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The pages of the document just exported are done.</summary>
    Private Sub FinishExportProgress(ByVal strFilename As String)
        Dim strDocID As String = GetFilenameOnly(strFilename, True)
        For i As Integer = 0 To m_DataColl.Count - 1
            If m_DataColl(i).DocID = strDocID Then m_frmExportProgressbarList.UpdateEntry(i, 100)
        Next
        m_ProgressTimer_Tick(Me, EventArgs.Empty)
        m_frmExportProgressbarList.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the progress as m_ProgressData holds it: the status strip's bar and its text, and the
    ''' export progress window.
    ''' </summary>
    Private Sub m_ProgressTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_ProgressTimer.Tick
        With m_ProgressData
            ToolStripProgressBar1.Visible = .bProgressVisible
            ToolStripProgressBar1.Maximum = Math.Max(.iProgressMaxValue1, 1)
            ToolStripProgressBar1.Value = Math.Min(.iProgressValue1, ToolStripProgressBar1.Maximum)
            If m_frmExportProgressbarList.Visible <> .bProgressBarListVisible Then
                m_frmExportProgressbarList.Visible = .bProgressBarListVisible
            End If
            If .bUpdateLabel Then
                .bUpdateLabel = False
                ToolStripStatusLabel3.Text = String.Format(m_clsLanguage.GetText("SBE_ExportProgress_Text", "{0}/{1} Seiten, {2}/{3} Dokumente"), _
                    .iProgressValue1, .iProgressMaxValue1, m_iExportDocumentsDone, m_frmExportProgressbarList.ProgressBarList1.GetDocumentCount())
            End If
        End With
    End Sub

    ''' <summary>The status of the last export: a click shows or hides its progress window.</summary>
    Private Sub ToolStripStatusLabel3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel3.Click
        If m_DataColl.Count > 0 Then
            m_ProgressData.bProgressBarListVisible = Not m_ProgressData.bProgressBarListVisible
        End If
    End Sub

    ' The export progress window stores no rows: they are kept here, in m_DataColl.
    Private Sub m_frmExportProgressbarList_DataColl_AddValue(ByVal aRowData As DalriDex.ProgressBarList.RowData) Handles m_frmExportProgressbarList.DataColl_AddValue
        m_DataColl.Add(aRowData)
    End Sub

    Private Sub m_frmExportProgressbarList_DataColl_Clear() Handles m_frmExportProgressbarList.DataColl_Clear
        m_DataColl.Clear()
    End Sub

    Private Sub m_frmExportProgressbarList_DataColl_GetCount(ByRef iCount As Integer) Handles m_frmExportProgressbarList.DataColl_GetCount
        iCount = m_DataColl.Count
    End Sub

    Private Sub m_frmExportProgressbarList_DataColl_GetValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData) Handles m_frmExportProgressbarList.DataColl_GetValue
        aRowData = m_DataColl(iIndex)
    End Sub

    Private Sub m_frmExportProgressbarList_DataColl_UpdateValue(ByVal iIndex As Integer, ByRef aRowData As DalriDex.ProgressBarList.RowData) Handles m_frmExportProgressbarList.DataColl_UpdateValue
        m_DataColl(iIndex) = aRowData
    End Sub

    ''' <summary>A page is exported: the status strip counts it.</summary>
    Private Sub m_frmExportProgressbarList_PageFinished(ByVal iIndex As Integer, ByVal iTotalPages As Integer) Handles m_frmExportProgressbarList.PageFinished
        m_ProgressData.iProgressValue1 = iIndex + 1
        m_ProgressData.iProgressMaxValue1 = iTotalPages
        m_ProgressData.bUpdateLabel = True
    End Sub

    ''' <summary>A document is exported, all its pages: the status strip counts it.</summary>
    Private Sub m_frmExportProgressbarList_DocumentFinished(ByVal iTotalDocumentcount As Integer) Handles m_frmExportProgressbarList.DocumentFinished
        m_iExportDocumentsDone += 1
        m_ProgressData.bUpdateLabel = True
    End Sub

    ''' <summary>The export is done: its progress window and bar go; the status text stays.</summary>
    Private Sub m_frmExportProgressbarList_AllFinished() Handles m_frmExportProgressbarList.AllFinished
        m_ProgressData.bProgressVisible = False
        m_ProgressData.bProgressBarListVisible = False
    End Sub

End Class
