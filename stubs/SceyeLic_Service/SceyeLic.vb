' Stand-in for the SceyeLic_Service licence library, whose Calc_Sceye_User_Lic turns a camera's account
' number into the user licence that 011 (Form2.VerifyULic) compares with the stored UserLic2. The licence
' algorithm is not here, and a licence check stays in force: this stand-in computes no licence, so no stored
' value ever matches and the licensed functions (PDF with OCR text) stay locked.

Public Module SceyeLic

    ''' <summary>
    ''' Returns no licence ("") for any account number and reports through bCalculated that none was
    ''' calculated.
    ''' </summary>
    Public Function Calc_Sceye_User_Lic(ByVal lAccountNumber As Long, ByRef bCalculated As Boolean) As String
        bCalculated = False
        Return ""
    End Function

End Module
