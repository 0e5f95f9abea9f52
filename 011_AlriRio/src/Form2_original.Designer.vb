<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
Friend Class Form2_original

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AlriRio.Form2_original", GetType(Form2_original).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property AlsEmailVersendenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AlsEmailVersendenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property AusschneidenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AusschneidenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property AxSC_MVCam11_OcxState() As Object
        Get
            Dim obj As Object = ResourceManager.GetObject("AxSC_MVCam11.OcxState", resourceCulture)
            Return obj
        End Get
    End Property

    Friend Shared ReadOnly Property AxTWAIN_GUI1_OcxState() As Object
        Get
            Dim obj As Object = ResourceManager.GetObject("AxTWAIN_GUI1.OcxState", resourceCulture)
            Return obj
        End Get
    End Property

    Friend Shared ReadOnly Property DruckenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DruckenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property EinfügenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("EinfügenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property FileList_ContextMenu_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("FileList_ContextMenu.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property FolderBrowserDialog1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("FolderBrowserDialog1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ImageList1_ImageStream() As System.Windows.Forms.ImageListStreamer
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageList1.ImageStream", resourceCulture)
            Return CType(obj, System.Windows.Forms.ImageListStreamer)
        End Get
    End Property

    Friend Shared ReadOnly Property ImageList1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageList1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ImageList2_ImageStream() As System.Windows.Forms.ImageListStreamer
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageList2.ImageStream", resourceCulture)
            Return CType(obj, System.Windows.Forms.ImageListStreamer)
        End Get
    End Property

    Friend Shared ReadOnly Property ImageList2_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageList2.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ImagePrintDocument1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ImagePrintDocument1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property JPGExportToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("JPGExportToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property KopierenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("KopierenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStrip1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("MenuStrip1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ÖffnenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ÖffnenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property OpenFileDialog1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("OpenFileDialog1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property PDFExportToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("PDFExportToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property PrintDialog1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("PrintDialog1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ProfileList_ContextMenue_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ProfileList_ContextMenue.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ProfilesMenue_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ProfilesMenue.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property SchliessenToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SchliessenToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property SchnellspeichernToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SchnellspeichernToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property SpeichernToolStripMenuItem_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SpeichernToolStripMenuItem.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property StatusStrip1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("StatusStrip1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ThumbnailViewContextMenuStrip1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ThumbnailViewContextMenuStrip1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ToolStrip1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ToolStrip1.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property ToolStrip2_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ToolStrip2.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_autosave_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_autosave.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_close_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_close.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_email_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_email.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_JPG_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_JPG.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_pdf_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_pdf.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_print_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_print.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_Profiles_ContextMenu_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_Profiles_ContextMenu.TrayLocation", resourceCulture)
            Return CType(obj, System.Drawing.Point)
        End Get
    End Property

    Friend Shared ReadOnly Property TS_save_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_save.Image", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
