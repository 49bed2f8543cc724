''' <summary>
''' Reads and writes the SEGURIDAD_MODULOS catalogue of screens. Each screen is identified by
''' SISTEMA, MENU and MODULO and carries five flags: enter, add, modify, delete and print, and a
''' show-menu flag that only UPDATE_MOSTRAR_MENU sets. Every
''' writer takes the caller's transaction and only uses its connection, leaving commit and rollback
''' to the caller. The readers open their own short-lived connection each call.
''' </summary>
Public Class oSEGURIDAD_MODULOS
    ''' <summary>
    ''' Builds the SEGURIDAD_MODULOS table and fills it with the default catalogue in one pass, all
    ''' inside the caller's transaction. Running it against a database that already has the table
    ''' fails at the CREATE TABLE step, before any rows are written.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String
        ' The composite primary key on (SISTEMA, MENU, MODULO) is what makes each screen unique.
        ' Every WHERE clause in this class filters on exactly these three columns, so each one
        ' matches at most one row. MOSTRAR_MENU has no default, so it is NULL in every row that
        ' INSERT adds.
        sSQL = "CREATE TABLE SEGURIDAD_MODULOS (SISTEMA NVARCHAR(50), MENU NVARCHAR(50), MODULO NVARCHAR(100), INGRESO BIT, AGREGAR BIT, MODIFICAR BIT, BORRAR BIT, IMPRIMIR BIT, MOSTRAR_MENU BIT, CONSTRAINT PK_SEGURIDAD_MODULOS PRIMARY KEY (SISTEMA, MENU, MODULO))"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding runs right after creation. INICIALIZA first empties the table, which here finds
        ' nothing to delete because the table is brand new, and then adds the fixed list of
        ' screens.
        INICIALIZA(trs)
    End Sub

    ''' <summary>
    ''' Adds one screen with its five flags and gives the SUPERVISORES profile the same five flags
    ''' for it. Both statements run on the caller's transaction, so a rollback removes both rows
    ''' together.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal sistema As String, ByVal menu As String, ByVal modulo As String, ByVal ingreso As Boolean, ByVal agregar As Boolean, ByVal modificar As Boolean, ByVal borrar As Boolean, ByVal imprimir As Boolean)
        ' MOSTRAR_MENU is not in the column list, so a new row starts with it NULL. Repeating an
        ' existing SISTEMA/MENU/MODULO triple breaks the primary key. The statement then throws,
        ' and the permission insert below never runs.
        Using cmd As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_MODULOS (SISTEMA, MENU, MODULO, INGRESO, AGREGAR, MODIFICAR, BORRAR, IMPRIMIR) VALUES (@SISTEMA, @MENU, @MODULO, @INGRESO, @AGREGAR, @MODIFICAR, @BORRAR, @IMPRIMIR)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@SISTEMA", sistema)
            cmd.Parameters.AddWithValue("@MENU", menu)
            cmd.Parameters.AddWithValue("@MODULO", modulo)
            cmd.Parameters.AddWithValue("@INGRESO", ingreso)
            cmd.Parameters.AddWithValue("@AGREGAR", agregar)
            cmd.Parameters.AddWithValue("@MODIFICAR", modificar)
            cmd.Parameters.AddWithValue("@BORRAR", borrar)
            cmd.Parameters.AddWithValue("@IMPRIMIR", imprimir)
            cmd.ExecuteNonQuery()
        End Using
        ' The SUPERVISORES permission row is written second and takes the exact flags passed in. A
        ' newly added screen is therefore open to that profile to the same degree the catalogue
        ' allows. If this call throws, the module row is still pending in the same transaction, so
        ' the caller's rollback undoes it too.
        oSEGURIDAD_PERMISOS.INSERT(trs, "SUPERVISORES", sistema, menu, modulo, ingreso, agregar, modificar, borrar, imprimir)
    End Sub

    ''' <summary>
    ''' Rewrites the five flags of one screen, then passes the same values to the SUPERVISORES
    ''' permission row. The key columns and MOSTRAR_MENU are left as they are.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal sistema As String, ByVal menu As String, ByVal modulo As String, ByVal ingreso As Boolean, ByVal agregar As Boolean, ByVal modificar As Boolean, ByVal borrar As Boolean, ByVal imprimir As Boolean)
        Using cmd As New SqlClient.SqlCommand("UPDATE SEGURIDAD_MODULOS SET INGRESO = @INGRESO, AGREGAR = @AGREGAR, MODIFICAR = @MODIFICAR, BORRAR = @BORRAR, IMPRIMIR = @IMPRIMIR WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@SISTEMA", sistema)
            cmd.Parameters.AddWithValue("@MENU", menu)
            cmd.Parameters.AddWithValue("@MODULO", modulo)
            cmd.Parameters.AddWithValue("@INGRESO", ingreso)
            cmd.Parameters.AddWithValue("@AGREGAR", agregar)
            cmd.Parameters.AddWithValue("@MODIFICAR", modificar)
            cmd.Parameters.AddWithValue("@BORRAR", borrar)
            cmd.Parameters.AddWithValue("@IMPRIMIR", imprimir)
            ' A triple that matches no row changes nothing and raises no error. Control still goes
            ' on to the permission update below with the same arguments.
            cmd.ExecuteNonQuery()
        End Using
        oSEGURIDAD_PERMISOS.UPDATE(trs, "SUPERVISORES", sistema, menu, modulo, ingreso, agregar, modificar, borrar, imprimir)
    End Sub

    ''' <summary>
    ''' Reports whether the triple is in the catalogue. Because the key is the primary key, the
    ''' count can only be 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)

                ' COUNT(*) always returns one integer row, even when nothing matches. CInt
                ' therefore never sees Nothing here, and a missing screen gives False.
                Return CInt(cmd.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The only writer of MOSTRAR_MENU. Unlike INSERT, UPDATE and UPDATE_MODULO, it changes only
    ''' SEGURIDAD_MODULOS and never calls oSEGURIDAD_PERMISOS. If no row matches, zero rows change
    ''' and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_MOSTRAR_MENU(ByVal trs As SqlClient.SqlTransaction, ByVal sistema As String, ByVal menu As String, ByVal modulo As String, ByVal mostrar_menu As Boolean)
        Using cmd As New SqlClient.SqlCommand("UPDATE SEGURIDAD_MODULOS SET MOSTRAR_MENU = @MOSTRAR_MENU WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@SISTEMA", sistema)
            cmd.Parameters.AddWithValue("@MENU", menu)
            cmd.Parameters.AddWithValue("@MODULO", modulo)
            cmd.Parameters.AddWithValue("@MOSTRAR_MENU", mostrar_menu)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the stored INGRESO flag for one screen. The four readers below use the same query
    ''' shape and differ only in the column they select.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_MODULOS_INGRESO(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT INGRESO FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)

                ' When no row matches, ExecuteScalar returns Nothing, and CBool turns that into
                ' False. A NULL stored in the column would instead come back as DBNull, which
                ' CBool cannot convert, so the call would throw. Rows added through INSERT always
                ' receive a Boolean for this column.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the AGREGAR flag. For example, PARAMETROS is seeded with True, False, True, False,
    ''' False, so this returns False for it, while ingreso and modificar return True.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_MODULOS_AGREGAR(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT AGREGAR FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)
                ' A missing screen reads as False, the same as an explicit denial. Callers cannot
                ' tell the two cases apart without calling EXISTE.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the MODIFICAR flag. Several cash-closing screens are seeded with it False while add
    ''' stays True, so the flags are independent of one another.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_MODULOS_MODIFICAR(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MODIFICAR FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)
                ' Same result rules as the other readers: no row gives False, and a NULL column
                ' throws.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the BORRAR flag. Among the seeded rows, for example, COTIZACION DE MONEDAS allows
    ''' modify but not delete.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_MODULOS_BORRAR(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT BORRAR FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)
                ' Same result rules as the other readers: no row gives False, and a NULL column
                ' throws.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the IMPRIMIR flag. Every seeded screen under the LISTADOS menu has this flag True,
    ''' and most seeded ARCHIVOS screens have it False.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_MODULOS_IMPRIMIR(ByVal sistema As String, ByVal menu As String, ByVal modulo As String) As Boolean
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPRIMIR FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", cn)
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                cmd.Parameters.AddWithValue("@MENU", menu)
                cmd.Parameters.AddWithValue("@MODULO", modulo)
                ' Same result rules as the other readers: no row gives False, and a NULL column
                ' throws.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes one screen from the catalogue and removes its permission rows in SEGURIDAD_PERMISOS.
    ''' Both deletes run on the caller's transaction, so the two tables either both lose the screen
    ''' or, after a rollback, both keep it.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal sistema As String, ByVal menu As String, ByVal modulo As String)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            ' Only DELETE replaces Nothing with an empty string, so a Nothing argument is compared
            ' as an empty value instead of being passed as a null parameter. The other writers
            ' pass their arguments through unchanged.
            cmd.Parameters.AddWithValue("@SISTEMA", If(sistema, String.Empty))
            cmd.Parameters.AddWithValue("@MENU", If(menu, String.Empty))
            cmd.Parameters.AddWithValue("@MODULO", If(modulo, String.Empty))
            cmd.ExecuteNonQuery()
        End Using
        ' This second delete goes straight to SEGURIDAD_PERMISOS and filters only by the screen
        ' triple. It removes the rows of every profile, not only SUPERVISORES, which is the one
        ' profile that INSERT and UPDATE write through oSEGURIDAD_PERMISOS.
        Using cmd As New SqlClient.SqlCommand("DELETE SEGURIDAD_PERMISOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@SISTEMA", If(sistema, String.Empty))
            cmd.Parameters.AddWithValue("@MENU", If(menu, String.Empty))
            cmd.Parameters.AddWithValue("@MODULO", If(modulo, String.Empty))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Resets the catalogue to the fixed default list. Each line goes through INSERT, so each
    ''' screen also gets its SUPERVISORES permission row with identical flags. Any failing insert
    ''' throws, the rest of the list is skipped, and the caller decides whether to roll back.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Only SEGURIDAD_MODULOS is emptied here. SEGURIDAD_PERMISOS is not cleared, so each
        ' INSERT below writes the SUPERVISORES permission row again through
        ' oSEGURIDAD_PERMISOS.INSERT, whatever rows that table already holds.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_MODULOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The flag arguments are ingreso, agregar, modificar, borrar and imprimir, in that order.
        ' Most ARCHIVOS screens allow the first four and deny printing.
        INSERT(trs, "GESTION", "ARCHIVOS", "CONCEPTOS DE GASTO", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "PROVEEDORES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "BASE DE DATOS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CUITS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CUENTAS DE TESORERIA", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CUENTAS CONTABLES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "IMPUTACIONES CONTABLES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CLIENTES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CAJAS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "ITEMS DE VENTA", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "FAMILIAS DE ITEMS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "DEPARTAMENTOS DE ITEMS", True, True, True, True, False)
        ' ACTIVIDADES is the one seeded ARCHIVOS screen that also allows printing, with all five
        ' flags True.
        INSERT(trs, "GESTION", "ARCHIVOS", "ACTIVIDADES", True, True, True, True, True)
        INSERT(trs, "GESTION", "ARCHIVOS", "LISTAS DE FACTURACION", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "LISTAS DE PRECIOS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "MEDIOS DE PAGO", True, True, True, True, False)
        ' PARAMETROS allows only enter and modify. It stores INGRESO=1, AGREGAR=0, MODIFICAR=1,
        ' BORRAR=0, IMPRIMIR=0, and SUPERVISORES receives the same values.
        INSERT(trs, "GESTION", "ARCHIVOS", "PARAMETROS", True, False, True, False, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "PERFILES DE VENTAS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "REGIMENES DE PERCEPCION DE IVA", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "REGIMENES DE RETENCION DE IVA", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "TRANSPORTISTAS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "VENDEDORES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "PERCEPCIONES Y OTROS TRIBUTOS DE VENTA", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "ALMACENES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CUENTAS DE COSTO", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CENTROS DE COSTO", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "ITEMS DE STOCK", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "PERCEPCIONES MISIONES", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "TABLA DE ESTADOS DE COMPROBANTE DE VENTA", True, True, True, True, False)
        ' COTIZACION DE MONEDAS allows enter, add and modify, but not delete or print.
        INSERT(trs, "GESTION", "ARCHIVOS", "COTIZACION DE MONEDAS", True, True, True, False, False)
        ' Screens that only allow entry use True followed by four False values.
        INSERT(trs, "GESTION", "ARCHIVOS", "ESTABLECER FECHA CONTABLE", True, False, False, False, False)

        INSERT(trs, "GESTION", "AYUDA", "DESCARGAR ACTUALIZACION", True, False, False, False, False)

        INSERT(trs, "GESTION", "HERRAMIENTAS", "CONSULTAS AL WEB SERVICE", True, False, False, False, False)
        INSERT(trs, "GESTION", "HERRAMIENTAS", "RECUPERACION DE CAE", True, False, False, False, False)
        INSERT(trs, "GESTION", "HERRAMIENTAS", "VENTAS CANCELADAS", True, False, False, False, False)

        ' LISTADOS screens follow an enter-plus-print pattern: True, False, False, False, True.
        INSERT(trs, "GESTION", "LISTADOS", "DDJJ - CITI VENTAS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "DDJJ - CITI COMPRAS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "DDJJ - INGRESOS BRUTOS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "DDJJ - IVA F731", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "DDJJ - AGENTES INGRESOS BRUTOS MISIONES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "HERRAMIENTA DE NUMERACION DE HOJAS", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE CUENTAS DE TESORERIA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE CHEQUES DE TERCEROS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE CHEQUES PROPIOS", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "MAYORES DE TESORERIA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "DIARIO DE TESORERIA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE VENCIMIENTOS DE PROVEEDORES", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE VALES DE COMPRA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE PROVEEDORES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE CONCEPTOS DE GASTO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "FACTURAS DE COMPRA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "FACTURAS DE COMPRA POR CONCEPTO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LIBRO IVA COMPRAS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE ORDENES DE PAGO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE CUENTA DE PROVEEDORES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE DEUDA DE PROVEEDORES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "REMITOS DE COMPRA SIN FACTURA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "REGISTRACION ELECTRONICA DE COMPRAS RG 1361", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE CLIENTES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE ITEMS DE VENTA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE FAMILIA DE ITEMS", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "ALMACENAMIENTO DE DUPLICADOS ELECTRONICOS Y REGISTRACION DE VENTAS RG 1361", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE FACTURAS DE VENTA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE FACTURAS POR ITEMS DE VENTA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LIBRO DE VENTAS (SOLO MONOTRIBUTO)", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LIBRO IVA VENTAS", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE RECIBOS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE CUENTA DE CLIENTES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE DEUDA DE CLIENTES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE RECIBOS X", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "CONTROL DE RECIBOS X POR FACTURA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "REMITOS DE VENTA SIN FACTURA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "FACTURAS DE VENTA SIN REMITIR", True, False, False, False, True)

        ' REMITOS DE VENTA appears here under LISTADOS and again under MOVIMIENTOS. The MENU value
        ' differs, so the two rows have different keys and both inserts succeed.
        INSERT(trs, "GESTION", "LISTADOS", "REMITOS DE VENTA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "CONCEPTOS VENDIDOS POR CLIENTE", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "CONCEPTOS COMPRADOS POR PROVEEDOR", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE PEDIDOS SIN IMPUTACION", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "GENERAR ARCHIVOS ITEGRA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE REMITOS POR ITEMS DE VENTA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE SALDOS DE PROVEEDORES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE SALDOS DE CLIENTES", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE STOCK MAYORIZADO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE STOCK ACTUALIZADO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE MOVIMIENTOS DE STOCK POR ITEMS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE REMITOS INTERNOS POR ITEMS A VALORES DE COMPRA", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE PEDIDOS POR APP POR ITEM DE VENTA", True, False, False, False, True)

        INSERT(trs, "GESTION", "MOVIMIENTOS", "ASIENTOS DE STOCK", True, True, True, True, False)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "FACTURAS DE VENTA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "PRESUPUESTOS DE VENTA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "RECIBOS X", True, True, True, True, True)
        ' This is the MOVIMIENTOS entry of REMITOS DE VENTA, with all five flags True. It is a
        ' separate row from the LISTADOS entry of the same name.
        INSERT(trs, "GESTION", "MOVIMIENTOS", "REMITOS DE VENTA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "FACTURACION POR LISTA", True, True, True, True, True)
        ' CONCILIACION BANCARIA allows enter, modify and print, but not add or delete.
        INSERT(trs, "GESTION", "MOVIMIENTOS", "CONCILIACION BANCARIA", True, False, True, False, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "RECEPCION DE COMPRA", True, True, True, True, False)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "TURNOS DE CAJA", True, True, True, True, False)
        ' The administrators' cash closing may add, delete and print, but not modify.
        INSERT(trs, "GESTION", "MOVIMIENTOS", "CIERRE DE CAJA (ADMINISTRADORES)", True, True, False, True, True)
        ' The cashiers' cash closing gets only enter, add and print. Compared with the
        ' administrators' variant above, delete is removed.
        INSERT(trs, "GESTION", "MOVIMIENTOS", "CIERRE DE CAJA (CAJEROS)", True, True, False, False, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "PEDIDOS DE VENTA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "INFORME DE PRODUCCION", True, True, True, True, False)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "ORDENES DE PRODUCCION", True, True, True, True, False)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "VALES DE COMPRA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "GENERAR CONTRAVALE", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "TIQUES CONSUMIDOR FINAL", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "COMPROBANTES DE COMPRA", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "ORDENES DE PAGO", True, True, True, True, True)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "ASIENTOS DE TESORERIA", True, True, True, True, False)
        INSERT(trs, "GESTION", "MOVIMIENTOS", "PLANILLA DE CAJA", True, True, True, True, True)

        INSERT(trs, "GESTION", "SEGURIDAD", "ADMINISTRACION", True, True, True, True, False)

        INSERT(trs, "GESTION", "ARCHIVOS", "CUADRILLEROS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "CHACRAS", True, True, True, True, False)
        INSERT(trs, "GESTION", "ARCHIVOS", "BASCULAS", True, True, True, True, False)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE MATERIA PRIMA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE MATERIA PRIMA POR PRODUCTOR", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE PROVEEDORES POR MATERIA PRIMA", True, False, False, False, True)
        ' This name lacks the word DE that appears in the entry written a few lines below. The two
        ' MODULO values therefore differ, and both rows are kept as separate screens.
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES BASCULA PARA LIQUIDAR COMPRAS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES POR LIQUIDACION POR CUADRILLERO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE CUENTA DE PRODUCTOR", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE DEUDA DE PRODUCTOR", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE CUENTA DE CUADRILLERO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "RESUMEN DE DEUDA DE CUADRILLERO", True, False, False, False, True)

        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES DE BASCULA POR CUADRILLERO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES DE BASCULA PARA LIQUIDAR COMPRAS", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES DE BASCULA - POR LIQUIDACION DE COMPRA - POR CUADRILLERO", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES DE BASCULA AGRUPADOS", True, False, False, False, True)

        ' The same MODULO name is seeded again under SISTEMA BASCULA further down. The differing
        ' SISTEMA keeps the two keys distinct.
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE TIQUES DE BASCULA POR MATERIA PRIMA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "LISTADO DE PRODUCTORES POR MATERIA PRIMA", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "PRECIOS POR LISTA DE ITEM", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "INGRESOS BRUTOS CONVENIO MULTILATERAL", True, False, False, False, True)
        INSERT(trs, "GESTION", "LISTADOS", "PEDIDOS DESDE APP", True, False, False, False, True)

        ' The BASCULA system gets its own rows. Its seeded screens, including its only LISTADOS
        ' entry, all have five True flags, unlike the enter-plus-print pattern of the GESTION
        ' listings.
        INSERT(trs, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA", True, True, True, True, True)
        INSERT(trs, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA", True, True, True, True, True)
        INSERT(trs, "BASCULA", "LISTADOS", "LISTADO DE TIQUES DE BASCULA POR MATERIA PRIMA", True, True, True, True, True)

        ' Entries are not grouped strictly by menu. Order only affects insertion sequence, because
        ' lookups always go by the full key.
        INSERT(trs, "GESTION", "HERRAMIENTAS", "REIMPUTACION GLOBAL DE CONCEPTO DE GASTOS", True, False, False, False, False)
        ' COLA DE FACTURAS is the last seeded row. It allows the four editing flags and denies
        ' printing.
        INSERT(trs, "GESTION", "HERRAMIENTAS", "COLA DE FACTURAS", True, True, True, True, False)

    End Sub

    ''' <summary>
    ''' Renames a screen in place and then renames it in the permission table through
    ''' oSEGURIDAD_PERMISOS.UPDATE_MODULO, so both tables keep referring to the same name. SISTEMA
    ''' and MENU cannot be changed by this method.
    ''' </summary>
    Public Shared Sub UPDATE_MODULO(ByVal trs As SqlClient.SqlTransaction, ByVal sistema As String, ByVal menu As String, ByVal modulo As String, ByVal nuevo_modulo As String)
        ' If nuevo_modulo already exists under the same SISTEMA and MENU, the primary key is
        ' violated and the statement throws before the permission rename runs. If the old name is
        ' not found, zero rows change and no error is raised.
        Using cmd As New SqlClient.SqlCommand("UPDATE SEGURIDAD_MODULOS SET MODULO = @NUEVO_MODULO WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@SISTEMA", sistema)
            cmd.Parameters.AddWithValue("@MENU", menu)
            cmd.Parameters.AddWithValue("@MODULO", modulo)
            cmd.Parameters.AddWithValue("@NUEVO_MODULO", nuevo_modulo)
            cmd.ExecuteNonQuery()
        End Using
        ' The permission rename runs after the catalogue rename on the same transaction. A failure
        ' here leaves both renames pending for the caller to roll back together.
        oSEGURIDAD_PERMISOS.UPDATE_MODULO(trs, sistema, menu, modulo, nuevo_modulo)
    End Sub

End Class
