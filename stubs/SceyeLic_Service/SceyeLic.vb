' Stand-in for the licence calculation library SceyeLic_Service (outside code that is not here). It computes the user
' licence a program compares with the one stored for the camera; this stand-in computes none, so no stored licence
' ever matches and the programs stay unlicensed.

''' <summary>The licence calculation the capture programs import (Imports SceyeLic_Service).</summary>
Public Module SceyeLic

    ''' <summary>
    ''' Would turn a number derived from the camera's serial number into the user licence text. Here it never
    ''' validates: it answers "" and bValid False, so a comparison with a stored licence always fails.
    ''' </summary>
    Public Function Calc_Sceye_User_Lic(ByVal lBase As Long, ByRef bValid As Boolean) As String
        bValid = False
        Return ""
    End Function

End Module
