''' <summary>
''' A modal dialog that edits two bounded integer settings on trackbars and a fast-mode on/off
''' choice. The constructor copies the caller's TBData into its own instance, and SyncDataToForm
''' clamps the values and pushes them into the controls. OK and Cancel call SyncFormToData, which
''' writes the trackbar positions back and records which button was pressed in bOK. The caller then
''' reads m_TrackbarData and the fast-mode fields after the dialog returns.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' The dialog's own copy of the settings, so edits never reach the object passed to the
    ''' constructor. The caller reads it after the dialog closes.
    ''' </summary>
    Public m_TrackbarData As TBData

    Public m_bFastMode As Boolean
    ''' <summary>
    ''' Set to True the first time either fast-mode button becomes checked. Nothing here clears it,
    ''' so it means the user touched the choice at least once.
    ''' </summary>
    Public m_bFastModeDirty As Boolean


    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        SyncFormToData(True)
        ' The result ends the dialog first: a modal form only hidden leaves its owner disabled on Mono.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        ' Cancel still copies the trackbar positions into m_TrackbarData. Only bOK = False tells
        ' the caller to ignore them.
        SyncFormToData(False)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub


    Public Sub New()
        ' Passing Nothing skips the copy step, so the dialog shows whatever a fresh TBData holds.
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal aTBData As TBData)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_TrackbarData = New TBData

        ' Stays False unless OK is pressed. Closing the window any other way never calls
        ' SyncFormToData, so it remains False.
        m_TrackbarData.bOK = False

        ' Copied field by field, so the caller's object is left untouched even when the user
        ' presses OK.
        If (aTBData IsNot Nothing) Then
            With m_TrackbarData
                .iMinValue1 = aTBData.iMinValue1
                .iMaxValue1 = aTBData.iMaxValue1
                .iCurrentValue1 = aTBData.iCurrentValue1
                .strDescription1 = aTBData.strDescription1
                .strDescription_LowValue1 = aTBData.strDescription_LowValue1
                .strDescription_HighValue1 = aTBData.strDescription_HighValue1

                .iMinValue2 = aTBData.iMinValue2
                .iMaxValue2 = aTBData.iMaxValue2
                .iCurrentValue2 = aTBData.iCurrentValue2
                .strDescription2 = aTBData.strDescription2
                .strDescription_LowValue2 = aTBData.strDescription_LowValue2
                .strDescription_HighValue2 = aTBData.strDescription_HighValue2

                .strOKButtonText = aTBData.strOKButtonText
                .strCancelButtonText = aTBData.strCancelButtonText
                .strWindowText = aTBData.strWindowText
            End With
        End If

        SyncDataToForm()
    End Sub

    Private Sub SyncDataToForm()
        With m_TrackbarData
            ' The range is set before Value is assigned, so the clamped value below is checked
            ' against the new limits.
            TrackBar1.Minimum = .iMinValue1
            TrackBar1.Maximum = .iMaxValue1
            TrackBar2.Minimum = .iMinValue2
            TrackBar2.Maximum = .iMaxValue2

            ' A TrackBar throws on a Value outside Minimum..Maximum, so the stored values are
            ' clamped first and the result is written back into the data. For example, with min 0,
            ' max 10 and current 15, the value becomes 10.
            If (.iCurrentValue1 < .iMinValue1) Then
                .iCurrentValue1 = .iMinValue1
            End If
            If (.iCurrentValue2 < .iMinValue2) Then
                .iCurrentValue2 = .iMinValue2
            End If
            If (.iCurrentValue1 > .iMaxValue1) Then
                .iCurrentValue1 = .iMaxValue1
            End If
            If (.iCurrentValue2 > .iMaxValue2) Then
                .iCurrentValue2 = .iMaxValue2
            End If

            TrackBar1.Value = .iCurrentValue1
            TrackBar2.Value = .iCurrentValue2

            Label1_Description.Text = .strDescription1
            Label2_Description.Text = .strDescription2

            Label1_TrackbarLowValue.Text = .strDescription_LowValue1
            Label2_TrackbarLowValue.Text = .strDescription_LowValue2
            Label1_TrackbarHighValue.Text = .strDescription_HighValue1
            Label2_TrackbarHighValue.Text = .strDescription_HighValue2

            Button_OK.Text = .strOKButtonText
            Button_Cancel.Text = .strCancelButtonText
            Me.Text = .strWindowText

        End With

    End Sub

    Private Sub SyncFormToData(ByVal bOKButtonPressed As Boolean)
        m_TrackbarData.iCurrentValue1 = TrackBar1.Value
        m_TrackbarData.iCurrentValue2 = TrackBar2.Value
        m_TrackbarData.bOK = bOKButtonPressed
    End Sub

    Private Sub RB_FastMode_on_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_FastMode_on.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked. Testing Checked means only the
        ' newly selected button changes the fields.
        If (RB_FastMode_on.Checked) Then
            m_bFastMode = True
            m_bFastModeDirty = True
        End If
    End Sub

    Private Sub RB_FastMode_off_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_FastMode_off.CheckedChanged
        If (RB_FastMode_off.Checked) Then
            m_bFastMode = False
            m_bFastModeDirty = True
        End If
    End Sub

    Private Sub RB_OCR_Lang6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_OCR_Lang6.CheckedChanged

    End Sub
End Class
