''' <summary>
''' SetImageList loads three bitmaps, then SetTransfer rotates them across three picture boxes by a
''' counter to animate a transfer. On load the form gets rounded corners when the native region
''' calls exist.
''' </summary>
Public Class frmTransfer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The region uses the form's size at load time, with 24-pixel corner ellipses.
            Call SetWindowRgn(Me.Handle, CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 24, 24), True)
        Catch ex As Exception
            ' No user32/gdi32 (Mono): the window stays square.
        End Try

    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub

    Public Sub SetImageList(ByVal aImage1 As Bitmap, ByVal aImage2 As Bitmap, ByVal aImage3 As Bitmap)

        ' Clearing first keeps exactly the three indexes that SetTransfer reads.
        ImageList1.Images.Clear()
        ImageList1.Images.Add(aImage1)
        ImageList1.Images.Add(aImage2)
        ImageList1.Images.Add(aImage3)

    End Sub

    Public Sub SetTransfer(ByVal iLoop As Integer)

        ' Wraps the counter to 0–2, so 4 gives 1 and each image shifts one box right. Negative
        ' counters leave negative remainders, no case matches and the boxes stay unchanged.
        iLoop = iLoop Mod 3

        Select Case iLoop
            Case 0
                PBox_Transfer1.Image = ImageList1.Images.Item(0)
                PBox_Transfer2.Image = ImageList1.Images.Item(1)
                PBox_Transfer3.Image = ImageList1.Images.Item(2)
            Case 1
                PBox_Transfer1.Image = ImageList1.Images.Item(2)
                PBox_Transfer2.Image = ImageList1.Images.Item(0)
                PBox_Transfer3.Image = ImageList1.Images.Item(1)
            Case 2
                PBox_Transfer1.Image = ImageList1.Images.Item(1)
                PBox_Transfer2.Image = ImageList1.Images.Item(2)
                PBox_Transfer3.Image = ImageList1.Images.Item(0)
        End Select
        ' Repaints each box at once rather than on the next paint message.
        PBox_Transfer1.Refresh()
        PBox_Transfer2.Refresh()
        PBox_Transfer3.Refresh()

    End Sub

End Class
