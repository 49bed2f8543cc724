' Stand-in for Seriales of Fenix_Seriales_GT, a library of the maker (not to be had). ELVEDOR only imports it
' (frmHabilitacionLicenciaUsoManual, frmMovimientos_tique_interno_inicial_modificar,
' frmMovimientos_tiques_costo_cuadrillero) and calls none of its members.

Public Class Seriales
End Class
