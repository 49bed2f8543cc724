' Stand-in for Module1 of Fenix_Encripta_Lib, the maker's encryption library (not to be had). Written from its
' caller (TelvoRo oSeguridad.INICIALIZA_SEGURIDAD_USUARIOS, which encrypts the seeded SUPERVISOR password).
' It hands the work to the Sylania_Encripta_Lib stand-in, with the same key, so that the seeded password and
' the ones AlnoNor stores with EncriptaPassword are the same text for the same password.

Public Module Module1

    Public Const KeyDES As String = Global.Sylania_Encripta_Lib.Module1.KeyDES

    Public Function EncriptaDES(ByVal texto As String, ByVal clave As String, ByVal vector As String) As String
        Return Global.Sylania_Encripta_Lib.Module1.EncriptaDES(texto, clave, vector)
    End Function

End Module
