''' <summary>
''' Holds eight option values (three integers and five flags) as plain get/set properties over
''' private fields. Nothing is validated or announced on change. Each setter stores its value as
''' given, and each getter returns it unchanged. Integer options start at 0 and flags start at False
''' until they are set.
''' </summary>
Public Class SCSettings
    ''' <summary>
    ''' ColorMode, DPI and SnapshotFilter are kept as raw integers, and no range is enforced here.
    ''' Callers decide what each number means.
    ''' </summary>
    Private m_iColormode As Integer
    Private m_iDPI As Integer
    Private m_iSnapshotFilter As Integer
    Private m_bPlaySnapshotWav As Boolean
    Private m_bAutoBrightness As Boolean
    Private m_bLaser As Boolean
    Private m_bLight As Boolean
    Private m_bAutoSelect As Boolean

    Public Property ColorMode() As Integer
        Get
            Return m_iColormode
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is accepted, including zero or a negative value.
            m_iColormode = Value
        End Set
    End Property
    Public Property DPI() As Integer
        Get
            Return m_iDPI
        End Get
        Set(ByVal Value As Integer)
            m_iDPI = Value
        End Set
    End Property
    Public Property SnapshotFilter() As Integer
        Get
            Return m_iSnapshotFilter
        End Get
        Set(ByVal Value As Integer)
            m_iSnapshotFilter = Value
        End Set
    End Property
    Public Property PlaySnapshotWav() As Boolean
        Get
            Return m_bPlaySnapshotWav
        End Get
        Set(ByVal Value As Boolean)
            m_bPlaySnapshotWav = Value
        End Set
    End Property
    Public Property AutoBrightness() As Boolean
        Get
            Return m_bAutoBrightness
        End Get
        Set(ByVal Value As Boolean)
            m_bAutoBrightness = Value
        End Set
    End Property
    Public Property Laser() As Boolean
        Get
            Return m_bLaser
        End Get
        Set(ByVal Value As Boolean)
            m_bLaser = Value
        End Set
    End Property
    Public Property Light() As Boolean
        Get
            Return m_bLight
        End Get
        Set(ByVal Value As Boolean)
            m_bLight = Value
        End Set
    End Property
    Public Property AutoSelect() As Boolean
        Get
            Return m_bAutoSelect
        End Get
        Set(ByVal Value As Boolean)
            m_bAutoSelect = Value
        End Set
    End Property

End Class
