''' <summary>
''' Carries the settings and result of a dialog with two ranged values. Each value has a minimum, a
''' maximum and a current integer, plus a description and labels for its low and high ends; the rest
''' are OK and Cancel button texts, a window title and the bOK flag. The parameterless constructor
''' chains to the full one with range 0 to 100, current 0 and placeholder texts. The full
''' constructor copies the integers unchecked, so a current value outside its range, or a minimum
''' above its maximum, is kept as given. Any Nothing string becomes an empty string, and bOK always
''' starts False.
''' </summary>
Public Class TBData
    Public iMinValue1 As Integer
    Public iMaxValue1 As Integer
    Public iCurrentValue1 As Integer
    Public strDescription1 As String
    Public strDescription_LowValue1 As String
    Public strDescription_HighValue1 As String

    Public iMinValue2 As Integer
    Public iMaxValue2 As Integer
    Public iCurrentValue2 As Integer
    Public strDescription2 As String
    Public strDescription_LowValue2 As String
    Public strDescription_HighValue2 As String

    Public strOKButtonText As String
    Public strCancelButtonText As String

    Public strWindowText As String

    Public bOK As Boolean

    Public Sub New()
        Me.New(0, 100, 0, "Description1", "low value1", "high value1", _
               0, 100, 0, "Description2", "low value2", "high value2", _
               "OK", "Cancel", "Window")
    End Sub

    Public Sub New(ByVal iMinValue1 As Integer, ByVal iMaxValue1 As Integer, ByVal iCurrentValue1 As Integer, ByVal strDescription1 As String, ByVal strDesc_Low1 As String, ByVal strDesc_High1 As String, _
                   ByVal iMinValue2 As Integer, ByVal iMaxValue2 As Integer, ByVal iCurrentValue2 As Integer, ByVal strDescription2 As String, ByVal strDesc_Low2 As String, ByVal strDesc_High2 As String, _
                   ByVal strOKBtn As String, ByVal strCancelBtn As String, ByVal strWndTitle As String)
        Me.iMinValue1 = iMinValue1
        Me.iMaxValue1 = iMaxValue1
        Me.iCurrentValue1 = iCurrentValue1

        Me.iMinValue2 = iMinValue2
        Me.iMaxValue2 = iMaxValue2
        Me.iCurrentValue2 = iCurrentValue2

        If (strDescription1 Is Nothing) Then strDescription1 = ""
        If (strDesc_Low1 Is Nothing) Then strDesc_Low1 = ""
        If (strDesc_High1 Is Nothing) Then strDesc_High1 = ""

        If (strDescription2 Is Nothing) Then strDescription2 = ""
        If (strDesc_Low2 Is Nothing) Then strDesc_Low2 = ""
        If (strDesc_High2 Is Nothing) Then strDesc_High2 = ""

        If (strOKBtn Is Nothing) Then strOKBtn = ""
        If (strCancelBtn Is Nothing) Then strCancelBtn = ""

        If (strWndTitle Is Nothing) Then strWndTitle = ""

        Me.strDescription1 = strDescription1
        Me.strDescription_LowValue1 = strDesc_Low1
        Me.strDescription_HighValue1 = strDesc_High1

        Me.strDescription2 = strDescription2
        Me.strDescription_LowValue2 = strDesc_Low2
        Me.strDescription_HighValue2 = strDesc_High2

        Me.strOKButtonText = strOKBtn
        Me.strCancelButtonText = strCancelBtn

        Me.strWindowText = strWndTitle

        Me.bOK = False
    End Sub

End Class
