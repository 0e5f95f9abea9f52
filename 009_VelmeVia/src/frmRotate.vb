' Shows a dialog that previews the rotation of an image. LoadImage puts a thumbnail of the source
' in the first viewer and a copy of it in the second. Each change to the angle text box rotates
' that thumbnail again into the second viewer. The left and right buttons only edit the text, so
' the rotation runs through the TextChanged handler. m_bOK and DialogResult tell the caller
' whether OK was pressed, and LoadImage must run first, because an empty first viewer makes angle
' changes do nothing.
Imports System.Drawing
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.WinControls

Public Class frmRotate
    ''' <summary>
    ''' The caller reads this after the dialog hides; only btn_OK sets it to True.
    ''' </summary>
    Public m_bOK As Boolean

    Public Sub LoadImage(ByRef atImage As Atalasoft.Imaging.AtalaImage)
        ' Previews work on a copy resampled to 200 by bicubic, not on the caller's image at full
        ' size.
        Dim rcThumbnail As ResampleCommand = New ResampleCommand(200, ResampleMethod.BiCubic)
        WorkspaceViewer1.Image = (rcThumbnail.Apply(atImage)).Image
        WorkspaceViewer2.Image = CType(WorkspaceViewer1.Image.Clone(), AtalaImage)

        ' Each viewer is sized two pixels larger than its image and scrolled to centre it: a
        ' 200-wide image at zoom 1 gives width 202 and an offset of (202 - 200) / 2 = 1.
        WorkspaceViewer1.Width = WorkspaceViewer1.Image.Width + 2
        WorkspaceViewer1.Height = WorkspaceViewer1.Image.Height + 2
        WorkspaceViewer1.ScrollPosition = New Point(CInt((WorkspaceViewer1.Width - WorkspaceViewer1.Image.Width * WorkspaceViewer1.Zoom) / 2), CInt((WorkspaceViewer1.Height - WorkspaceViewer1.Image.Height * WorkspaceViewer1.Zoom) / 2))

        WorkspaceViewer1.AutoZoom() = AutoZoomMode.BestFit
        WorkspaceViewer2.AutoZoom() = AutoZoomMode.BestFit

        WorkspaceViewer2.Width = WorkspaceViewer2.Image.Width + 2
        WorkspaceViewer2.Height = WorkspaceViewer2.Image.Height + 2
        WorkspaceViewer2.ScrollPosition = New Point(CInt((WorkspaceViewer2.Width - WorkspaceViewer2.Image.Width * WorkspaceViewer2.Zoom) / 2), CInt((WorkspaceViewer2.Height - WorkspaceViewer2.Image.Height * WorkspaceViewer2.Zoom) / 2))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RotLeft.Click
        DecValue()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RotRight.Click
        IncValue()
    End Sub

    Private Sub IncValue()
        ' Because it starts at Double.MaxValue, text that will not parse stays at that value after
        ' adding 1, exceeds 360 and so resets the angle to zero.
        Dim dValue As Double = Double.MaxValue
        Try
            dValue = CDbl(TextBox1.Text)
        Catch ex As Exception
        End Try
        dValue += 1
        If (dValue < -360) Then dValue = 0
        If (dValue > 360) Then dValue = 0
        ' Writing the text raises TextChanged, which does the rotation; the format pads to three
        ' integer digits, so 5 becomes 005.0.
        TextBox1.Text = String.Format("{0:000.0}", dValue)
    End Sub

    Private Sub DecValue()
        Dim dValue As Double = Double.MaxValue
        Try
            dValue = CDbl(TextBox1.Text)
        Catch ex As Exception
        End Try
        ' Unlike IncValue, text that will not parse leaves the box unchanged here.
        If (dValue < Double.MaxValue) Then
            dValue -= 1
            ' Stepping past ±360 wraps to zero, so -360 followed by one more left step gives 0
            ' rather than -361.
            If (dValue < -360) Then dValue = 0
            If (dValue > 360) Then dValue = 0
            TextBox1.Text = String.Format("{0:000.0}", dValue)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If WorkspaceViewer1.Images.Count = 0 Then Exit Sub
        Dim dValue As Double = Double.MaxValue
        Try
            If (IsNumeric(TextBox1.Text)) Then
                dValue = CDbl(TextBox1.Text)
            End If
        Catch ex As Exception
        End Try
        ' Double.MaxValue marks text that is not numeric, and such input leaves the preview as it
        ' was.
        If (dValue < Double.MaxValue) Then
            If dValue > 360 Then dValue = 0
            If dValue < -360 Then dValue = 0
            RotatePic(dValue)
        End If
    End Sub

    Private Sub RotatePic(ByVal dValue As Double)
        If WorkspaceViewer1.Images.Count = 0 Then Exit Sub
        Dim rcRotate As RotateCommand
        'First clear the previous rotate image if any
        If (WorkspaceViewer2.Images.Count > 0) Then
            ' Disposing before Clear frees each earlier rotated image, since a new one is made on
            ' every text change.
            For Each image As AtalaImage In WorkspaceViewer2.Images
                image.Dispose()
                image = Nothing
            Next
        End If
        WorkspaceViewer2.Images.Clear()
        ' perform rotate command
        rcRotate = New RotateCommand(dValue, InterpolationMode.BiLinear, Color.White)
        ' The untouched thumbnail in the first viewer is rotated each time, so the angle is
        ' absolute and not added to the last preview; corners the turn leaves uncovered are filled
        ' white.
        WorkspaceViewer2.Image() = (rcRotate.Apply(WorkspaceViewer1.Image)).Image

        ' A rotated image can be larger than the thumbnail, so the viewer is resized and centred
        ' again.
        WorkspaceViewer2.Width = WorkspaceViewer2.Image.Width + 2
        WorkspaceViewer2.Height = WorkspaceViewer2.Image.Height + 2
        WorkspaceViewer2.ScrollPosition = New Point(CInt((WorkspaceViewer2.Width - WorkspaceViewer2.Image.Width * WorkspaceViewer2.Zoom) / 2), CInt((WorkspaceViewer2.Height - WorkspaceViewer2.Image.Height * WorkspaceViewer2.Zoom) / 2))

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        m_bOK = True
        ' Hiding keeps the form alive so the caller can read m_bOK; the result ends the dialog first, as a
        ' modal form only hidden leaves its owner disabled on Mono.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' m_bOK starts as False, so any close other than OK reads as not accepted.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_bOK = False
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' This resets m_bOK in case the same form was shown again after an earlier OK.
        m_bOK = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
