Namespace Global.ContrastTrackbar

    ''' <summary>
    ''' Slider between two pictures (minus on the left, plus on the right; a click on one steps the value by one), as
    ''' the camera menu uses it for contrast and brightness. Value stays within Minimum..Maxmimun. ValueChanged
    ''' reports a change made by the user or through Value, not the one a new Minimum or Maxmimun forces.
    ''' </summary>
    Public Class ctrlContrastTrackbar
        Inherits UserControl

        Public Event ValueChanged(ByVal iNewValue As Integer)

        Private WithEvents m_TrackBar As New TrackBar
        Private WithEvents m_picMinus As New PictureBox
        Private WithEvents m_picPlus As New PictureBox
        Private m_iReported As Integer

        Public Sub New()
            m_TrackBar.AutoSize = False
            m_TrackBar.TickStyle = TickStyle.None
            m_TrackBar.Dock = DockStyle.Fill
            m_picMinus.Dock = DockStyle.Left
            m_picPlus.Dock = DockStyle.Right
            For Each pic As PictureBox In New PictureBox() {m_picMinus, m_picPlus}
                pic.Width = 28
                pic.SizeMode = PictureBoxSizeMode.CenterImage
            Next
            Controls.AddRange(New Control() {m_TrackBar, m_picMinus, m_picPlus})
        End Sub

        Public Property Minimum() As Integer
            Get
                Return m_TrackBar.Minimum
            End Get
            Set(ByVal value As Integer)
                m_TrackBar.Minimum = value
                KeepInRange()
            End Set
        End Property

        Public Property Maxmimun() As Integer
            Get
                Return m_TrackBar.Maximum
            End Get
            Set(ByVal value As Integer)
                m_TrackBar.Maximum = value
                KeepInRange()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return m_TrackBar.Value
            End Get
            Set(ByVal value As Integer)
                m_TrackBar.Value = Math.Max(m_TrackBar.Minimum, Math.Min(m_TrackBar.Maximum, value))
                Report()
            End Set
        End Property

        Public Sub SetImages(ByVal imgMinus As Image, ByVal imgPlus As Image)
            m_picMinus.Image = imgMinus
            m_picPlus.Image = imgPlus
        End Sub

        Public Sub ClearTrackbarBackgroundImage()
            Me.BackgroundImage = Nothing
            m_TrackBar.BackgroundImage = Nothing
        End Sub

        ' A new range moves the value without a report (Mono's TrackBar would move it only when it shows).
        Private Sub KeepInRange()
            m_TrackBar.Value = Math.Max(m_TrackBar.Minimum, Math.Min(m_TrackBar.Maximum, m_TrackBar.Value))
            m_iReported = m_TrackBar.Value
        End Sub

        ' Mono's TrackBar also raises Scroll when it first shows, so only a value not yet reported counts.
        Private Sub Report() Handles m_TrackBar.Scroll
            If m_TrackBar.Value = m_iReported Then Return
            m_iReported = m_TrackBar.Value
            RaiseEvent ValueChanged(m_iReported)
        End Sub

        Private Sub m_picMinus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_picMinus.Click
            Value -= 1
        End Sub

        Private Sub m_picPlus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_picPlus.Click
            Value += 1
        End Sub
    End Class

End Namespace
