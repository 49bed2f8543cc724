Imports System.Data.SqlClient

Partial Public Class oTABLA_CUITS

#Region "Delete de tablas con registro cuit"

    ''' <summary>
    ''' Removes every row tied to one company key from a long, fixed list of tables by running one
    ''' DELETE per table inside the caller's transaction. registro is matched against REGISTRO_CUIT
    ''' in every table except TABLA_CUITS, where it is matched against REGISTRO. The statements run
    ''' strictly in the written order, each on trs.Connection and enlisted in trs. The method never
    ''' commits, rolls back or catches anything, so the caller must open the connection, begin trs,
    ''' call this method, and then commit or roll back. The first statement that throws stops the
    ''' sequence, and its exception reaches the caller while the earlier deletes are still pending
    ''' in trs.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, registro As Integer)


        ' Because registro is an Integer, the concatenated text is a plain numeric literal such as
        ' "DELETE FROM ... WHERE REGISTRO_CUIT = 42". Commands built this way set no
        ' CommandTimeout, so they keep the ADO.NET default of 30 seconds. A timeout on any of them
        ' throws and ends the whole method.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            ' ExecuteNonQuery returns the number of rows deleted, and the method discards that
            ' count. A table with no rows for this registro yields 0, and the method simply moves
            ' on, so nothing checks that any company data existed. For example, a registro with 12
            ' rows here and none in the next table deletes 12 rows and then 0 rows, with no
            ' difference in control flow.
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' Each Using block has its own scope, which is why the same name cmd_A_Delete can be
        ' declared again for every statement. End Using disposes the command even when
        ' ExecuteNonQuery throws. Disposing a command leaves trs.Connection open and trs pending,
        ' and both stay owned by the caller.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' ASIENTOS_STOCK is cleared before ASIENTOS_STOCK_ITEMS, and the method depends on the
        ' database accepting the statements in this order. If any statement breaks a constraint,
        ' SqlClient raises a SqlException at that point and no later statement runs. The rows
        ' already removed are gone only inside the uncommitted trs.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_STOCK_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' This command and the sales invoice and sales order deletes further down raise
        ' CommandTimeout to 36,000,000 seconds. That is 36,000,000 / 86,400 ≈ 416.7 days, so in
        ' practice they wait until the server finishes. Every other delete here gives up after the
        ' default 30 seconds, and its timeout throws just like a SQL error would. A CommandTimeout
        ' of 0 would also mean waiting without limit.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            ' CommandTimeout is an Integer property, and 36,000,000 sits well inside its range,
            ' far below 2,147,483,647. A negative value throws ArgumentException. The value is
            ' read when the command runs, so it has to be set before ExecuteNonQuery.
            cmd_A_Delete.CommandTimeout = 36000000
            ' The parameter carries the same value as the concatenated form. AddWithValue infers
            ' the SQL type from the Integer, so it is sent as int and the filter matches the same
            ' rows as the literal version.
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            ' The timeout is counted per execution, not across the whole method. This statement
            ' gets its long limit from the moment it starts, no matter how long the earlier
            ' deletes took, and the statements after it return to the default.
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' Passing trs as the command's transaction is required. SqlClient refuses ExecuteNonQuery
        ' with InvalidOperationException when the connection has a pending local transaction and
        ' the command's Transaction is not set to it. If trs has already been committed or rolled
        ' back, its Connection is Nothing, and the command cannot run either.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The ANULADOS and COBRADOS tables follow ASIENTOS_TESORERIA_CHEQUES_PROPIOS with the
        ' default timeout, unlike ASIENTOS_TESORERIA itself. A large volume here can therefore hit
        ' the 30-second limit even where the ASIENTOS_TESORERIA delete would not.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' Each statement differs from the others only in its fixed table name. registro is the
        ' only runtime value that reaches the SQL text.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' Each statement filters only its own table. As far as this code goes, clearing the
        ' RETENCION tables and clearing the RETENCION_PRACTICADA tables are independent steps, and
        ' any cascading between them would come from the database, not from here.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_IIBB WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_IVA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_CREDITO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_DEBITO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        ' ASIENTOS_TESORERIA_VALES_COMPRA is cleared here with the other treasury entries.
        ' VALES_COMPRA and TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA are cleared much later, so
        ' during this part of the transaction they still hold the company's rows.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_VALES_COMPRA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' Draft sales invoices are removed together with their tax and item rows. As in every
        ' statement here, the filter is the company key alone, so rows belonging to other
        ' companies are untouched.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM BORRADOR_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM BORRADOR_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM BORRADOR_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The purchase group clears COMPRAS_FACTURAS first, then its ITEMS, ORDENES_COMPRA,
        ' ORDENES_COMPRA_ITEMS, RECEPCION and TIQUES_BASCULA tables. Rows elsewhere that point at
        ' these invoices through other keys are not touched by this step, because only
        ' REGISTRO_CUIT decides what goes.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using


        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_FACTURAS_TIQUES_BASCULA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' COMPRAS_RECEPCION and its items are separate tables from COMPRAS_FACTURAS_RECEPCION.
        ' Every table is named explicitly and the method discovers no tables by pattern, so a new
        ' related table needs its own statement here.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COMPRAS_RECEPCION_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The COLA_ tables are cleared the same way as the others, by company key alone. No
        ' statement reads another table, so clearing these does not depend on the ASIENTOS_ or
        ' VENTAS_ tables having been cleared first.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The COLA_VENTAS_FACTURAS tables run with the default timeout. The matching
        ' VENTAS_FACTURAS tables near the end set the long timeout instead.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using


        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' ORDENES_PAGO and its FACTURAS, IMPUTACIONES_PAGOS_A_CUENTA, OTROS_CONCEPTOS and
        ' TIQUES_BASCULA_CUADRILLEROS tables are cleared here. At this point TABLA_PROVEEDORES and
        ' TIQUES_BASCULA still hold this company's rows, because they are deleted later in the
        ' method.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ORDENES_PAGO_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ORDENES_PAGO_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using


        ' PRODUCCION_INFORMES_PRODUCCION is cleared before its MATERIA_PRIMA rows and before
        ' PRODUCCION_CENTROS_PRODUCCION. PRODUCCION_INFORMES_DESPERDICIOS_ITEMS runs between them
        ' and filters the same way.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM PRODUCCION_INFORMES_DESPERDICIOS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM PRODUCCION_CENTROS_PRODUCCION WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' PUNTOS_VENTAS_CIERRES_Z is cleared here, well before TABLA_PUNTOS_VENTA, which follows
        ' later among the master tables.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' RECHAZADOS_FE goes first, then its COMPROBANTES_ASOCIADOS, ERRORES and ITEMS tables.
        ' Each statement stands alone, so a failure in RECHAZADOS_FE_ERRORES, for example, leaves
        ' RECHAZADOS_FE already deleted within trs and RECHAZADOS_FE_ITEMS untouched.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECHAZADOS_FE WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECHAZADOS_FE_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECHAZADOS_FE_ERRORES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECHAZADOS_FE_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The RECIBOS tables are the last group before the master tables begin.
        ' TABLA_IMPUTACIONES_CONTABLES_RECIBOS is cleared later, together with the other
        ' accounting imputation tables.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_TIQUES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The master tables (activities, clients, cost centres, accounts and so on) begin here.
        ' Weighbridge tickets, stock and treasury transactions, purchase vouchers and the sales
        ' tables are deleted further down, after them.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_CLIENTES is cleared before TABLA_CLIENTES_EXCLUSION_IMPUESTOS and
        ' TABLA_CLIENTES_ITEMS_PRECIOS, with TABLA_CENTROS_COSTO and TABLA_CHACRAS in between. The
        ' statements do not join one another, so this order matters only to whatever rules the
        ' database itself enforces.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CENTROS_COSTO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CHACRAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CLIENTES_EXCLUSION_IMPUESTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CLIENTES_ITEMS_PRECIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CONCEPTOS_GASTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_CUENTAS_CONTABLES and TABLA_CUENTAS_TESORERIA are cleared before the
        ' TABLA_IMPUTACIONES_CONTABLES tables further down and before TRANSACCIONES_TESORERIA near
        ' the end.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CUENTAS_CONTABLES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The company's own row is keyed by REGISTRO, not REGISTRO_CUIT like every other table in
        ' this method. It is deleted before the remaining master, ticket, stock, treasury and
        ' sales tables. If one of the later statements throws, those tables are left untouched,
        ' while this row and everything above are already deleted within the pending transaction.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CUITS WHERE REGISTRO = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' From here on the company row in TABLA_CUITS is already gone within trs, but none of the
        ' following statements reads TABLA_CUITS. Each one still filters by the same registro
        ' value it was given, so removing that row first does not change what they match.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_DEPARTAMENTOS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_IMPUESTOS_VENTAS, TABLA_IMPUESTOS_VENTAS_OTROS and the two CONDICION tables of the
        ' latter are cleared in sequence, parent name first.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The six TABLA_IMPUTACIONES_CONTABLES tables for COMPRAS, IMPUESTOS, ORDENES_PAGO,
        ' RECIBOS, VALES_COMPRA and VENTAS are cleared one after another, all with the default
        ' timeout.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_COMPRAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_RECIBOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_VENTAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_ITEMS_VENTA is cleared before its ALMACENES, BULTOS, CUADRILLEROS, ESTRUCTURA,
        ' PRECIOS and PROVEEDORES tables. TABLA_CUADRILLEROS was cleared above, and
        ' TABLA_ALMACENES is cleared below.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_ESTRUCTURA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_PROVEEDORES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_LISTAS_FACTURACION, its COMPROBANTES and COMPROBANTES_ITEMS tables, and then
        ' TABLA_LISTAS_PRECIOS all use the concatenated form and the default timeout.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_LISTAS_FACTURACION WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_LISTAS_FACTURACION_COMPROBANTES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' From here on a few deletes pass registro as a parameter but set no CommandTimeout. They
        ' therefore keep the 30-second default, the same as the concatenated ones. Only commands
        ' that set CommandTimeout explicitly wait longer.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            ' AddWithValue creates a new SqlParameter in this command's own collection, so every
            ' command that uses @REGISTRO_CUIT needs its own call. The name must match the
            ' placeholder exactly, or SQL Server rejects the statement because the variable is
            ' undeclared.
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_MATERIA_PRIMA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_MEDIOS_PAGO and its RETENCION_GANANCIAS and RETENCION_IVA tables use the
        ' parameterised form. The ASIENTOS_TESORERIA retention tables and the RECIBOS tables were
        ' already handled earlier.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_ALMACENES, TABLA_BASCULAS and TABLA_CAJAS go back to concatenation. For an Integer
        ' both forms match the same rows, so switching between them changes only how the value
        ' travels to the server.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_ALMACENES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_BASCULAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CAJAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_CAJAS_MEDIOS_PAGO is cleared after both TABLA_CAJAS and TABLA_MEDIOS_PAGO.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_CAJAS_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_PROVEEDORES is cleared before TABLA_PROVEEDORES_OPERADOR_INYM. By then
        ' ORDENES_PAGO, COMPRAS_FACTURAS and TABLA_MATERIA_PRIMA_PROVEEDORES have already been
        ' cleared.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_PUNTOS_VENTA is cleared after PUNTOS_VENTAS_CIERRES_Z, which was handled among the
        ' transactional tables.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TABLA_VENDEDORES and TABLA_UNIDADES_NEGOCIO end the run of master tables, still with the
        ' concatenated form and the default timeout.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TABLA_UNIDADES_NEGOCIO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' TICKET_FE and TICKET_PERSONA_A4 use the concatenated form and the default timeout and
        ' are filtered by the same company key.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TICKET_FE WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TICKET_FE WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TICKET_PERSONA_A4 WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using


        ' TIQUES_BASCULA and its BRUTO, INICIAL and INTERNOS tables are cleared only now. By this
        ' point COMPRAS_FACTURAS_TIQUES_BASCULA, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS,
        ' RECIBOS_TIQUES and TABLA_BASCULAS have already been cleared.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TIQUES_BASCULA_INTERNOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using


        ' TRANSACCIONES_STOCK, TRANSACCIONES_STOCK_AJUSTES and TRANSACCIONES_TESORERIA are cleared
        ' after the ASIENTOS_STOCK and ASIENTOS_TESORERIA tables at the start, and after
        ' TABLA_CUENTAS_TESORERIA and TABLA_ALMACENES.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM TRANSACCIONES_STOCK WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' VALES_COMPRA is the last statement before the sales section and, like the rest of this
        ' block, uses the default timeout.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VALES_COMPRA WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' All sales invoice tables and the sales order tables set the long timeout. The parameter
        ' and the timeout may be set in either order, because both are only read when
        ' ExecuteNonQuery runs the command.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        ' Every VENTAS_FACTURAS statement builds its own command, adds its own parameter and sets
        ' its own timeout. None of these settings carry over from the previous Using block,
        ' because that command was disposed at End Using.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_ERRORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        ' VENTAS_FACTURAS_PEDIDOS and VENTAS_FACTURAS_REMITOS are cleared before VENTAS_PEDIDOS
        ' and VENTAS_REMITOS themselves.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' VENTAS_PEDIDOS and VENTAS_PEDIDOS_ITEMS keep the long timeout. SQL Server holds the
        ' locks taken by these deletes until trs is committed or rolled back, so a long wait here
        ' also extends how long the caller's transaction holds them.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.CommandTimeout = 36000000
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' The budget header passes a parameter but keeps the default 30-second timeout, unlike the
        ' sales orders just above. Its item and tax rows, along with the delivery note tables, go
        ' back to the concatenated form, which has the same default timeout.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd_A_Delete.Parameters.AddWithValue("@REGISTRO_CUIT", registro)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' VENTAS_PRESUPUESTOS_ITEMS and VENTAS_PRESUPUESTOS_IMPUESTOS run after their header
        ' VENTAS_PRESUPUESTOS, within the same trs.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS_IMPUESTOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' VENTAS_REMITOS, VENTAS_REMITOS_FACTURAS and VENTAS_REMITOS_ITEMS finish the method,
        ' after VENTAS_FACTURAS_REMITOS has already been cleared above.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using

        ' This is the last delete. The method returns normally only if every statement above ran
        ' without throwing, and even then nothing is final until the caller commits trs.
        Using cmd_A_Delete As New SqlCommand("DELETE FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & registro, trs.Connection, trs)
            cmd_A_Delete.ExecuteNonQuery()
        End Using
    End Sub

#End Region

End Class
