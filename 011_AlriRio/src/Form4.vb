' Builds a preview of up to the first three pages of a TIFF file on this form, using the Atalasoft
' imaging library. FillThumbs sets up the thumbnail view and labels and opens the file. For each
' page it decodes the bytes of the page's first tag as an image, passes that through
' AddBorderToThumb for a framed, shadowed copy, and adds the copy as a captioned item.
' gbIsFillingThumbs is raised while this runs, and the mouse-hover handler waits on it before
' closing the form.
Imports System.IO
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging.Drawing
Imports Atalasoft.Imaging.ImageProcessing.Effects

Public Class Form4
    Event Info(ByVal strMessage As String)

    ''' <summary>
    ''' Set at the start of FillThumbs and cleared at its end; Form4_MouseHover polls it.
    ''' </summary>
    Dim gbIsFillingThumbs As Boolean
    ''' <summary>
    ''' Public so callers can set it before FillThumbs; True gives 180x180 thumbnails, False gives
    ''' 80x80.
    ''' </summary>
    Public gbThumbPreviewMode As Boolean

    ''' <summary>
    ''' At most three pages are shown. With PageCount 5, pages 0 to 2 get the captions "Seite 1" to
    ''' "Seite 3". With PageCount 0, the loop runs from 0 to -1 and adds nothing.
    ''' </summary>
    Public Sub FillThumbs(ByVal Filename As String, ByVal PageCount As Integer)
        gbIsFillingThumbs = True
        Dim OverviewImage As AtalaImage = Nothing
        Dim fsrDocument As FileStream
        Dim iPageNumber As Integer
        Dim SrcFile As New TiffFile
        Dim CurTiffImage As TiffDirectory
        Dim CurTag As Metadata.TiffTag
        Dim dimBorderImage As AtalaImage
        fsrDocument = Nothing

        ThumbnailView1.Asynchronous = False
        If gbThumbPreviewMode = True Then
            ThumbnailView1.ThumbnailSize = New Size(180, 180)
        Else
            ThumbnailView1.ThumbnailSize = New Size(80, 80)
        End If
        ThumbnailView1.Spacing = 20


        ThumbnailView1.BackColor = Me.BackColor

        ' The same four scrollbar settings are applied again after the items are added.
        ThumbnailView1.VerticalScroll.Visible = False
        ThumbnailView1.HorizontalScroll.Visible = False
        ThumbnailView1.VerticalScroll.Enabled = False
        ThumbnailView1.HorizontalScroll.Enabled = False

        ThumbnailView1.CaptionLines = 0
        ThumbnailView1.Location = New Point(8, 0)

        Label1.Left = 0
        Label2.Left = 0
        Label3.Left = 0
        Label1.Width = Panel1.Width
        Label2.Width = Panel1.Width
        Label3.Width = Panel1.Width
        ' Captions under 16 characters are centred; longer ones are left-aligned.
        If Label1.Text.Length < 16 Then
            Label1.TextAlign = ContentAlignment.MiddleCenter
        Else
            Label1.TextAlign = ContentAlignment.MiddleLeft
        End If
        ThumbnailView1.Width = Me.Width
        ' The view gets the form's height minus the label panel.
        ThumbnailView1.Height = Me.Height - Panel1.Height

        Try
            fsrDocument = New FileStream(Filename, FileMode.Open, FileAccess.Read)
            dimBorderImage = Nothing

            ' Both branches run the same page body. Only the upper bound differs: PageCount - 1
            ' for three or fewer pages, otherwise 2.
            If PageCount <= 3 Then 'only process first three pages

                For iPageNumber = 0 To PageCount - 1
                    Try
                        ' After reading page iPageNumber, Images(0) holds that page's directory.
                        ' If its first tag's data is not a decodable byte array, the Catch below
                        ' adds the page by file name and index instead.
                        SrcFile.Read(fsrDocument, iPageNumber)
                        CurTiffImage = SrcFile.Images(0) 'get first image of selected TiffFile object SrcFile
                        CurTag = CurTiffImage.Tags(0)
                        ' The previous page's image is disposed before being replaced. The
                        ' thumbnail holds a separate drawn copy, and the last image is disposed in
                        ' Finally.
                        If Not (OverviewImage Is Nothing) Then OverviewImage.Dispose() : OverviewImage = Nothing
                        OverviewImage = AtalaImage.FromByteArray(CType(CurTag.Data, Byte()), Nothing)  'the overview image is the first tiff image saved with the document.
                        ' Cleared so each page gets a fresh output image through the ByRef
                        ' parameter.
                        dimBorderImage = Nothing
                        AddBorderToThumb(OverviewImage, dimBorderImage)
                        ThumbnailView1.Items.Add(dimBorderImage, "Seite " & iPageNumber + 1)
                    Catch
                        'entire file (better than nothing, as first page is preview page)
                        ThumbnailView1.Items.Add(Filename, iPageNumber, "Seite " & iPageNumber + 1)
                    End Try

                Next iPageNumber

            Else
                For iPageNumber = 0 To 2 'only process first three pages
                    Try
                        SrcFile.Read(fsrDocument, iPageNumber)
                        CurTiffImage = SrcFile.Images(0) 'get first image of selected TiffFile object SrcFile
                        CurTag = CurTiffImage.Tags(0)
                        If Not (OverviewImage Is Nothing) Then OverviewImage.Dispose() : OverviewImage = Nothing
                        OverviewImage = AtalaImage.FromByteArray(CType(CurTag.Data, Byte()), Nothing)  'the overview image is the first tiff image saved with the document.
                        dimBorderImage = Nothing
                        AddBorderToThumb(OverviewImage, dimBorderImage)
                        ThumbnailView1.Items.Add(dimBorderImage, "Seite " & iPageNumber + 1)
                    Catch
                        'entire file (better than nothing, as first page is preview page)
                        ThumbnailView1.Items.Add(Filename, iPageNumber, "Seite " & iPageNumber + 1)
                    End Try
                Next iPageNumber

            End If


        Catch ex As Exception
            ' Failures outside the per-page Try, such as the file failing to open, are reported
            ' through Info and not rethrown.
            RaiseEvent Info("Exception " & ex.Message & " during FillThumbs in Form4 (preview).")
        Finally
            RaiseEvent Info("Finalize.")
            SrcFile = Nothing
            If Not (fsrDocument Is Nothing) Then
                fsrDocument.Close()
                fsrDocument = Nothing
            End If
            If Not (OverviewImage Is Nothing) Then
                OverviewImage.Dispose()
            End If
        End Try


        ThumbnailView1.VerticalScroll.Visible = False
        ThumbnailView1.HorizontalScroll.Visible = False
        ThumbnailView1.VerticalScroll.Enabled = False
        ThumbnailView1.HorizontalScroll.Enabled = False

        gbIsFillingThumbs = False
    End Sub

    ''' <summary>
    ''' Makes a canvas 10 pixels larger each way, draws a white, black-edged rectangle 6 pixels
    ''' smaller than the canvas, adds a drop shadow offset by (3,3), then draws the input at (3,3).
    ''' For a 100x80 input, the canvas is 110x90 and the rectangle is 104x84.
    ''' </summary>
    Private Sub AddBorderToThumb(ByRef InputImage As AtalaImage, ByRef OutputImage As AtalaImage)
        Dim dimOutputBitmap As AtalaImage = New AtalaImage(InputImage.Width + 10, InputImage.Height + 10, PixelFormat.Pixel24bppBgr, Color.FromArgb(0, Color.Fuchsia))

        Dim Canvas As New Canvas(dimOutputBitmap)
        Canvas.DrawRectangle(New Rectangle(0, 0, dimOutputBitmap.Width - 6, dimOutputBitmap.Height - 6), New AtalaPen(Color.Black), New SolidFill(Color.White))

        Dim afxDropShadow As New DropShadowCommand(New Point(3, 3), Color.FromArgb(120, Color.Black), 2.0, False)
        Dim dimHelper = afxDropShadow.Apply(dimOutputBitmap).Image

        ' The shadow result is cloned so the command's image and the canvas can both be disposed.
        OutputImage = CType(dimHelper.Clone(), AtalaImage)
        dimHelper.Dispose()

        dimOutputBitmap.Dispose()

        Using gOutput As Graphics = OutputImage.GetGraphics()
            InputImage.Draw(gOutput, New Rectangle(3, 3, InputImage.Width, InputImage.Height))
        End Using
    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Hovering closes the form. If filling is still under way, it first loops in 100 ms sleeps,
    ''' with DoEvents processing pending messages, until the flag clears.
    ''' </summary>
    Private Sub Form4_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        Try
            Do While (gbIsFillingThumbs = True)
                RaiseEvent Info("MouseHover sleep during FillThumbs.")
                Threading.Thread.Sleep(100)
                Application.DoEvents()
            Loop
            RaiseEvent Info("MouseHover close.")
            Me.Close()

        Catch ex As Exception
            RaiseEvent Info("MouseHover close exception. " & ex.Message)
        End Try
    End Sub
End Class
