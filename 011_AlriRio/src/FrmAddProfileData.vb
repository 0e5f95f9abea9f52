''' <summary>
''' Plain holder for a profile name and three integer settings.
''' </summary>
Class FrmAddProfileData
    Public m_strProfilename As String
    Public m_iLaser As Integer
    Public m_iCropState As Integer
    Public m_iCompression As Integer

End Class
