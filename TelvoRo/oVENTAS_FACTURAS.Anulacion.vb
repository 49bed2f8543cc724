' Annuls a sales invoice, undoes that annulment, and provides small lookups over invoices, their
' item lines and their delivery-note links. The two update routines take two transactions from the
' caller and never commit either one: trs works on the local database and trsGTCentral on the
' central one. They read the invoice header, then walk its link tables and pass each linked record
' to helper classes for treasury, stock, order and delivery-note data. Annulling reverses those
' links, and reverting applies them again. Each query is filtered by the shared REGISTRO_CUIT
' value, with numero_local and registro identifying the invoice, and each lookup opens its own
' connection per call, outside those transactions.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Partial Public Class oVENTAS_FACTURAS

   ''' <summary>
   ''' Annuls the invoice identified by numero_local and registro inside the caller's two
   ''' transactions. The steps run in this order: find the treasury entry, read the header, reverse
   ''' a credit allocation if one applies, annul the treasury entry, reverse delivery-note and order
   ''' links, remove quantities from central delivery-note links, annul the stock entry, and finally
   ''' mark the invoice annulled and stamp its modification.
   ''' </summary>
   Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal trsGTCentral As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

      ' Stays 0 when no treasury entry matches or its REGISTRO is NULL, because assigning Nothing
      ' to an Integer yields 0.
      Dim registro_asiento_tesoreria As Integer

      ' Finds the treasury entry whose movement is this sale, matched by movement type Ventas plus
      ' the invoice's local number and registro.
      Using cmd_tes_asi As New SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
         cmd_tes_asi.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd_tes_asi.Parameters.AddWithValue("@TIPO_MOVIMIENTO", CByte(TiposMovimientosTesoreriaENUM.Ventas))
         cmd_tes_asi.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
         cmd_tes_asi.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
         Using dr_tes_Asi As SqlDataReader = cmd_tes_asi.ExecuteReader
            ' Only the first row read is used; any further matching rows are ignored.
            If dr_tes_Asi.Read Then
               If Not IsDBNull(dr_tes_Asi(0)) Then
                  registro_asiento_tesoreria = Convert.ToInt32(dr_tes_Asi(0))
               Else
                  registro_asiento_tesoreria = Nothing
               End If
            Else
               registro_asiento_tesoreria = Nothing
            End If
            dr_tes_Asi.Close()
         End Using
      End Using

      Dim tipo_comprobante As Short
      Dim condicion_venta As TiposCondicionVentaENUM
      Dim numero_local_factura As Short
      Dim registro_factura As Integer
      Dim TIPO_CONTROL_ENTREGA As TiposControlEntregaFacturaVentaENUM

      'PARA FACTURAS ANULADAS, IMPORTANTE REVERTIR LA IMPUTACION DE LA FACTURAS SI LA TIENE.
      Using cmdFC As New SqlClient.SqlCommand("SELECT * FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmdFC.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmdFC.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmdFC.Parameters.AddWithValue("@REGISTRO", registro)
         ' The result of Read is not checked, so the invoice row must exist; if it does not, the
         ' first column access throws InvalidOperationException.
         Dim dr As SqlDataReader = cmdFC.ExecuteReader
         dr.Read()
         tipo_comprobante = CShort(dr("TIPO_COMPROBANTE"))
         ' CByte narrows the stored value before it becomes the enum, so a NULL or a value above
         ' 255 makes the conversion throw.
         condicion_venta = CByte(dr("condicion_venta"))
         ' When the header references no other invoice, MinValue in both fields marks the absence,
         ' the same marker ENCONTRAR_REGISTRO_FACTURA returns when nothing is found.
         If Not dr("REGISTRO_FACTURA") Is DBNull.Value Then
            numero_local_factura = CShort(dr("NUMERO_LOCAL_FACTURA"))
            registro_factura = CInt(dr("REGISTRO_FACTURA"))
         Else
            numero_local_factura = Short.MinValue
            registro_factura = Integer.MinValue
         End If
         TIPO_CONTROL_ENTREGA = CByte(dr("TIPO_CONTROL_ENTREGA"))
         dr.Close()
      End Using

      ' VB And evaluates both sides, so SELECT_SIGNO runs even for other sale conditions. The
      ' allocation is reversed only for a document type with a negative sign sold on
      ' CuentaCorriente.
      If oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante) < 0 And condicion_venta = TiposCondicionVentaENUM.CuentaCorriente Then
         REVERTIR_IMPUTACION_FACTURA_NC(trs, numero_local, registro)
      End If

      ' Called with no check, so when no treasury entry was found it receives 0 as the entry
      ' registro; UPDATE_REVERTIR_ANULAR skips this step in that case.
      oASIENTOS_TESORERIA.UPDATE_ANULAR(trs, numero_local, registro_asiento_tesoreria)

      Using da_VENTAS_FACTURAS_REMITOS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
         ' The adapter's command must be enlisted in trs explicitly, because ADO.NET rejects a
         ' command on a connection with a pending local transaction unless its Transaction
         ' property is set.
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Transaction = trs
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         ' The typed table exposes RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO and
         ' RENGLON_REMITO as typed properties for the loop below.
         Dim dt_VENTAS_FACTURAS_REMITOS As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSDataTable
         da_VENTAS_FACTURAS_REMITOS.Fill(dt_VENTAS_FACTURAS_REMITOS)

         ' For each delivery-note line billed by this invoice, the invoice-side link is reversed
         ' through trs, and then the delivery-note side is reversed by a call that receives both
         ' transactions.
         For Each dr_VENTAS_FACTURAS_REMITOS As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dt_VENTAS_FACTURAS_REMITOS.Rows
            oVENTAS_FACTURAS_REMITOS.REVERTIR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, dr_VENTAS_FACTURAS_REMITOS.RENGLON, dr_VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO, dr_VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO, dr_VENTAS_FACTURAS_REMITOS.RENGLON_REMITO)
            oVENTAS_FACTURAS_REMITOS.REVERTIR_IMPUTACION_VENTAS_REMITOS_GT_CENTRAL(trs, trsGTCentral, numero_local, registro, dr_VENTAS_FACTURAS_REMITOS.RENGLON, dr_VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO, dr_VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO, dr_VENTAS_FACTURAS_REMITOS.RENGLON_REMITO)
         Next
      End Using

      Using da_VENTAS_FACTURAS_PEDIDOS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Transaction = trs
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         Dim dt_VENTAS_FACTURAS_PEDIDOS As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSDataTable
         da_VENTAS_FACTURAS_PEDIDOS.Fill(dt_VENTAS_FACTURAS_PEDIDOS)

         For Each dr_VENTAS_FACTURAS_PEDIDOS As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dt_VENTAS_FACTURAS_PEDIDOS.Rows
            ' Each order line billed here is reversed with both the invoice keys and the order
            ' keys; no quantity is passed on this path, unlike APLICAR_IMPUTACION in the revert.
            oVENTAS_FACTURAS_PEDIDOS.REVERTIR_IMPUTACION(trs, numero_local, registro, dr_VENTAS_FACTURAS_PEDIDOS.RENGLON, dr_VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO, dr_VENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDO)
         Next
      End Using

      'esto se encuentra en GALBERIX central
      Using da_VENTAS_REMITOS_FACTURAS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", trsGTCentral.Connection)
         ' This adapter runs on the central connection, so its command joins trsGTCentral, not
         ' trs.
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Transaction = trsGTCentral
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local)
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_FACTURA", registro)
         ' The table is untyped, so each column is read by name and cast; a NULL in any of them
         ' makes its cast throw InvalidCastException.
         Dim dt_VENTAS_REMITOS_FACTURAS As New DataTable
         da_VENTAS_REMITOS_FACTURAS.Fill(dt_VENTAS_REMITOS_FACTURAS)

         ' These are rows where this invoice is the target of a delivery-note link. As in
         ' UPDATE_REVERTIR_ANULAR, the row's CANTIDAD is taken off the invoice line through trs
         ' and off the delivery-note item in the central database through trsGTCentral.
         For Each drow As DataRow In dt_VENTAS_REMITOS_FACTURAS.Rows
            oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, CByte(drow("NUMERO_LOCAL_FACTURA")), CInt(drow("REGISTRO_FACTURA")), CShort(drow("RENGLON_FACTURA")), -CDec(drow("CANTIDAD")))
            oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(trsGTCentral, CByte(drow("NUMERO_LOCAL")), CInt(drow("REGISTRO")), CShort(drow("RENGLON")), -CDec(drow("CANTIDAD")))
         Next
      End Using

      ' The stock entry is annulled only when delivery is controlled by the invoice itself; its
      ' registro is looked up by SELECT_REGISTRO, which gets no transaction argument.
      If TIPO_CONTROL_ENTREGA = TiposControlEntregaFacturaVentaENUM.Factura Then
         Dim registro_stockENT As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
         oASIENTOS_STOCK.UPDATE_ANULAR(trs, numero_local, registro_stockENT)
      End If

      ' Matches on REGISTRO_PRIMER_EJEMPLAR rather than REGISTRO, so every row whose first-copy
      ' registro equals registro is marked annulled together.
      Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET " & _
                                  "ANULADO = 1, " & _
                                  "FECHA_ANULADO = @FECHA_ANULADO " & _
                                  "WHERE " & _
                                  "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                  "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                  "REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
         ' Date.Today carries no time part, so FECHA_ANULADO records only the day.
         cmd.Parameters.AddWithValue("@FECHA_ANULADO", Date.Today)
         cmd.ExecuteNonQuery()
      End Using

      ' Runs last, with the full timestamp and the current USUARIO, and for registro alone rather
      ' than for every copy matched above.
      UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)

   End Sub

   ''' <summary>
   ''' Counts central delivery-note links that point at the given invoice, using a new connection to
   ''' the central database opened for this call. COUNT(*) always returns one row, so Read succeeds
   ''' and an invoice with no links yields 0.
   ''' </summary>
   Public Shared Function SELECT_VENTAS_REMITOS_FACTURAS_COUNT(ByVal numero_local_factura As Short, ByVal registro_factura As Integer) As Long

      Using cnBases As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmdBase.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            Dim dr As SqlDataReader = cmdBase.ExecuteReader
            dr.Read()
            SELECT_VENTAS_REMITOS_FACTURAS_COUNT = CLng(dr(0))
            dr.Close()
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Counts the delivery-note links of one invoice in the local database, leaving out links whose
   ''' invoice has BORRADO other than 0.
   ''' </summary>
   Public Shared Function SELECT_REMITOS_COUNT(ByVal numero_local As Byte, ByVal registro As Integer) As Long

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         ' The correlated subquery fetches the owning invoice's BORRADO. If that invoice row is
         ' missing, the subquery yields NULL, NULL = 0 is not true, and the link is not counted.
         ' For example, three links under an invoice with BORRADO 1 give 0, and with BORRADO 0
         ' give 3.
         Using cmdBase As New SqlClient.SqlCommand("
         SELECT 
         COUNT(*) 
         FROM VENTAS_FACTURAS_REMITOS 
         WHERE 
         (SELECT BORRADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT AND NUMERO_LOCAL = VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL AND REGISTRO = VENTAS_FACTURAS_REMITOS.REGISTRO) = 0 AND 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO_LOCAL = @NUMERO_LOCAL AND 
         REGISTRO = @REGISTRO", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlDataReader = cmdBase.ExecuteReader
            dr.Read()
            SELECT_REMITOS_COUNT = CLng(dr(0))
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Undoes UPDATE_ANULAR for the same invoice inside the same two transactions, applying each
   ''' linked quantity again instead of removing it. Here the invoice is un-annulled before the
   ''' links are re-applied, the treasury entry is restored only when one exists, and the stock
   ''' entry comes last.
   ''' </summary>
   Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal trsGTCentral As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

      ' Taken from SELECT_REGISTRO, called without a transaction argument and before any update in
      ' this routine.
      Dim registro_asiento_tesoreria As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, numero_local, registro)
      Dim condicion_venta As TiposCondicionVentaENUM = SELECT_CONDICION_VENTA(numero_local, registro)
      Dim tipo_comprobante As Short
      Dim TIPO_CONTROL_ENTREGA As TiposControlEntregaFacturaVentaENUM

      'PARA FACTURAS QUE SE REVERTIRA LA ANULACION, IMPORTANTE APLICAR LA IMPUTACION DE LAS FACTURAS SI LA TIENE.
      Using cmdFC As New SqlClient.SqlCommand("SELECT * FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmdFC.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmdFC.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmdFC.Parameters.AddWithValue("@REGISTRO", registro)
         ' As in UPDATE_ANULAR, the invoice row must exist, because the result of Read is not
         ' checked.
         Dim dr As SqlDataReader = cmdFC.ExecuteReader()
         dr.Read()
         tipo_comprobante = CShort(dr("TIPO_COMPROBANTE"))
         ' Replaces the value obtained from SELECT_CONDICION_VENTA with the one read through trs,
         ' before either is used.
         condicion_venta = CByte(dr("condicion_venta"))
         TIPO_CONTROL_ENTREGA = CByte(dr("TIPO_CONTROL_ENTREGA"))
         dr.Close()
      End Using

      ' Mirrors the annul rule: the allocation is applied again only for a document type with a
      ' negative sign sold on CuentaCorriente.
      If oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante) < 0 And condicion_venta = TiposCondicionVentaENUM.CuentaCorriente Then
         APLICAR_IMPUTACION_FACTURA_NC(trs, numero_local, registro)
      End If

      ' Clears ANULADO and FECHA_ANULADO for every copy sharing REGISTRO_PRIMER_EJEMPLAR. It also
      ' writes F_MODI as Date.Today and USUARIO directly, before UPDATE_F_MODI is called with
      ' Date.Now.
      Using cmd_Factura As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET ANULADO = 0, FECHA_ANULADO = NULL, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
         cmd_Factura.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd_Factura.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd_Factura.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
         cmd_Factura.Parameters.AddWithValue("@F_MODI", Date.Today)
         cmd_Factura.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd_Factura.ExecuteNonQuery()
      End Using

      UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)

      ' An Integer compared with Nothing is compared with 0, so the treasury entry is restored
      ' only when SELECT_REGISTRO returned a non-zero registro.
      If Not registro_asiento_tesoreria = Nothing Then
         oASIENTOS_TESORERIA.UPDATE_REVERTIR_ANULAR(trs, numero_local, registro_asiento_tesoreria)
      End If

      Using da_VENTAS_FACTURAS_REMITOS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Transaction = trs
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         da_VENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         Dim dt_VENTAS_FACTURAS_REMITOS As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSDataTable
         da_VENTAS_FACTURAS_REMITOS.Fill(dt_VENTAS_FACTURAS_REMITOS)

         For Each dr_VENTAS_FACTURAS_REMITOS As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dt_VENTAS_FACTURAS_REMITOS.Rows
            ' Each billed delivery-note line is applied again with its full CANTIDAD: once to the
            ' invoice line through trs, and once to the delivery-note item by a call that receives
            ' both transactions.
            oVENTAS_FACTURAS_REMITOS.APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, dr_VENTAS_FACTURAS_REMITOS.RENGLON, dr_VENTAS_FACTURAS_REMITOS.CANTIDAD)
            oVENTAS_FACTURAS_REMITOS.APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(trs, trsGTCentral, dr_VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO, dr_VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO, dr_VENTAS_FACTURAS_REMITOS.RENGLON_REMITO, dr_VENTAS_FACTURAS_REMITOS.CANTIDAD)

         Next
      End Using

      Using da_VENTAS_FACTURAS_PEDIDOS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Transaction = trs
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         da_VENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         Dim dt_VENTAS_FACTURAS_PEDIDOS As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSDataTable
         da_VENTAS_FACTURAS_PEDIDOS.Fill(dt_VENTAS_FACTURAS_PEDIDOS)

         For Each dr_VENTAS_FACTURAS_PEDIDOS As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dt_VENTAS_FACTURAS_PEDIDOS.Rows
            ' Orders are applied again with the row's CANTIDAD, keyed only by order registro and
            ' line, while the reversal in UPDATE_ANULAR also passes the invoice keys.
            oVENTAS_FACTURAS_PEDIDOS.APLICAR_IMPUTACION(trs, dr_VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO, dr_VENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDO, dr_VENTAS_FACTURAS_PEDIDOS.CANTIDAD)
         Next
      End Using

      ' The parameter named @NUMERO_LOCAL is matched against NUMERO_LOCAL_FACTURA, so this reads
      ' the same central rows as the matching step when annulling.
      Using da_VENTAS_REMITOS_FACTURAS As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL AND REGISTRO_FACTURA = @REGISTRO_FACTURA", trsGTCentral.Connection)
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Transaction = trsGTCentral
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         da_VENTAS_REMITOS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_FACTURA", registro)
         Dim dt_VENTAS_REMITOS_FACTURAS As New DataTable
         da_VENTAS_REMITOS_FACTURAS.Fill(dt_VENTAS_REMITOS_FACTURAS)

         ' The positive CANTIDAD here mirrors the negated value used when annulling. For a row
         ' with CANTIDAD 4, annulling passes -4 to both calls and reverting passes 4.
         For Each drow As DataRow In dt_VENTAS_REMITOS_FACTURAS.Rows
            oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, CByte(drow("NUMERO_LOCAL_FACTURA")), CInt(drow("REGISTRO_FACTURA")), CShort(drow("RENGLON_FACTURA")), CDec(drow("CANTIDAD")))
            oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(trsGTCentral, CByte(drow("NUMERO_LOCAL")), CInt(drow("REGISTRO")), CShort(drow("RENGLON")), CDec(drow("CANTIDAD")))
         Next
      End Using

      ' Stock is restored only when delivery is controlled by the invoice; both nested conditions
      ' test the same value.
      If TIPO_CONTROL_ENTREGA = TiposControlEntregaFacturaVentaENUM.Factura Then
         If TIPO_CONTROL_ENTREGA = TiposControlEntregaFacturaVentaENUM.Factura Then
            Dim registro_stockENT As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
            oASIENTOS_STOCK.UPDATE_REVERTIR_ANULAR(trs, numero_local, registro_stockENT)
         End If
      End If

   End Sub

   ''' <summary>
   ''' Returns the CODIGO of one item line using a new local connection. A NULL column gives an
   ''' empty string; a missing line makes ExecuteScalar return Nothing, so the ToString call throws
   ''' NullReferenceException.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_CODIGO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT CODIGO FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            cmdBase.Parameters.AddWithValue("@RENGLON", renglon)
            Return cmdBase.ExecuteScalar.ToString
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Same lookup for DESCRIPCION, with the same outcomes for a NULL column or a missing line.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            cmdBase.Parameters.AddWithValue("@RENGLON", renglon)
            Return cmdBase.ExecuteScalar.ToString
         End Using
      End Using

   End Function

   ''' <summary>
   ''' For TIPO_UNIDAD_MEDIDA, CShort turns a missing line (Nothing) into 0, while a NULL column
   ''' makes the conversion throw InvalidCastException.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_TIPO_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Short

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            cmdBase.Parameters.AddWithValue("@RENGLON", renglon)
            Return CShort(cmdBase.ExecuteScalar)
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Uses a reader instead of ExecuteScalar. A NULL column gives an empty string, but a missing
   ''' line makes dr(0) throw because Read returned False.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            cmdBase.Parameters.AddWithValue("@RENGLON", renglon)
            Dim dr As SqlDataReader = cmdBase.ExecuteReader
            dr.Read()
            SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA = dr(0).ToString
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Counts non-deleted invoices that reference the given invoice through NUMERO_LOCAL_FACTURA and
   ''' REGISTRO_FACTURA, and the flag decides whether annulled ones count. For example, two
   ''' referencing rows, one with ANULADO = 1, give 2 when the flag is True and 1 when it is False.
   ''' </summary>
   Public Shared Function SELECT_REGISTRO_FACTURA_COUNT(ByVal numero_local_factura As Short, ByVal registro_factura As Integer, ByVal incluir_registro_nota_credito_anulado As Boolean) As Integer

      If incluir_registro_nota_credito_anulado Then
         Using cnBases As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER())
            cnBases.Open()

            Using cmdBase As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cnBases)
               cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
               cmdBase.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
               Return CInt(cmdBase.ExecuteScalar)
            End Using
         End Using
      Else
         Using cnBases As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER())
            cnBases.Open()

            Using cmdBase As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND ANULADO = 0", cnBases)
               cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
               cmdBase.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
               Return CInt(cmdBase.ExecuteScalar)
            End Using
         End Using
      End If

   End Function

   ''' <summary>
   ''' Returns the REGISTRO of a non-deleted invoice that references the given one, or
   ''' Integer.MinValue when none exists or its REGISTRO is NULL. With several matches, only the
   ''' first row read is returned, and the query sets no order.
   ''' </summary>
   Public Shared Function ENCONTRAR_REGISTRO_FACTURA(ByVal numero_local_factura As Short, ByVal registro_factura As Integer) As Integer

      Using cnBases As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT REGISTRO FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmdBase.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            Dim dr As SqlDataReader = cmdBase.ExecuteReader
            If dr.Read Then
               If Not dr(0) Is DBNull.Value Then
                  ENCONTRAR_REGISTRO_FACTURA = CInt(dr(0))
               Else
                  ENCONTRAR_REGISTRO_FACTURA = Integer.MinValue
               End If
            Else
               ENCONTRAR_REGISTRO_FACTURA = Integer.MinValue
            End If
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns the CANTIDAD of one item line; CDec gives 0 for a missing line and throws for a NULL
   ''' column.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

      Using cnBases As New SqlConnection(CADENA_CONEXION_SQLSERVER())
         cnBases.Open()

         Using cmdBase As New SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnBases)
            cmdBase.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmdBase.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdBase.Parameters.AddWithValue("@REGISTRO", registro)
            cmdBase.Parameters.AddWithValue("@RENGLON", renglon)
            Return CDec(cmdBase.ExecuteScalar)
         End Using
      End Using

   End Function

End Class
