' Keeps twelve scan profiles, slots 0 to 11, in a list and persists each one under its own
' numbered key in the current user's registry. The single WithEvents field is the link: whichever
' profile is assigned to it has its LoadSettings, SaveSettings and GetLngText events answered
' here, so every load or save first assigns the profile to that field. The constructor runs Init,
' which writes default profiles when the first slot key is absent, then Load, which rebuilds the
' list from the registry. SetItem and Clear write changes back immediately.
Imports Microsoft.Win32

Public Class clsProfileStorage

  Public Event GetLngText(ByVal strIdentifier As String, ByVal strDefaultText As String, ByRef strText As String)

  ' storage for profilesettings, initial filling of list
  Public m_lstSettings As New List(Of clsProfileSettings)

#Region "Properties"

  ' holds profile settings of actual profile, single instance 
  Public WithEvents m_ProfileSettings As clsProfileSettings

  ' base path for storage of profile-settings in registry
  Const m_strBaseRegPath As String = "Software\Telratro\sceye5\sceye-RACE\Profile_"
#End Region

#Region "Constructor"
  Public Sub New()
    MyBase.New()
    ' Init must come first so that on a first run the default profiles are written before Load
    ' reads them.
    Init()
    Load()
  End Sub
#End Region

#Region "Interface"

  ''' <summary>
  ''' encapsulated storage for profilesettings; loads all available profilessettings from file or registry
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Load()
    Dim i As Integer

    ' delete list
    m_lstSettings.Clear()

    ' load values from registry; for all available profiles (arbitrary # = 0, 1, 2 ...)
    For i = 0 To 11
      ' Assigning to the WithEvents field hooks the registry read handler onto this new instance
      ' for the Load call below.
      m_ProfileSettings = New clsProfileSettings
      ' get values from registry for current index
      m_ProfileSettings.Load(i)
      ' add loaded settings to list
      m_lstSettings.Add(m_ProfileSettings)
      ' delete single instance to generate a new one in next loop
      m_ProfileSettings = Nothing
    Next

  End Sub

  ''' <summary>
  ''' encapsulated save of profilesettings to file or access of registry
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Save()
    Dim i As Integer
    ' save value to registry
    For i = 0 To 11
      ' get instance from list
      m_ProfileSettings = m_lstSettings.Item(i)

      ' save values to registry for current index
      m_ProfileSettings.Save(i)
    Next
  End Sub

  ''' <summary>
  ''' Resets one slot to defaults (-1) and writes it out at once. Group becomes 0 for slot 0 and 1
  ''' otherwise; KeyNumber equals the slot for 0 to 9 and 0 for slots 10 and 11, e.g. Clear(10)
  ''' gives Group 1, KeyNumber 0.
  ''' </summary>
  Public Sub Clear(ByVal iIndex As Integer)
    m_lstSettings.Item(iIndex) = New clsProfileSettings
    m_ProfileSettings = m_lstSettings.Item(iIndex)
    m_ProfileSettings.ProfileName = "- leer -"

    ' set group and keynumber to standard-values
    If iIndex <> 0 Then
      m_lstSettings.Item(iIndex).Group = 1
    Else
      m_lstSettings.Item(iIndex).Group = 0
    End If

    If iIndex < 10 Then
      m_lstSettings.Item(iIndex).KeyNumber = iIndex
    Else
      m_lstSettings.Item(iIndex).KeyNumber = 0
    End If

    ' The item is the instance held in the WithEvents field, so this Save reaches the registry
    ' handler; every property is written, including the -1 defaults.
    m_lstSettings.Item(iIndex).Save(iIndex)

  End Sub

  ''' <summary>
  ''' deletes old collection of profile-settings and generates new one with file load, with init also registry values are read
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Init()
    Dim profileKey As RegistryKey = Nothing
    ' The key for slot 00 serves as the marker of an earlier run: if it exists, nothing is written
    ' and the stored settings are kept.
    profileKey = Registry.CurrentUser.OpenSubKey(m_strBaseRegPath & String.Format("{0:00}", 0), True)
    If profileKey Is Nothing Then
      CreateBasePath()

      Dim i As Integer
      For i = 0 To 11
        m_ProfileSettings = New clsProfileSettings
        ' Slots 3, 6 and 9 get only group, key number and name, and slot 11 matches no case, so
        ' their other values stay -1 and are saved as "-1".
        Select Case i
          Case 0
            With m_ProfileSettings
              .Colormode = 1
              .DPI = 200
              .Filter = 0
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename0#!#"
              .TransferMode = 0
              .Rotation = 0
              .Group = 0
              .KeyNumber = -1
            End With
          Case 1
            With m_ProfileSettings
              .Colormode = 1
              .DPI = 100
              .Filter = 2
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename1#!#"
              .TransferMode = 0
              .Rotation = 0
              .Group = 1
              .KeyNumber = 1
            End With
          Case 2
            With m_ProfileSettings
              .Colormode = 3
              .DPI = 300
              .Filter = 2
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename2#!#"
              .TransferMode = 0
              .Rotation = 0
              .Group = 1
              .KeyNumber = 2
            End With
          Case 3
            With m_ProfileSettings
              .Group = 1
              .KeyNumber = 3
              .ProfileName = "#!#Profilename3#!#"
            End With
          Case 4
            With m_ProfileSettings
              .Colormode = 3
              .DPI = 300
              .Filter = 2
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename4#!#"
              .TransferMode = 1
              .Rotation = 0
              .Group = 1
              .KeyNumber = 4
            End With
          Case 5
            With m_ProfileSettings
              .Colormode = 1
              .DPI = 300
              .Filter = 0
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename5#!#"
              .TransferMode = 1
              .Rotation = 0
              .Group = 1
              .KeyNumber = 5
            End With
          Case 6
            With m_ProfileSettings
              .Group = 1
              .KeyNumber = 6
              .ProfileName = "#!#Profilename6#!#"

            End With
          Case 7
            With m_ProfileSettings
              .Colormode = 1
              .DPI = 200
              .Filter = 1
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename7#!#"
              .TransferMode = 2
              .Rotation = 0
              .Group = 1
              .KeyNumber = 7
            End With
          Case 8
            With m_ProfileSettings
              .Colormode = 3
              .DPI = 300
              .Filter = 2
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename8#!#"
              .TransferMode = 2
              .Rotation = 0
              .Group = 1
              .KeyNumber = 8
            End With
          Case 9
            With m_ProfileSettings
              .Group = 1
              .KeyNumber = 9
              .ProfileName = "#!#Profilename9#!#"
            End With
          Case 10
            With m_ProfileSettings
              .Colormode = 3
              .DPI = 300
              .Filter = 2
              .AutoCrop = 1
              .AutoBrightness = 1
              .Brightness = -1
              .Laser = 1
              .Light = 1
              .ProfileName = "#!#Profilename10#!#"
              .TransferMode = 3
              .Rotation = 0
              .Group = 1
              .KeyNumber = 10
            End With
        End Select

        ' save profilesettings to registry
        m_ProfileSettings.Save(i)

        ' delete temp instance to generate a new one in nex loop
        m_ProfileSettings = Nothing
      Next
    End If
  End Sub

  Public Function GetItem(ByVal iIndex As Integer) As clsProfileSettings
    Return m_lstSettings(iIndex)
  End Function

  Public Sub SetItem(ByVal iIndex As Integer, ByVal aProfileSettings As clsProfileSettings)
    m_lstSettings(iIndex) = aProfileSettings

    ' Writes all twelve slots, not only the changed one.
    Save()
  End Sub

#End Region

#Region "EventHandler"
  Private Sub m_ProfileSettings_GetLngText(ByVal strIdentifier As String, ByVal strDefaultText As String, ByRef strText As String) Handles m_ProfileSettings.GetLngText
    RaiseEvent GetLngText(strIdentifier, strDefaultText, strText)
  End Sub

  Private Sub m_ProfileSettings_LoadSettings(ByVal iIndex As Integer, ByVal strSettingName As String, ByRef strSettingValue As String) Handles m_ProfileSettings.LoadSettings
    Dim profileKey As RegistryKey = Nothing

    ' Opens the slot's key read-only; a missing key or value leaves strSettingValue as Nothing, so
    ' the profile keeps its default.
    profileKey = Registry.CurrentUser.OpenSubKey(m_strBaseRegPath & String.Format("{0:00}", iIndex), False)
    If profileKey IsNot Nothing Then
      ' GetValue returns Object; values written by this class are strings, so the stored text
      ' comes back unchanged.
      Dim str As String = profileKey.GetValue(strSettingName)
      If str IsNot Nothing Then
        strSettingValue = str
      End If
      profileKey.Close()
    End If
  End Sub


  Private Sub m_ProfileSettings_SaveSettings(ByVal iIndex As Integer, ByVal strSettingName As String, ByVal strSettingValue As String) Handles m_ProfileSettings.SaveSettings
    Dim profileKey As RegistryKey = Nothing

    profileKey = Registry.CurrentUser.OpenSubKey(m_strBaseRegPath & String.Format("{0:00}", iIndex), True)
    ' If the slot key does not exist, the value is not written and no error is raised.
    If profileKey IsNot Nothing Then
      ' Every value is stored as a string, integers included, matching the string dictionary in
      ' the profile.
      profileKey.SetValue(strSettingName, strSettingValue, RegistryValueKind.String)
      profileKey.Close()
    End If
  End Sub

#End Region

#Region "Private Methods"
  ''' <summary>
  ''' Creates each level of the path, then profile keys 00 through 11.
  ''' </summary>
  Private Sub CreateBasePath()
    ' CreateSubKey opens a key that already exists instead of failing, so a repeated run does not
    ' fail here.
    Registry.CurrentUser.CreateSubKey("Software\Telratro")
    Registry.CurrentUser.CreateSubKey("Software\Telratro\sceye5")
    Registry.CurrentUser.CreateSubKey("Software\Telratro\sceye5\sceye-RACE")

    Dim i As Integer
    For i = 0 To 11
      Registry.CurrentUser.CreateSubKey(m_strBaseRegPath & String.Format("{0:00}", i))
    Next
  End Sub

#End Region
End Class
