' Stand-ins for the types of Sylania_Mensajes_Pantalla_GT (not to be had) that TelvoRo only imports and
' uses none of: clsMensajesPantalla (oTABLA_PROVEEDORES.vb), mData and pDatos (oVENTAS_FACTURAS.CamposCabecera.vb),
' mTiposGeneral (oRECIBOS.vb). They stay empty so they add no name next to TelvoRo's own mTiposGeneral.

Public Class clsMensajesPantalla
End Class

Public Module mData
End Module

Public Module pDatos
End Module

Public Module mTiposGeneral
End Module
