' Manages three tables tied to payment orders: the invoices each order pays, imputations of
' on-account payments, and other payment concepts. Table creation runs inside a caller-supplied
' transaction, while the lookups open their own connection through CADENA_CONEXION_SQLSERVER.
' Every query is scoped by the shared REGISTRO_CUIT value rather than by a parameter.
' APLICAR_IMPUTACIONES and REVERTIR_IMPUTACIONES push an order's invoice amounts into
' COMPRAS_FACTURAS.IMPORTE_PAGADO. Because both read the order's rows, reverting has to happen
' before DELETE removes those rows.
Imports TelvoRo.mDB
Imports System.Data.SqlClient

Public Class oORDENES_PAGO_FACTURAS
   ''' <summary>
   ''' The primary key includes REGISTRO_FACTURA, so one order can list a given invoice only once.
   ''' SQL Server makes primary key columns non-null, so REGISTRO_FACTURA cannot be null even though
   ''' it is declared without NOT NULL.
   ''' </summary>
   Public Shared Sub CREATE_ORDENES_PAGO_FACTURAS(ByVal trs As SqlTransaction)
      Dim str As String = "
      CREATE TABLE ORDENES_PAGO_FACTURAS (
      REGISTRO_CUIT INTEGER NOT NULL, 
      REGISTRO INTEGER NOT NULL, 
      REGISTRO_FACTURA INT, 
      IMPORTE MONEY, 
      DESCRIPCION NVARCHAR(200), 
      CONSTRAINT PK_ORDENES_PAGO_FACTURAS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, REGISTRO_FACTURA))"
      Using comm As New SqlCommand(str, trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Counts the order lines that reference an invoice. With the flag set, every line counts.
   ''' Otherwise the join keeps only lines whose order has ANULADO = 0. For example, if an invoice
   ''' appears in two orders and one of them is annulled, the result is 2 with the flag set and 1
   ''' without it.
   ''' </summary>
   Public Shared Function SELECT_COUNT_REGISTRO_FACTURA(ByVal registro_factura As Integer, ByVal incluye_registros_registros_anulados As Boolean) As Integer
      Dim tmp_count As Integer

      Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         If incluye_registros_registros_anulados Then
            Using comm As New SqlCommand("SELECT COUNT(*) FROM ORDENES_PAGO_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cnn)
               comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               comm.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
               Dim reader As SqlDataReader = comm.ExecuteReader
               ' COUNT(*) always returns exactly one row, so this Read finds a row even when
               ' nothing matches, and the result is then 0.
               reader.Read()
               tmp_count = reader.Item(0)
               reader.Close()
            End Using
         Else
            Using comm As New SqlCommand("SELECT COUNT(*) FROM ORDENES_PAGO_FACTURAS INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO WHERE ORDENES_PAGO_FACTURAS.REGISTRO_CUIT = @REGISTRO_CUIT AND ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA = @REGISTRO_FACTURA AND ORDENES_PAGO.ANULADO = 0", cnn)
               comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               comm.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
               Dim reader As SqlDataReader = comm.ExecuteReader
               reader.Read()
               tmp_count = reader.Item(0)
               reader.Close()
            End Using
         End If
      End Using

      Return tmp_count
   End Function

   ''' <summary>
   ''' For each line of order registro, adds its IMPORTE to IMPORTE_PAGADO of the COMPRAS_FACTURAS
   ''' row whose REGISTRO equals the line's REGISTRO_FACTURA. For example, lines of 100 and 50 on
   ''' two invoices raise those invoices by 100 and 50. All updates share the caller's transaction,
   ''' so a rollback undoes them together.
   ''' </summary>
   Public Shared Sub APLICAR_IMPUTACIONES(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using comm As New SqlCommand("SELECT * FROM ORDENES_PAGO_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         comm.Parameters.AddWithValue("@REGISTRO", registro)
         Using reader As SqlDataReader = comm.ExecuteReader

         While reader.Read
            Using comm_update As New SqlCommand("UPDATE COMPRAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO + @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
               comm_update.Parameters.AddWithValue("@IMPORTE", reader.Item("IMPORTE"))
               comm_update.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               ' The invoice key comes from the row being read, so each update touches only the
               ' invoice named on that line.
               comm_update.Parameters.AddWithValue("@REGISTRO", reader.Item("REGISTRO_FACTURA"))
               comm_update.ExecuteNonQuery()
            End Using
         End While

         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Mirrors APLICAR_IMPUTACIONES but subtracts each line's IMPORTE. Applying and then reverting
   ''' the same unchanged order leaves IMPORTE_PAGADO where it started.
   ''' </summary>
   Public Shared Sub REVERTIR_IMPUTACIONES(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using comm As New SqlCommand("SELECT * FROM ORDENES_PAGO_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         comm.Parameters.AddWithValue("@REGISTRO", registro)
         Using reader As SqlDataReader = comm.ExecuteReader

         While reader.Read
            Using comm_update As New SqlCommand("UPDATE COMPRAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO - @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
               comm_update.Parameters.AddWithValue("@IMPORTE", reader.Item("IMPORTE"))
               comm_update.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               comm_update.Parameters.AddWithValue("@REGISTRO", reader.Item("REGISTRO_FACTURA"))
               comm_update.ExecuteNonQuery()
            End Using
         End While

         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Removes every invoice line of the order. After this, REVERTIR_IMPUTACIONES finds no rows for
   ''' the order, so any paid amounts must be reverted first.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using comm As New SqlCommand("DELETE FROM ORDENES_PAGO_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         comm.Parameters.AddWithValue("@REGISTRO", registro)
         comm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Answers whether any order line, annulled or not, references the invoice.
   ''' </summary>
   Public Shared Function EXISTE_REGISTRO_FACTURA(ByVal registro_facturas As Integer) As Boolean
      Dim tmp_existe As Boolean

      Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         Using comm As New SqlCommand("
         SELECT COUNT(*) 
         FROM ORDENES_PAGO_FACTURAS 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         REGISTRO_FACTURA = @REGISTRO_FACTURA", cnn)
            comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comm.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_facturas)
            ' ExecuteScalar returns the count, and the implicit conversion to Boolean turns any
            ' nonzero count into True and 0 into False.
            tmp_existe = comm.ExecuteScalar
         End Using
      End Using

      Return tmp_existe
   End Function
End Class

Public Class oORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA
   ''' <summary>
   ''' The table has no primary key. The two indexes serve lookups by the imputing record (REGISTRO)
   ''' and by the imputed payment order (REGISTRO_ORDEN_PAGO).
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim str As String = "CREATE TABLE ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT INT NOT NULL, REGISTRO INT NOT NULL, REGISTRO_ORDEN_PAGO INT, IMPORTE MONEY)"
      Using comm As New SqlCommand(str, trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using

      Using comm As New SqlCommand("CREATE INDEX IX_ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA_REGISTRO_CUIT_REGISTRO ON ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using

      Using comm As New SqlCommand("CREATE INDEX IX_ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA_REGISTRO_CUIT_REGISTRO_ORDEN_PAGO ON ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO_ORDEN_PAGO)", trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Returns the amount imputed from record registro to payment order
   ''' registro_orden_pago_imputado, or 0 when no such pair exists. With no key on the table, only
   ''' the first matching row is read.
   ''' </summary>
   Public Shared Function SELECT_IMPUTACIONES_PAGOS_A_CUENTA_MONTO(ByVal registro As Integer, ByVal registro_orden_pago_imputado As Integer) As Decimal
      Dim tmp_monto As Decimal

      Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         Using comm As New SqlCommand("SELECT IMPORTE FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND REGISTRO_ORDEN_PAGO = @REGISTRO_ORDEN_PAGO", cnn)
            comm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comm.Parameters.AddWithValue("@REGISTRO", registro)
            comm.Parameters.AddWithValue("@REGISTRO_ORDEN_PAGO", registro_orden_pago_imputado)
            Dim reader As SqlDataReader
            reader = comm.ExecuteReader

            If reader.Read Then
               tmp_monto = reader.Item(0)
            Else
               tmp_monto = 0
            End If
            reader.Close()
         End Using
      End Using

      Return tmp_monto
   End Function
End Class

Public Class oORDENES_PAGO_OTROS_CONCEPTOS
   ''' <summary>
   ''' The table has no key, so duplicate concepts for an order are allowed. The index on
   ''' (REGISTRO_CUIT, REGISTRO) supports fetching all concepts of one order.
   ''' </summary>
   Public Shared Sub CREATE_ORDENES_PAGO_OTROS_CONCEPTOS(ByVal trs As SqlTransaction)
      Dim str As String = "CREATE TABLE ORDENES_PAGO_OTROS_CONCEPTOS (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, IMPORTE MONEY, DETALLE NVARCHAR(255))"
      Using comm As New SqlCommand(str, trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using

      Using comm As New SqlCommand("CREATE INDEX IX_ORDENES_PAGO_OTROS_CONCEPTOS_REGISTRO_CUIT_REGISTRO ON ORDENES_PAGO_OTROS_CONCEPTOS (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
         comm.ExecuteNonQuery()
      End Using
   End Sub
End Class
