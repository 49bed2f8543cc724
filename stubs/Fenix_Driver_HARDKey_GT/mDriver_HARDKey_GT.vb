' Stand-in for Fenix_Driver_HARDKey_GT, a hardware-key library of the maker (not to be had). ELVEDOR only
' imports its namespace (frmMovimientos_tiques_costo_cuadrillero) and uses nothing from it; this empty module
' is only there so that the namespace exists.

Public Module mDriver_HARDKey_GT
End Module
