' Declares the CamControl user control's event-raising fields: a camera ActiveX control, an image
' list, menu settings and two timers. WithEvents lets class methods bind their events with Handles
' clauses.
Imports System.Reflection.Assembly

Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents AxSC_MVCam11 As AxSC_MVCAM1Lib.AxSC_MVCam1
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList

#Region "globale klassenvariablen"

    Private WithEvents m_CamMenuUserSettings As CamMenuSettings
    Private WithEvents m_tmrSetMenuWidth As Timer
    Private WithEvents m_tmrCamMenuSettings As Timer

#End Region 'globale klassenvariablen 

End Class
