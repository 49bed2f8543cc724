' Stand-in for the module mMensajes_Pantalla of Fenix_Mensajes_Pantalla_GT (not to be had): ELVEDOR only
' imports it (frmBuscar_tiques_bascula_inicial1.Designer.vb) and uses none of its members.

Public Module mMensajes_Pantalla
End Module
