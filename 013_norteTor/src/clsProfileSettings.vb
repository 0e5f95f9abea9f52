' Holds one scan profile as a string-keyed dictionary behind typed properties, and moves it to and
' from storage by raising events instead of doing any storage itself. Both constructors seed every
' public property's key with -1 by reflection. Load and Save walk the same property list: Load
' asks a listener for each value by name, and Save hands each value out by name, both with a slot
' index. A second constructor decodes a packed integer of flag bits into settings, and two text
' builders ask a listener for localized words to describe the profile; Clone copies the dictionary
' into a fresh instance.
Imports System.Text

Public Class clsProfileSettings

#Region "events"
  ''' <summary>
  ''' Raised by Save once for each public property; the listener decides where the name/value pair
  ''' for slot iIndex is kept.
  ''' </summary>
  Public Event SaveSettings(ByVal iIndex As Integer, ByVal strSettingName As String, ByVal strSettingValue As String)
  ''' <summary>
  ''' Raised by Load with strSettingValue set to Nothing; a listener that leaves it Nothing keeps
  ''' the current dictionary value.
  ''' </summary>
  Public Event LoadSettings(ByVal iIndex As Integer, ByVal strSettingName As String, ByRef strSettingValue As String)
  ''' <summary>
  ''' Raised by the text builders; strText comes back holding whatever the listener wrote, and is
  ''' left unchanged if no listener writes it.
  ''' </summary>
  Public Event GetLngText(ByVal strIdentifier As String, ByVal strDefaultText As String, ByRef strText As String)
#End Region

  'structure to hold all properties and allow access
  Public m_dictSettings As New Dictionary(Of String, String)

#Region "Properties"
  ''' <summary>
  ''' Read back as Integer from the stored string; an unset value reads as -1, which this class and
  ''' its text builders treat as "not set".
  ''' </summary>
  Public Property Colormode() As Integer
    Get
      Return GetDictValue("Colormode")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Colormode", value)
    End Set
  End Property

  Public Property DPI() As Integer
    Get
      Return GetDictValue("DPI")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("DPI", value)
    End Set
  End Property

  Public Property Filter() As Integer
    Get
      Return GetDictValue("Filter")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Filter", value)
    End Set
  End Property

  Public Property AutoCrop() As Integer
    Get
      Return GetDictValue("AutoCrop")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("AutoCrop", value)
    End Set
  End Property

  Public Property AutoBrightness() As Integer
    Get
      Return GetDictValue("AutoBrightness")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("AutoBrightness", value)
    End Set
  End Property

  Public Property Brightness() As Integer
    Get
      Return GetDictValue("Brightness")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Brightness", value)
    End Set
  End Property

  Public Property Laser() As Integer
    Get
      Return GetDictValue("Laser")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Laser", value)
    End Set
  End Property

  Public Property Light() As Integer
    Get
      Return GetDictValue("Light")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Light", value)
    End Set
  End Property

  ''' <summary>
  ''' String properties that were never set read back as the text "-1".
  ''' </summary>
  Public Property ProfileName() As String
    Get
      Return GetDictValue("ProfileName")
    End Get
    Set(ByVal value As String)
      SetDictValue("ProfileName", value)
    End Set
  End Property

  Public Property TransferMode() As Integer
    Get
      Return GetDictValue("TransferMode")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("TransferMode", value)
    End Set
  End Property

  Public Property Rotation() As Integer
    Get
      Return GetDictValue("Rotation")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Rotation", value)
    End Set
  End Property

  Public Property Group() As Integer
    Get
      Return GetDictValue("Group")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("Group", value)
    End Set
  End Property

  Public Property KeyNumber() As Integer
    Get
      Return GetDictValue("KeyNumber")
    End Get
    Set(ByVal value As Integer)
      SetDictValue("KeyNumber", value)
    End Set
  End Property

  Public Property PathExternalApp() As String
    Get
      ' string kann nicht als integer konvertiert werden und erzeugt fehler.
      Return GetDictValue("PathExternalApp")
    End Get
    Set(ByVal value As String)
      SetDictValue("PathExternalApp", value)
    End Set
  End Property
#End Region

#Region "sub properties Get and Set"
  ''' <summary>
  ''' reads a value from global dictionary 
  ''' </summary>
  ''' <param name="strKey">index of property in dictionary</param>
  ''' <returns>value of property</returns>
  ''' <remarks></remarks>
  Private Function GetDictValue(ByVal strKey As String) As String
    ' A missing key yields -1, which Visual Basic converts to the string "-1" to fit the String
    ' return type; since both constructors run InitDictionary, a key is only missing if it was
    ' removed through the public dictionary.
    If m_dictSettings.ContainsKey(strKey) Then
      Return m_dictSettings.Item(strKey)
    Else
      Return -1
    End If
  End Function

  ''' <summary>
  ''' writes to global dictionary 
  ''' </summary>
  ''' <param name="strKey">index of property in dictionary</param>
  ''' <param name="strValue">value of property</param>
  ''' <remarks></remarks>
  Private Sub SetDictValue(ByVal strKey As String, ByVal strValue As String)
    ' Adds or overwrites, so a new or a repeated key never fails.
    If m_dictSettings.ContainsKey(strKey) Then
      m_dictSettings.Item(strKey) = strValue
    Else
      m_dictSettings.Add(strKey, strValue)
    End If
  End Sub
#End Region

#Region "Constructor"
  ''' <summary>
  ''' constructor: fills dictionary with default values
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    MyBase.New()
    ' Must run before any property is read so that every getter finds its key.
    InitDictionary()
  End Sub
  Public Sub Load(ByVal iIndex As Integer)
    Dim aPropInfo() As System.Reflection.PropertyInfo
    Dim value As Object = Nothing
    ' Reflection lists every public property, so a property added to this class is initialized,
    ' loaded and saved automatically under its own name.
    aPropInfo = GetType(clsProfileSettings).GetProperties()
    For Each p As System.Reflection.PropertyInfo In aPropInfo
      value = Nothing
      ' The Object local is passed to the ByRef String parameter and copied back after the event,
      ' so it stays Nothing unless a listener wrote a value.
      RaiseEvent LoadSettings(iIndex, p.Name, value)
      If Not (value Is Nothing) Then
        SetDictValue(p.Name, value)
      End If
      p = Nothing
    Next
  End Sub

  Public Sub Save(ByVal iIndex As Integer)
    Dim aPropInfo() As System.Reflection.PropertyInfo
    Dim value As Object = Nothing
    aPropInfo = GetType(clsProfileSettings).GetProperties()
    For Each p As System.Reflection.PropertyInfo In aPropInfo
      ' Skips indexed properties, which GetValue cannot read without index arguments.
      If p.GetIndexParameters().Length = 0 Then
        ' Reads through the property getter, so integer properties leave as numbers parsed from
        ' the stored string, e.g. stored "200" is raised as 200 and arrives at the listener as
        ' "200".
        value = p.GetValue(Me, Nothing)
        If Not (value Is Nothing) Then
          RaiseEvent SaveSettings(iIndex, p.Name, value)
        End If
      End If
      p = Nothing
    Next
  End Sub

  ''' <summary>
  ''' Gives each public property its key with -1 (stored as "-1"), the "not set" marker used by the
  ''' getters and text builders.
  ''' </summary>
  Private Sub InitDictionary()
    Dim aPropInfo() As System.Reflection.PropertyInfo
    aPropInfo = GetType(clsProfileSettings).GetProperties()
    For Each p As System.Reflection.PropertyInfo In aPropInfo
      SetDictValue(p.Name, -1)
      p = Nothing
    Next
  End Sub
  ''' <summary>
  ''' constructor generates a clsProfileSettings by a single integer as bitarray
  ''' 
  ''' </summary>
  ''' <param name="iSettingArray">bitarray holds settings</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal iSettingArray As Integer)

    Dim power As Integer
    Dim iCount As Integer = 0
    ' Every property starts at -1; only the bits handled below change anything.
    InitDictionary()
    Do
      ' power is 2^iCount for iCount 0 to 30, which stays inside the Integer range; each setting
      ' is tested as a single bit.
      power = 2 ^ iCount
      If (iSettingArray And power) = (power) Then
        ' Bits are handled from low to high, so when several bits of one group are set the later
        ' one wins: bits 3 and 4 together give DPI 200, and bit 17 overrides any of bits 3 to 5
        ' with DPI 400. Bits 10, 11, 15, 16 and 18 and above are ignored.
        Select Case iCount
          Case 0 '1
            Colormode = 1
          Case 1 '2
            Colormode = 2
          Case 2 '4
            Colormode = 3
          Case 3 '8
            DPI = 100
          Case 4 '16
            DPI = 200
          Case 5 '32
            DPI = 300
          Case 6 '64
            Filter = 2
          Case 7 '128
            Filter = 1
          Case 8 '256
            Filter = 0
          Case 9 '512
            AutoBrightness = 1
          Case 12 '4096
            Laser = 1
          Case 13 '8192
            Light = 1
          Case 14 '16384
            AutoCrop = 1
          Case 17 '131072
            DPI = 400
          Case Else
        End Select
      Else
        ' Only Laser, Light and AutoCrop get an explicit 0 when their bit is clear; other groups
        ' stay -1 when none of their bits is set. Example: 16529 = 1+16+128+16384 gives Colormode
        ' 1, DPI 200, Filter 1, AutoCrop 1, Laser 0, Light 0 and AutoBrightness -1.
        Select Case iCount
          Case 12
            Laser = 0
          Case 13
            Light = 0
          Case 14                       'Autocrop
            AutoCrop = 0
        End Select
      End If
      iCount += 1
    Loop Until iCount > 30
  End Sub
#End Region

#Region "Interface"

  ''' <summary>
  ''' Builds the full summary of DPI, color mode, optional auto-brightness, filter, crop, laser and
  ''' light, each part fetched through GetLngText. Separators are appended before most parts
  ''' regardless of value, so an unset value (-1) leaves an empty part between commas.
  ''' </summary>
  Public Function ToString2() As String
    Dim sbAdSummary As New StringBuilder

    ' Shared by every GetLngText call, so each part appends whatever was last written into it.
    Dim strTemp As String = ""

    Select Case DPI
      Case 100
        RaiseEvent GetLngText("100dpi", "100 dpi", strTemp)
        sbAdSummary.Append(strTemp)
      Case 200
        RaiseEvent GetLngText("200dpi", "200 dpi", strTemp)
        sbAdSummary.Append(strTemp)
      Case 300
        RaiseEvent GetLngText("300dpi", "300 dpi", strTemp)
        sbAdSummary.Append(strTemp)
      Case 400
        RaiseEvent GetLngText("400dpi", "400 dpi", strTemp)
        sbAdSummary.Append(strTemp)
    End Select

    sbAdSummary.Append(", ")

    Select Case Colormode
      Case 1 'color
        RaiseEvent GetLngText("color", "color", strTemp)
        sbAdSummary.Append(strTemp)
      Case 2
        RaiseEvent GetLngText("grayscale", "grayscale", strTemp)
        sbAdSummary.Append(strTemp)
      Case 3
        RaiseEvent GetLngText("blackwhite", "black-white", strTemp)
        sbAdSummary.Append(strTemp)
    End Select

    If AutoBrightness = 1 Then
      sbAdSummary.Append(", ")
      RaiseEvent GetLngText("autobrightness", "auto-brightness", strTemp)
      sbAdSummary.Append(strTemp)
    End If

    sbAdSummary.Append(", ")
    Select Case Filter
      Case 2
        RaiseEvent GetLngText("textfilter", "text filter", strTemp)
        sbAdSummary.Append(strTemp)
      Case 1
        RaiseEvent GetLngText("smooth", "smooth filter", strTemp)
        sbAdSummary.Append(strTemp)
      Case 0
        RaiseEvent GetLngText("nofilter", "no filter", strTemp)
        sbAdSummary.Append(strTemp)
    End Select

    sbAdSummary.Append(", ")
    If AutoCrop = 1 Then
      RaiseEvent GetLngText("autocrop", "auto-crop", strTemp)
      sbAdSummary.Append(strTemp)
    Else
      RaiseEvent GetLngText("noautocrop", "no auto-crop", strTemp)
      sbAdSummary.Append(strTemp)
    End If


    sbAdSummary.Append(", ")
    Select Case Laser
      Case 1
        RaiseEvent GetLngText("laseron", "laser on", strTemp)
        sbAdSummary.Append(strTemp)
      Case 0
        RaiseEvent GetLngText("laseroff", "laser off", strTemp)
        sbAdSummary.Append(strTemp)
    End Select

    sbAdSummary.Append(", ")
    Select Case Light
      Case 1
        RaiseEvent GetLngText("lighton", "light on", strTemp)
        sbAdSummary.Append(strTemp)
      Case 0
        RaiseEvent GetLngText("lightoff", "light off", strTemp)
        sbAdSummary.Append(strTemp)
    End Select

    Return sbAdSummary.ToString
  End Function


  ''' <summary>
  ''' Short summary of DPI, color mode and auto-crop only; returns an empty string while DPI is
  ''' unset (-1), so an unused profile shows no text.
  ''' </summary>
  Public Overrides Function ToString() As String
    Dim sbAdSummary As New StringBuilder
    If DPI = -1 Then
      Return ""
    Else
      Dim strTemp As String = ""

      Select Case DPI
        Case 100
          RaiseEvent GetLngText("100dpi", "100 dpi", strTemp)
          sbAdSummary.Append(strTemp)
        Case 200
          RaiseEvent GetLngText("200dpi", "200 dpi", strTemp)
          sbAdSummary.Append(strTemp)
        Case 300
          RaiseEvent GetLngText("300dpi", "300 dpi", strTemp)
          sbAdSummary.Append(strTemp)
        Case 400
          RaiseEvent GetLngText("400dpi", "400 dpi", strTemp)
          sbAdSummary.Append(strTemp)
      End Select

      sbAdSummary.Append(", ")

      Select Case Colormode
        Case 1 'color
          RaiseEvent GetLngText("color", "color", strTemp)
          sbAdSummary.Append(strTemp)
        Case 2
          RaiseEvent GetLngText("grayscale", "grayscale", strTemp)
          sbAdSummary.Append(strTemp)
        Case 3
          RaiseEvent GetLngText("blackwhite", "black-white", strTemp)
          sbAdSummary.Append(strTemp)
      End Select

      ' Unlike ToString2, the separator is added only together with the crop text, so "no
      ' auto-crop" never appears here.
      If AutoCrop = 1 Then
        RaiseEvent GetLngText("autocrop", "auto-crop", strTemp)
        sbAdSummary.Append(", ")
        sbAdSummary.Append(strTemp)
      End If

      Return sbAdSummary.ToString
    End If
  End Function

  Public Function Clone() As clsProfileSettings
    ' The new instance already holds every key from InitDictionary, so assigning by Item
    ' overwrites each default; values are immutable strings, so later changes to either instance
    ' do not affect the other.
    Dim aTempProfileSettings As New clsProfileSettings
    'copy dictionary
    For Each strKey As String In Me.m_dictSettings.Keys
      aTempProfileSettings.m_dictSettings.Item(strKey) = Me.m_dictSettings.Item(strKey)
    Next
    Return aTempProfileSettings
  End Function

#End Region
End Class
