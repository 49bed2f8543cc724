Imports System.Data.SqlClient

''' <summary>
''' Purchase invoices (liquidaciones de compra). Only the lookups that the scale tickets, item prices
''' and payment orders call, each by the invoice's REGISTRO within mDB.REGISTRO_CUIT.
''' </summary>
Public Class oCOMPRAS_FACTURAS

  ''' <summary>
  ''' Creates the invoices table inside the caller's transaction, with the columns the purchase, payment
  ''' and scale-ticket queries read.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlTransaction)
    Dim SQL As String = "CREATE TABLE COMPRAS_FACTURAS (REGISTRO_CUIT INT NOT NULL, REGISTRO INT NOT NULL, TIPO_INTERNO TINYINT, FECHA DATETIME, FECHA_CONTABLE DATETIME, TIPO_COMPROBANTE SMALLINT, LETRA NVARCHAR(1), NUMERO1 INT, NUMERO2 INT, NUMERO_PROVEEDOR INT, CONDICION_VENTA TINYINT, FECHA_VENCE DATETIME, IMPORTE_GRAVADO MONEY, IMPORTE_EXENTO MONEY, IMPORTE_NO_GRAVADO MONEY, IMPORTE_OTROS_CREDITOS MONEY, IMPORTE_TOTAL MONEY, IMPORTE_PAGADO MONEY, ANULADO BIT, CONSTRAINT PK_COMPRAS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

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
