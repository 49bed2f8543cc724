' Stand-in for Fenix_Seguridad_SQL_Server_GT, a library of the maker (not to be had). ELVEDOR only imports
' its namespace (frmMovimientos_tique_interno_inicial_modificar) and uses nothing from it; this empty module
' is only there so that the namespace exists.

Public Module mSeguridad_SQL_Server_GT
End Module
