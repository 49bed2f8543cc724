Imports System.Data.SqlClient

''' <summary>
''' Purchase invoices (liquidaciones de compra). Only the lookups that the scale tickets, item prices
''' and payment orders call, each by the invoice's REGISTRO within mDB.REGISTRO_CUIT.
''' </summary>
Public Class oCOMPRAS_FACTURAS

  Public Shared Function SELECT_NUMERO1(registro As Long) As Integer
    SELECT_NUMERO1 = SELECT_CAMPO("NUMERO1", registro, 0)
  End Function

  Public Shared Function SELECT_NUMERO2(registro As Long) As Integer
    SELECT_NUMERO2 = SELECT_CAMPO("NUMERO2", registro, 0)
  End Function

  Public Shared Function SELECT_LETRA(registro As Long) As String
    SELECT_LETRA = SELECT_CAMPO("LETRA", registro, "").ToString
  End Function

  Public Shared Function SELECT_FECHA(registro As Long) As Date
    SELECT_FECHA = SELECT_CAMPO("FECHA", registro, Date.MinValue)
  End Function

  Public Shared Function SELECT_IMPORTE_GRAVADO(registro As Long) As Decimal
    SELECT_IMPORTE_GRAVADO = SELECT_CAMPO("IMPORTE_GRAVADO", registro, 0D)
  End Function

  Public Shared Function SELECT_IMPORTE_EXENTO(registro As Long) As Decimal
    SELECT_IMPORTE_EXENTO = SELECT_CAMPO("IMPORTE_EXENTO", registro, 0D)
  End Function

  Public Shared Function SELECT_IMPORTE_NO_GRAVADO(registro As Long) As Decimal
    SELECT_IMPORTE_NO_GRAVADO = SELECT_CAMPO("IMPORTE_NO_GRAVADO", registro, 0D)
  End Function

  ''' <summary>
  ''' One column of one invoice; a missing invoice or a NULL gives the default.
  ''' </summary>
  Private Shared Function SELECT_CAMPO(campo As String, registro As Long, valor_defecto As Object) As Object
    Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlCommand("SELECT " & campo & " FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Dim valor As Object = cmd.ExecuteScalar
        If valor Is Nothing OrElse IsDBNull(valor) Then Return valor_defecto
        Return valor
      End Using
    End Using
  End Function

End Class
