Imports System.IO
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.Codec.Tiff

''' <summary>Test documents: pages of distinct widths with their number in large text.</summary>
Friend Module Pages
    Function PageBitmap(number As Integer, Optional text As String = "") As Bitmap
        Dim bmp As New Bitmap(1000 + 100 * number, 1400)
        bmp.SetResolution(150, 150)
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.DrawString("PAGE " & number & " " & text, New Font(FontFamily.GenericSansSerif, 48), Brushes.Black, 60, 120)
        End Using
        Return bmp
    End Function

    ''' <summary>Writes a multi-page TIFF with JPEG-compressed pages 1..count.</summary>
    Function MakeTiff(file As String, count As Integer, Optional text As String = "") As String
        Dim tif As New TiffFile()
        For i = 1 To count
            Dim ms As New MemoryStream()
            PageBitmap(i, text).Save(ms, Imaging.ImageFormat.Png)
            ms.Position = 0
            tif.Images.Add(New TiffDirectory(New AtalaImage(ms), New TiffEncoder(TiffCompression.JpegCompression)))
        Next
        tif.Save(file)
        Return file
    End Function

    ''' <summary>A one-page TIFF whose JPEG data, from after its start marker at 8 up to its end marker, is damaged.</summary>
    Function MakeDamagedTiff(file As String) As String
        Dim data = IO.File.ReadAllBytes(MakeTiff(file, 1))
        Dim i = 10
        Do Until data(i) = &HFF AndAlso data(i + 1) = &HD9
            data(i) = 0
            i += 1
        Loop
        IO.File.WriteAllBytes(file, data)
        Return file
    End Function

    ''' <summary>The widths of the pages of a TIFF file, as ImageMagick reads them.</summary>
    Function Widths(file As String) As String
        Return Tool("identify", "-format ""%w "" """ & file & """").Trim()
    End Function
End Module
