' Stand-in for CLib of Sylania_Encriptacion_Lib, a library of the maker (not to be had). Six TelvoRo files
' (oAP_*.vb, oTABLA_OPERADORES_PRODUCTOR.vb) only import it and call none of its members.

Public Class CLib
End Class
