Imports System.IO
Imports Telerik.WinControls.UI

''' <summary>
''' Members of Form1 that its other parts call and no file held: the licence check, the GUID of an
''' OCR job, auto-capture of a newly detected document, the page time-out of the multi-page
''' assistant, the export progress window and the auto-export profiles.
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
    ''' closed into one document (AbortPageTimeOutTimer).
    ''' </summary>
    Private Sub RestartPageTimeout()
        If m_tmrPageTimeout IsNot Nothing Then m_tmrPageTimeout.Dispose()
        OpenProgressTimer()
        m_frmProgress.ProgressBar1.Minimum = 0
        m_frmProgress.ProgressBar1.Maximum = m_iPageTimeoutCount
        m_frmProgress.ProgressBar1.Value = 0
        m_tmrPageTimeout = New System.Windows.Forms.Timer With {.Interval = 500}
        m_tmrPageTimeout.Enabled = True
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

End Class
