''' <summary>
''' Keeps a SQL Server queue of treasury entries, where each header row in COLA_ASIENTOS_TESORERIA
''' has detail rows in five companion tables: imputations, debit cards, credit cards, third-party
''' cheques and purchase vouchers. Rows are keyed by the current CUIT register (mDB.REGISTRO_CUIT),
''' a local number and a sequential registro. INSERT takes the next registro from
''' SELECT_MAX_REGISTRO under locks, then writes the header and hands the typed
''' DataSetASIENTOS_TESORERIA tables to the companion classes under that same key. UPDATE, DELETE
''' and the state methods address a row by that key, and all of them run on the caller's
''' SqlTransaction, so header and detail changes commit or roll back together. SELECT_REGISTRO opens
''' its own connection and maps a source movement back to the queue registro that records it.
''' </summary>
Public Class oCOLA_ASIENTOS_TESORERIA

#Region " CREATE "

    ''' <summary>
    ''' Creates the header table on the caller's transaction. The composite primary key makes a
    ''' registro unique only together with REGISTRO_CUIT and NUMERO_LOCAL. If the table already
    ''' exists, SQL Server rejects the CREATE TABLE and ExecuteNonQuery throws a SqlException.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql1 As String

        '..............................
        ' Crear Tabla COLA_ASIENTOS_TESORERIA
        '..............................

        sql1 = "
      CREATE TABLE COLA_ASIENTOS_TESORERIA (
      REGISTRO_CUIT INTEGER NOT NULL, 
      NUMERO_LOCAL TINYINT NOT NULL, 
      REGISTRO INTEGER NOT NULL, 
      FECHA DATETIME,
      TIPO_MOVIMIENTO TINYINT, 
      NUMERO_LOCAL_MOVIMIENTO TINYINT,
      REGISTRO_MOVIMIENTO INT, 
      TIPO_COMPROBANTE SMALLINT,
      COMPROBANTE_TIPO NVARCHAR(80), 
      COMPROBANTE_LETRA NVARCHAR(1),
      COMPROBANTE_NUMERO1 INT, 
      COMPROBANTE_NUMERO2 INT,
      NUMERO_CLIENTE INT, 
      NUMERO_PROVEEDOR INT,
      TIPO_DOCUMENTO SMALLINT, 
      NUMERO_DOCUMENTO NVARCHAR(15),
      NOMBRE NVARCHAR(50), 
      DESCRIPCION NVARCHAR(255),
      IMPORTE_TOTAL MONEY, 
      TIPO_MONEDA TINYINT,
      COTIZACION_MONEDA MONEY, 
      NUMERO_CAJA SMALLINT,
      NUMERO_CIERRE_CAJA INT, 
      ANULADO BIT,
      BORRADO BIT,
      F_ALTA DATETIME, 
      F_MODI DATETIME,
      F_BORR DATETIME,
      USUARIO NVARCHAR(30), 
      FLAG_ARCHIVAR BIT,
      NUMERO_TRANSMISION INT, 
      TIPO_ESTADO_COLA BIT,
      CONSTRAINT PK_COLA_ASIENTOS_TESORERIA PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))
      "

        ' The command gets both trs.Connection and trs because SqlClient refuses to run a command
        ' on a connection that has a pending local transaction unless that transaction is set on
        ' the command.
        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region " INSERT "

    ''' <summary>
    ''' Inserts one header row and, when a dataset is supplied, its detail rows, all on trs, and
    ''' returns the registro it used. When registro is omitted, the next number is generated. When
    ''' it is supplied, it is used as given, and a key that already exists makes the insert fail
    ''' with a primary-key violation. Numeric arguments equal to their type's MinValue, and object
    ''' arguments that are Nothing or DBNull.Value, are stored as NULL.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosTesoreriaENUM, ByVal numero_local_movimiento As Byte, ByVal registro_movimiento As Int32, ByVal tipo_comprobante As Short, ByVal fecha As Date, ByVal comprobante_tipo As String, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Object, ByVal comprobante_numero2 As Object, ByVal numero_cliente As Object, ByVal numero_proveedor As Object, ByVal tipo_documento As Short, ByVal numero_documento As String, ByVal nombre As String, ByVal descripcion As String, ByVal importe_total As Decimal, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal numero_caja As Short, ByVal numero_cierre_caja As Int32, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, ByVal RetencionSufridaIVA As mTiposGeneral.TRetencionSufridaIVA, ByVal RetencionPracticadaGanancias As mTiposGeneral.TRetencionPracticadaGanancias, ByVal RetencionPracticadaIVA As mTiposGeneral.TRetencionPracticadaIVA, ByVal RetencionPracticadaSUSS As mTiposGeneral.TRetencionPracticadaSUSS, Optional ByVal registro As Object = Nothing) As Int32

        Dim sql1 As String

        If registro Is Nothing Then

            ' The next number is the highest REGISTRO for the CUIT register plus one, across every
            ' local number, because SELECT_MAX_REGISTRO filters only by REGISTRO_CUIT. For
            ' example, a maximum of 41 gives 42, and an empty table gives ISNULL 0 + 1 = 1. The
            ' locks taken by that read last until trs ends, so it must run on the same transaction
            ' as the insert that follows.
            registro = SELECT_MAX_REGISTRO(trs) + 1

        End If

        '..............................
        ' Insertar en la Tabla COLA_ASIENTOS_TESORERIA
        '..............................

        sql1 = "INSERT INTO COLA_ASIENTOS_TESORERIA " & _
                    "(REGISTRO_CUIT, " & _
                    "NUMERO_LOCAL, " & _
                    "REGISTRO, " & _
                    "FECHA, " & _
                    "TIPO_MOVIMIENTO, " & _
                    "TIPO_COMPROBANTE, " & _
                    "NUMERO_LOCAL_MOVIMIENTO, " & _
                    "REGISTRO_MOVIMIENTO, " & _
                    "COMPROBANTE_TIPO, " & _
                    "COMPROBANTE_LETRA, " & _
                    "COMPROBANTE_NUMERO1, " & _
                    "COMPROBANTE_NUMERO2, " & _
                    "NUMERO_CLIENTE, " & _
                    "NUMERO_PROVEEDOR, " & _
                    "TIPO_DOCUMENTO, " & _
                    "NUMERO_DOCUMENTO, " & _
                    "NOMBRE, " & _
                    "DESCRIPCION, " & _
                    "IMPORTE_TOTAL, " & _
                    "TIPO_MONEDA, " & _
                    "COTIZACION_MONEDA, " & _
                    "NUMERO_CAJA, " & _
                    "NUMERO_CIERRE_CAJA, " & _
                    "ANULADO, " & _
                    "F_ALTA, " & _
                    "USUARIO, " & _
                    "FLAG_ARCHIVAR, " & _
                    "NUMERO_TRANSMISION) " & _
              "VALUES (" & _
                    "@REGISTRO_CUIT, " & _
                    "@NUMERO_LOCAL, " & _
                    "@REGISTRO, " & _
                    "@FECHA, " & _
                    "@TIPO_MOVIMIENTO, " & _
                    "@TIPO_COMPROBANTE, " & _
                    "@NUMERO_LOCAL_MOVIMIENTO, " & _
                    "@REGISTRO_MOVIMIENTO, " & _
                    "@COMPROBANTE_TIPO, " & _
                    "@COMPROBANTE_LETRA, " & _
                    "@COMPROBANTE_NUMERO1, " & _
                    "@COMPROBANTE_NUMERO2, " & _
                    "@NUMERO_CLIENTE, " & _
                    "@NUMERO_PROVEEDOR, " & _
                    "@TIPO_DOCUMENTO, " & _
                    "@NUMERO_DOCUMENTO, " & _
                    "@NOMBRE, " & _
                    "@DESCRIPCION, " & _
                    "@IMPORTE_TOTAL, " & _
                    "@TIPO_MONEDA, " & _
                    "@COTIZACION_MONEDA, " & _
                    "@NUMERO_CAJA, " & _
                    "@NUMERO_CIERRE_CAJA, " & _
                    "@ANULADO, " & _
                    "@F_ALTA, " & _
                    "@USUARIO, " & _
                    "@FLAG_ARCHIVAR, " & _
                    "@NUMERO_TRANSMISION)"

        ' BORRADO, F_MODI, F_BORR and TIPO_ESTADO_COLA are not in the column list, and the table
        ' declares no defaults, so a new row starts with them NULL until the state methods below
        ' set them.
        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)

            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' The header takes its local number from mDB.P_NUMERO_LOCAL, and the detail inserts
            ' below reuse it, whereas UPDATE, DELETE and the state methods receive the local
            ' number as a parameter.
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)
            cmd1.Parameters.AddWithValue("@FECHA", fecha)
            cmd1.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)

            ' Int16.MinValue (-32768) marks "no voucher type": that value is stored as NULL, and
            ' any other value, such as 6, is stored unchanged.
            If tipo_comprobante <> Int16.MinValue Then

                cmd1.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)

            Else

                cmd1.Parameters.AddWithValue("@TIPO_COMPROBANTE", DBNull.Value)

            End If

            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
            cmd1.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
            cmd1.Parameters.AddWithValue("@COMPROBANTE_TIPO", comprobante_tipo)
            cmd1.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

            ' The object arguments accept Nothing, DBNull.Value or a number, and all three of
            ' Nothing, DBNull and Int32.MinValue end up as NULL. CInt is used only for the
            ' sentinel test; the original object is what AddWithValue receives, so its runtime
            ' type decides the parameter's SQL type. A value CInt cannot convert, such as a
            ' non-numeric string, throws InvalidCastException before the insert runs.
            If comprobante_numero1 IsNot Nothing Then

                If comprobante_numero1 IsNot DBNull.Value Then

                    If CInt(comprobante_numero1) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)

                    Else

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

            End If

            ' Same three-way NULL mapping as COMPROBANTE_NUMERO1: for example, 1234 is stored as
            ' 1234, while Int32.MinValue, DBNull.Value or Nothing is stored as NULL.
            If comprobante_numero2 IsNot Nothing Then

                If comprobante_numero2 IsNot DBNull.Value Then

                    If CInt(comprobante_numero2) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)

                    Else

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

            End If

            ' The client number follows the same mapping, so a caller that has no client can pass
            ' Nothing, DBNull.Value or Int32.MinValue, and NUMERO_CLIENTE stays NULL.
            If numero_cliente IsNot Nothing Then

                If numero_cliente IsNot DBNull.Value Then

                    If CInt(numero_cliente) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)

                    Else

                        cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)

            End If

            ' The supplier number follows the same mapping as the client number above.
            If numero_proveedor IsNot Nothing Then

                If numero_proveedor IsNot DBNull.Value Then

                    If CInt(numero_proveedor) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

                    Else

                        cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)

            End If

            ' The document and text fields are bound as given, with no NULL mapping, so callers
            ' must pass real strings. Values longer than the column sizes (NUMERO_DOCUMENTO 15,
            ' NOMBRE 50, DESCRIPCION 255, COMPROBANTE_LETRA 1) make SQL Server reject the insert
            ' with a truncation error.
            cmd1.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd1.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd1.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd1.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' IMPORTE_TOTAL and COTIZACION_MONEDA are MONEY columns, which keep four decimal
            ' places. The enum arguments tipo_movimiento and tipo_moneda are stored by their
            ' underlying numeric values in TINYINT columns.
            cmd1.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            cmd1.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd1.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)

            ' numero_caja uses Int16.MinValue and numero_cierre_caja uses Int32.MinValue as their
            ' NULL markers. These two columns are written only here; UPDATE never changes them.
            If numero_caja <> Int16.MinValue Then

                cmd1.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)

            End If

            If numero_cierre_caja <> Int32.MinValue Then

                cmd1.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)

            End If

            ' Every new row starts not voided, stamped with the local machine's current time in
            ' F_ALTA, attributed to mDB.USUARIO, and with FLAG_ARCHIVAR set to True.
            cmd1.Parameters.AddWithValue("@ANULADO", False)
            cmd1.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd1.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd1.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is read through oGT_META_DATOS on the same transaction. It
            ' is stamped once at insert and left unchanged by UPDATE.
            cmd1.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))

            cmd1.ExecuteNonQuery()

        End Using

        '..............................
        ' Insertar en Tablas Hijas
        '..............................

        If dsASIENTOS_TESORERIA Is Nothing = False Then

            '..............................
            ' Pasar el Nombre del Cliente a los Valores de Terceros ( es necesario que sea solo para visualizar y buscar )
            '..............................

            For Each rTERCERO In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS

                ' Only cheque rows with a positive IMPORTE receive the header's nombre; rows with
                ' zero or negative amounts keep their own NOMBRE. This edits the caller's dataset
                ' in place, so the caller sees the new names after return. It happens before the
                ' cheque rows are written, so the stored rows carry the copied name.
                If rTERCERO.IMPORTE > 0 Then

                    rTERCERO.NOMBRE = nombre

                End If

            Next

            ' All five detail sets are keyed to the same local number and registro as the header.
            ' An exception from any of these calls propagates out before the Return, which leaves
            ' the caller to roll back trs and, with it, the header row already inserted.
            oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
            oCOLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO)
            oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO)
            oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
            oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA)

        End If

        ' registro is held as an Object here, either the caller's value or the number computed
        ' above (for example 42). It is converted to Int32 on return.
        Return registro

    End Function

#End Region

#Region " UPDATE "

    ''' <summary>
    ''' Rewrites the header identified by CUIT register, numero_local and registro, then replaces
    ''' each detail set by deleting it and inserting the dataset's rows. Unlike INSERT, the client
    ''' and supplier numbers are Int32 with only the MinValue sentinel, and caja, cierre, ANULADO,
    ''' FLAG_ARCHIVAR and NUMERO_TRANSMISION are left as stored. If no row matches, the UPDATE
    ''' affects 0 rows without error, and the detail rows are still deleted and re-inserted.
    ''' dsASIENTOS_TESORERIA must not be Nothing, because its tables are read without a check.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosTesoreriaENUM, ByVal numero_local_movimiento As Byte, ByVal registro_movimiento As Int32, ByVal tipo_comprobante As Short, ByVal fecha As Date, ByVal comprobante_tipo As String, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Object, ByVal comprobante_numero2 As Object, ByVal numero_cliente As Int32, ByVal numero_proveedor As Int32, ByVal tipo_documento As Short, ByVal numero_documento As String, ByVal nombre As String, ByVal descripcion As String, ByVal importe_total As Decimal, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, ByVal RetencionSufirdaIVA As mTiposGeneral.TRetencionSufridaIVA, ByVal RetencionPracticadaGanancias As mTiposGeneral.TRetencionPracticadaGanancias, ByVal RetencionPracticadaIVA As mTiposGeneral.TRetencionPracticadaIVA, ByVal RetencionPracticadaSUSS As mTiposGeneral.TRetencionPracticadaSUSS)

        Dim sql1 As String

        '..............................
        ' Actualizar en la Tabla COLA_ASIENTOS_TESORERIA
        '..............................

        sql1 = "UPDATE COLA_ASIENTOS_TESORERIA SET " & _
                   "FECHA = @FECHA, " & _
                   "TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO, " & _
                   "TIPO_COMPROBANTE = @TIPO_COMPROBANTE, " & _
                   "NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO, " & _
                   "REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO, " & _
                   "COMPROBANTE_TIPO = @COMPROBANTE_TIPO, " & _
                   "COMPROBANTE_LETRA = @COMPROBANTE_LETRA, " & _
                   "COMPROBANTE_NUMERO1 = @COMPROBANTE_NUMERO1, " & _
                   "COMPROBANTE_NUMERO2 = @COMPROBANTE_NUMERO2, " & _
                   "NUMERO_CLIENTE = @NUMERO_CLIENTE, " & _
                   "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, " & _
                   "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
                   "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " & _
                   "NOMBRE = @NOMBRE, " & _
                   "DESCRIPCION = @DESCRIPCION, " & _
                   "IMPORTE_TOTAL = @IMPORTE_TOTAL, " & _
                   "TIPO_MONEDA = @TIPO_MONEDA, " & _
                   "COTIZACION_MONEDA = @COTIZACION_MONEDA, " & _
                   "F_MODI = @F_MODI, " & _
                   "USUARIO = @USUARIO " & _
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL = @NUMERO_LOCAL And REGISTRO = @REGISTRO"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)

            ' FECHA replaces the stored business date, while F_ALTA keeps the original creation
            ' time.
            cmd1.Parameters.AddWithValue("@FECHA", fecha)
            cmd1.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)

            If tipo_comprobante <> Int16.MinValue Then

                cmd1.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)

            Else

                cmd1.Parameters.AddWithValue("@TIPO_COMPROBANTE", DBNull.Value)

            End If

            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
            cmd1.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
            cmd1.Parameters.AddWithValue("@COMPROBANTE_TIPO", comprobante_tipo)
            cmd1.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

            ' The voucher numbers keep INSERT's three-way mapping, so Nothing, DBNull.Value and
            ' Int32.MinValue all clear the column to NULL.
            If comprobante_numero1 IsNot Nothing Then

                If comprobante_numero1 IsNot DBNull.Value Then

                    If CInt(comprobante_numero1) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)

                    Else

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)

            End If

            If comprobante_numero2 IsNot Nothing Then

                If comprobante_numero2 IsNot DBNull.Value Then

                    If CInt(comprobante_numero2) <> Int32.MinValue Then

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)

                    Else

                        cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

                    End If

                Else

                    cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

                End If

            Else

                cmd1.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)

            End If

            ' Here the client and supplier are plain Int32 values, so only Int32.MinValue
            ' (-2147483648) clears them; 0 is stored as 0, not as NULL.
            If numero_cliente <> Int32.MinValue Then

                cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)

            End If

            If numero_proveedor <> Int32.MinValue Then

                cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

            Else

                cmd1.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)

            End If

            cmd1.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd1.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd1.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd1.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd1.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            cmd1.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd1.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' F_MODI records the time of this rewrite, and USUARIO is overwritten with the current
            ' user, so it always names the last writer rather than the creator.
            cmd1.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd1.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            ' The key parameters come last; SqlClient binds parameters by name, so their order
            ' relative to the SET parameters does not matter.
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)

            cmd1.ExecuteNonQuery()

        End Using

        '..............................
        ' Actualizar Imputaciones
        '..............................

        oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.DELETE(trs, numero_local, registro)

        ' Each detail section deletes first and then inserts, so the dataset's table becomes the
        ' complete new set. An empty table in the dataset leaves the entry with no rows of that
        ' kind.
        If dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES Is Nothing = False Then

            oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)

        End If

        '..............................
        ' Actualizar Tarjetas de Debito
        '..............................

        Dim sql2 As String = "DELETE FROM COLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO " & _
                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        ' The debit-card and credit-card sets are cleared with inline SQL using the same
        ' three-part key, while the other three sets are cleared through their companion classes'
        ' DELETE methods.
        Using cmd2 As New SqlClient.SqlCommand(sql2, trs.Connection, trs)

            cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd2.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd2.Parameters.AddWithValue("@REGISTRO", registro)
            cmd2.ExecuteNonQuery()

        End Using

        ' The debit-card rows are re-inserted only after the delete above, so no old rows for this
        ' key remain alongside the new ones.
        If dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO Is Nothing = False Then

            oCOLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO)

        End If

        '..............................
        ' Actualizar Tarjetas de Credito
        '..............................

        Dim sql3 As String = "DELETE FROM COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO " & _
                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        Using cmd3 As New SqlClient.SqlCommand(sql3, trs.Connection, trs)

            cmd3.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd3.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd3.Parameters.AddWithValue("@REGISTRO", registro)
            cmd3.ExecuteNonQuery()

        End Using

        ' The credit-card rows are replaced in the same delete-then-insert order as the debit-card
        ' rows.
        If dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO Is Nothing = False Then

            oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO)

        End If

        '..............................
        ' Actualizar Cheques de Terceros
        '..............................

        '..............................
        ' Pasar el Nombre del Cliente a los Valores de Terceros ( es necesario que sea solo para visualizar y buscar )
        '..............................

        For Each rTERCERO In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS

            ' The name is copied into the cheque rows before they are deleted and re-inserted, so
            ' the re-inserted rows carry the possibly changed nombre. As in INSERT, this edits the
            ' caller's dataset rows.
            If rTERCERO.IMPORTE > 0 Then

                rTERCERO.NOMBRE = nombre

            End If

        Next

        ' The companion DELETE removes all cheque rows for this key, including rows that the
        ' dataset no longer contains.
        oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.DELETE(trs, numero_local, registro)

        If IsNothing(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS) = False Then

            oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS)

        End If

        '..............................
        ' Actualizar Vales de Compra
        '..............................

        oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.DELETE(trs, numero_local, registro)

        ' The purchase vouchers are replaced last, using the same delete-then-insert pattern as
        ' the other sets.
        If dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA Is Nothing = False Then

            oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA)

        End If

    End Sub

#End Region

#Region " DELETE "

    ''' <summary>
    ''' Hard delete: removes the header, then all five detail sets for the key, on trs. Nothing
    ''' checks that the key exists, so a missing key deletes nothing and raises no error. Because
    ''' everything runs on trs, rolling it back restores all of these rows.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32)

        Dim sql1 As String

        sql1 = "DELETE FROM COLA_ASIENTOS_TESORERIA " & _
                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL = @NUMERO_LOCAL And REGISTRO = @REGISTRO"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)
            cmd1.ExecuteNonQuery()
        End Using

        ' The detail sets are removed in the same order in which INSERT writes them.
        oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.DELETE(trs, numero_local, registro)
        oCOLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO.DELETE(trs, numero_local, registro)
        oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.DELETE(trs, numero_local, registro)
        oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.DELETE(trs, numero_local, registro)
        oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.DELETE(trs, numero_local, registro)

    End Sub

#End Region

#Region " MARCAR BORRADO "

    ''' <summary>
    ''' Soft delete: the header and its detail rows stay in place, BORRADO becomes True, the given
    ''' queue state is stored, and F_BORR records the current time. UPDATE_BORRADO_FALSE reverses
    ''' these changes.
    ''' </summary>
    Public Shared Sub UPDATE_BORRADO_TRUE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal tipo_estado_cola As mTiposGeneral.TiposEstadoColaENUM)

        Dim sql1 As String

        sql1 = "UPDATE COLA_ASIENTOS_TESORERIA SET " & _
                    "BORRADO = @BORRADO, " & _
                    "TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA, " & _
                    "F_BORR = @F_BORR " & _
                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)
            cmd1.Parameters.AddWithValue("@BORRADO", True)
            cmd1.Parameters.AddWithValue("@TIPO_ESTADO_COLA", tipo_estado_cola)
            ' F_BORR takes the local clock time, matching how F_ALTA and F_MODI are stamped
            ' elsewhere in this class.
            cmd1.Parameters.AddWithValue("@F_BORR", Date.Now)
            cmd1.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd1.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Undoes a soft delete: BORRADO becomes False, F_BORR is cleared to NULL, and the given queue
    ''' state replaces the previous one.
    ''' </summary>
    Public Shared Sub UPDATE_BORRADO_FALSE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal tipo_estado_cola As mTiposGeneral.TiposEstadoColaENUM)

        Dim sql1 As String

        sql1 = "UPDATE COLA_ASIENTOS_TESORERIA SET " & _
                    "BORRADO = @BORRADO, " & _
                    "TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA, " & _
                    "F_BORR = @F_BORR " & _
                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)
            cmd1.Parameters.AddWithValue("@BORRADO", False)
            cmd1.Parameters.AddWithValue("@TIPO_ESTADO_COLA", tipo_estado_cola)
            ' DBNull.Value is needed here because passing Nothing would leave the parameter
            ' without a value instead of writing NULL.
            cmd1.Parameters.AddWithValue("@F_BORR", DBNull.Value)
            cmd1.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd1.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region " TIPO ESTADO COLA "

    ''' <summary>
    ''' Changes only the queue state and F_MODI; BORRADO, F_BORR and the data columns stay as they
    ''' are. If the key matches no row, the update affects 0 rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_ESTADO_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal tipo_estado_cola As mTiposGeneral.TiposEstadoColaENUM)

        Dim sql1 As String

        sql1 = "UPDATE COLA_ASIENTOS_TESORERIA SET " & _
                    "TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA, " & _
                    "F_MODI = @F_MODI " & _
                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd1.Parameters.AddWithValue("@REGISTRO", registro)
            cmd1.Parameters.AddWithValue("@TIPO_ESTADO_COLA", tipo_estado_cola)
            cmd1.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd1.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd1.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region " SELECT MAX REGISTRO "

    ''' <summary>
    ''' Returns the highest REGISTRO stored for the current CUIT register across all local numbers,
    ''' or 0 when there are none. INSERT adds 1 to this value, so trs must be the transaction that
    ''' will also perform that insert.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO(ByVal trs As SqlClient.SqlTransaction) As Int32

        Dim sql1 As String

        ' UPDLOCK plus HOLDLOCK keeps update and range locks on the scanned rows until trs ends. A
        ' second transaction running this query therefore waits until the first commits or rolls
        ' back, so two inserts cannot read the same maximum and pick the same next number.
        sql1 = "SELECT ISNULL(MAX(REGISTRO), 0) FROM COLA_ASIENTOS_TESORERIA WITH (UPDLOCK, HOLDLOCK) " & _
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT"

        Using cmd1 As New SqlClient.SqlCommand(sql1, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd1.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)

            ' ISNULL guarantees a non-null scalar, so the Object returned by ExecuteScalar always
            ' converts to Int32; an empty table yields 0.
            Return cmd1.ExecuteScalar
        End Using

    End Function


#End Region

#Region " SELECT REGISTRO "

    ''' <summary>
    ''' Finds the queue registro recorded for a source movement, matched by movement type, local
    ''' number and registro under the current CUIT register. Returns 0 when no row matches or
    ''' REGISTRO is NULL. If several rows match, only the first one read is returned, and with no
    ''' ORDER BY that choice is not defined.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosTesoreriaENUM, ByVal numero_local_movimiento As Byte, ByVal registro_movimiento As Int32) As Int32

        Dim sql1 As String

        ' This opens a separate connection rather than taking a transaction, so the lookup is not
        ' part of any transaction a caller holds. Under SQL Server's default isolation, it can
        ' wait on rows that an open transaction has locked.
        Using cn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            cn2.Open()

            sql1 = "SELECT REGISTRO FROM COLA_ASIENTOS_TESORERIA " & _
                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                       "AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO " & _
                       "AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO " & _
                       "AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO"

            Using cmd1 As New SqlClient.SqlCommand(sql1, cn2)

                cmd1.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd1.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
                cmd1.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
                cmd1.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)

                Using dr1 As SqlClient.SqlDataReader = cmd1.ExecuteReader

                    ' No row found yields 0. Because auto-assigned numbers start at 1 (0 + 1 on an
                    ' empty table), 0 cannot be an auto-assigned registro and can serve as "not
                    ' found".
                    If dr1.Read Then

                        ' A matching row with a NULL REGISTRO is reported as 0, the same as no
                        ' match.
                        If IsDBNull(dr1.Item(0)) = False Then

                            SELECT_REGISTRO = Convert.ToInt32(dr1.Item(0))

                        Else

                            SELECT_REGISTRO = 0

                        End If

                    Else

                        SELECT_REGISTRO = 0

                    End If

                    dr1.Close()

                End Using

            End Using

        End Using

    End Function

#End Region

End Class
