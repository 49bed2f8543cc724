' Compares a date with a licence limit held in a shared field that FECHA_LICENCIA also returns.
Imports System.Data.SqlClient

Public Class oLicenciaGT

   ' CONSTANTES PARA TODO EL MÉTODO
   ''' <summary>
   ''' CONSTANTE GENERAL EL CODIGO
   ''' </summary>
   Public Const VERIFICAR_PRESENCIA_HARDKEY As Boolean = False

   Public Shared FECHA_VENCE_LICENCIA_USO_HK As Date

   Public Shared CONST_FECHA_VENCE_NO_HK As Date = #10/30/2023#

   Public Shared Function FECHA_LICENCIA() As Date

      FECHA_LICENCIA = CONST_FECHA_VENCE_NO_HK

   End Function

   Public Shared Function LICENCIA_VENCIDA(ByVal fecha As Date) As Boolean

      ' Past the limit the error is shown but the result stays False for 90 more days: 30 days
      ' past gives the message and False, 91 days past gives True.
      If fecha > CONST_FECHA_VENCE_NO_HK Then
         Sylania_Mensajes_Pantalla_GT.oMessageBox.MostrarError("La fecha excede la licencia de uso." & vbCrLf & vbCrLf & "Comuníquese al soporte técnico 3000-555000 o soporte@proveedor.example.", "Control de licencia 'no hk'.", "", Nothing)
      End If

      If fecha > CONST_FECHA_VENCE_NO_HK.AddDays(90) Then
         LICENCIA_VENCIDA = True
      Else
         LICENCIA_VENCIDA = False
      End If

   End Function

End Class
