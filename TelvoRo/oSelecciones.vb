''' <summary>
''' Creates, seeds and reads SQL Server lookup tables that map a TINYINT code to a description, one
''' class per table, plus a per-user table of billing restriction flags keyed by REGISTRO_CUIT and
''' user name. In each lookup class, CREATE builds the table and then calls INICIALIZA on the same
''' transaction. INICIALIZA wipes the table and re-inserts a fixed list of enum-to-text rows through
''' INSERT, so the table ends up holding exactly that list. Schema and seeding methods work on a
''' transaction the caller passes in and never commit it, so commit and rollback stay with the
''' caller. Every SELECT method, and the policy DELETE, opens its own connection from
''' CADENA_CONEXION_SQLSERVER(Integer.MinValue) and so runs outside any such transaction.
''' </summary>
Public Class oTIPOS_PRECIO_MATERIA_PRIMA
    ''' <summary>
    ''' CREATE TABLE has no existence check, so this throws if the table is already there. Because
    ''' the DDL and the seed share one transaction, a rollback by the caller undoes both.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' TIPO is TINYINT, so every code stored here must lie in 0 to 255 or the insert raises an
        ' overflow error. DESCRIPCION accepts at most 60 characters.
        Dim sql As String = "CREATE TABLE TIPOS_PRECIO_MATERIA_PRIMA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_PRECIO_MATERIA_PRIMA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding is chained onto creation, so a newly created table is populated before the
        ' caller's transaction can commit.
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' Runs on the caller's connection and transaction. A TIPO already present violates the primary
    ''' key and throws, which is why INICIALIZA deletes before inserting.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposPrecioMateriaPrimaENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_PRECIO_MATERIA_PRIMA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            ' SqlClient infers the parameter type from the enum's underlying integer type, so the
            ' stored key is the member's numeric value, not its name.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Uses a fresh connection rather than a transaction, so it cannot be called in the middle of a
    ''' caller's CREATE or INICIALIZA work on that caller's transaction.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposPrecioMateriaPrimaENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' Concatenating an enum with & in VB uses its numeric value. For a tipo whose value is
            ' 3, the command text ends in WHERE TIPO = 3.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_PRECIO_MATERIA_PRIMA WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not checked, so the code expects the tipo to exist. With
                ' no current row, reading rd(0) throws InvalidOperationException.
                rd.Read()
                ' A NULL DESCRIPCION comes back as an empty string, since DBNull.ToString returns
                ' String.Empty.
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Resets the table to exactly the ten codes inserted below. Any other row, whoever added it,
    ''' is removed.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first makes the method safe to rerun on an existing table without primary key
        ' clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_PRECIO_MATERIA_PRIMA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The members listed here must have distinct numeric values. If two shared one, the second
        ' INSERT would hit the primary key and the whole seed would throw.
        INSERT(trs, TiposPrecioMateriaPrimaENUM.PrecioEnMateriaPrima, "PRECIO EN MATERIA PRIMA")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.PrecioEnProductor, "PRECIO EN PROVEEDOR")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.ProduccionPropia, "PRODUCCION PROPIA")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.FacturaProveedor, "FACTURA DE PROVEEDOR")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.RINDE_SEGUN_VENTA_DE_PRODUCTOS_PROPIOS, "RINDE SEGUN VENTA DE PRODUCTOS PROPIOS")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.NO_APLICA, "NO APLICA")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.INGRESADO_AL_SCR, "INGRESADO AL SCR")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.PRECIO_A_FIJAR, "PRECIO A FIJAR")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.PUESTO_EN_SECADERO, "PUESTO EN SECADERO")
        INSERT(trs, TiposPrecioMateriaPrimaENUM.PRECIO_PORCENTAJE, "PRECIO PORCENTAJE")

    End Sub
End Class

''' <summary>
''' Same create, seed and read pattern as the price type table, here for producer kinds keyed by
''' TiposProductorMateriaPrimaENUM.
''' </summary>
Public Class oTIPOS_PRODUCTOR_MATERIA_PRIMA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String = "CREATE TABLE TIPOS_PRODUCTOR_MATERIA_PRIMA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_PRODUCTOR_MATERIA_PRIMA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposProductorMateriaPrimaENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_PRODUCTOR_MATERIA_PRIMA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposProductorMateriaPrimaENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' As in the other lookups, a tipo with no row leaves the reader without data and the
            ' next read throws.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_PRODUCTOR_MATERIA_PRIMA WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                rd.Read()
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' After this runs the table holds exactly two rows, Proveedor and ProduccionPropia, whatever
    ''' it held before.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_PRODUCTOR_MATERIA_PRIMA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposProductorMateriaPrimaENUM.Proveedor, "PROVEEDOR")
        INSERT(trs, TiposProductorMateriaPrimaENUM.ProduccionPropia, "PRODUCCION PROPIA")

    End Sub
End Class

''' <summary>
''' Same create, seed and read pattern, for harvester kinds keyed by TiposCosechadorENUM.
''' </summary>
Public Class oTIPOS_COSECHADOR
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String = "CREATE TABLE TIPOS_COSECHADOR (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_COSECHADOR PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposCosechadorENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_COSECHADOR (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCosechadorENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' The enum value is inlined as a number, as in the other SELECT_DESCRIPCION methods.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_COSECHADOR WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                rd.Read()
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Leaves exactly the Cuadrillero and PersonalPropio rows.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COSECHADOR", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposCosechadorENUM.Cuadrillero, "CUADRILLERO")
        INSERT(trs, TiposCosechadorENUM.PersonalPropio, "PERSONAL PROPIO")

    End Sub
End Class

''' <summary>
''' Same create, seed and read pattern, for purchase modalities keyed by TiposModalidadCompraENUM.
''' </summary>
Public Class oTIPOS_MODALIDAD_COMPRA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String = "CREATE TABLE TIPOS_MODALIDAD_COMPRA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_MODALIDAD_COMPRA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposModalidadCompraENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_MODALIDAD_COMPRA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposModalidadCompraENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' Only the three codes seeded below can be looked up without an exception.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_MODALIDAD_COMPRA WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                rd.Read()
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_MODALIDAD_COMPRA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' SinEstablecer is seeded like the other members, so looking it up returns its text
        ' instead of failing.
        INSERT(trs, TiposModalidadCompraENUM.PuestaEnSecadero, "PUESTA EN SECADERO")
        INSERT(trs, TiposModalidadCompraENUM.PuestaEnPlanta, "PUESTA EN PLANTA")
        INSERT(trs, TiposModalidadCompraENUM.SinEstablecer, "SIN ESTABLECER")

    End Sub
End Class

''' <summary>
''' Same create, seed and read pattern, for payment order issue forms keyed by
''' TiposFormaEmisionOrdenPagoENUM.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_ORDEN_PAGO
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' CLUSTERED is stated explicitly here. SQL Server already makes a primary key clustered on
        ' a new table with no other clustered index, so the layout matches the tables above.
        Dim sql As String = "CREATE TABLE TIPOS_FORMA_EMISION_ORDEN_PAGO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_FORMA_EMISION_ORDEN_PAGO PRIMARY KEY CLUSTERED (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposFormaEmisionOrdenPagoENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_ORDEN_PAGO (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposFormaEmisionOrdenPagoENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' The enum is inlined as a number, as in the other lookups.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMA_EMISION_ORDEN_PAGO WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                rd.Read()
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_ORDEN_PAGO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Leaves exactly the PagoProveedores and PagoTiquesCuadrilleros rows.
        INSERT(trs, TiposFormaEmisionOrdenPagoENUM.PagoProveedores, "PAGO A PROVEEDORES")
        INSERT(trs, TiposFormaEmisionOrdenPagoENUM.PagoTiquesCuadrilleros, "PAGO DE CUADRILLERO")

    End Sub
End Class

''' <summary>
''' Same create, seed and read pattern, for purchase invoice issue forms keyed by
''' TiposFormaEmisionFacturaCompraENUM.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_FACTURA_COMPRA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String = "CREATE TABLE TIPOS_FORMA_EMISION_FACTURA_COMPRA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_FORMA_EMISION_FACTURA_COMPRA PRIMARY KEY CLUSTERED (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposFormaEmisionFacturaCompraENUM, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_FACTURA_COMPRA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposFormaEmisionFacturaCompraENUM) As String
        Using cnSELECT As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSELECT.Open()
            ' Throws on the next read if the code is neither of the two seeded below.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMA_EMISION_FACTURA_COMPRA WHERE TIPO = " & tipo, cnSELECT)
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                rd.Read()
                SELECT_DESCRIPCION = rd(0).ToString
                rd.Close()
            End Using
        End Using
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_FACTURA_COMPRA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Leaves exactly the FacturaProveedor and LiquidacionCompra rows.
        INSERT(trs, TiposFormaEmisionFacturaCompraENUM.FacturaProveedor, "FACTURA")
        INSERT(trs, TiposFormaEmisionFacturaCompraENUM.LiquidacionCompra, "LIQUIDACION")

    End Sub
End Class

''' <summary>
''' Stores one row per REGISTRO_CUIT and user name pair: six BIT flags that restrict billing
''' actions, plus audit columns. Readers treat a missing row as all restrictions off.
''' </summary>
Public Class oTABLA_POLITICAS_USUARIOS
    ''' <summary>
    ''' Creates the table only. Unlike the lookup tables, nothing is seeded, so every user starts
    ''' without a row.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' SQL Server makes primary key columns NOT NULL implicitly, so NOMBRE_USUARIO cannot be
        ' NULL even without the keyword. The flag columns and F_MODI do allow NULL.
        Dim sql As String = "CREATE TABLE TABLA_POLITICAS_USUARIOS (REGISTRO_CUIT INTEGER NOT NULL, NOMBRE_USUARIO NVARCHAR(20), FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS BIT, FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES BIT, FACTURACION_IMPEDIR_MODIFICAR_PRECIO BIT, FACTURACION_IMPEDIR_ANULAR_COMPROBANTES BIT, FACTURACION_IMPEDIR_RECTIFICAR_PAGO BIT, FACTURACION_OCULTAR_COLUMNAS_AUDITORIA BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT TABLA_TABLA_POLITICAS_USUARIOS PRIMARY KEY (REGISTRO_CUIT, NOMBRE_USUARIO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Adds a row for the REGISTRO_CUIT value in scope. A second insert for the same user name
    ''' raises a primary key violation, so existing users must go through UPDATE.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal nombre_usuario As String, ByVal ocultar_registros_de_otros_usuarios As Boolean, ByVal impedir_alta_facturas_manuales As Boolean, ByVal impedir_modificar_precio As Boolean, ByVal impedir_anular_comprobantes As Boolean, ByVal impedir_rectificar_pago As Boolean, ByVal ocultar_columnas_auditoria As Boolean)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_POLITICAS_USUARIOS (REGISTRO_CUIT, NOMBRE_USUARIO, FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS, FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES, FACTURACION_IMPEDIR_MODIFICAR_PRECIO, FACTURACION_IMPEDIR_ANULAR_COMPROBANTES, FACTURACION_IMPEDIR_RECTIFICAR_PAGO, FACTURACION_OCULTAR_COLUMNAS_AUDITORIA, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NOMBRE_USUARIO, @FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS, @FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES, @FACTURACION_IMPEDIR_MODIFICAR_PRECIO, @FACTURACION_IMPEDIR_ANULAR_COMPROBANTES, @FACTURACION_IMPEDIR_RECTIFICAR_PAGO, @FACTURACION_OCULTAR_COLUMNAS_AUDITORIA, @F_ALTA, @USUARIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' The name is passed as given, without the String.Empty substitution used by the other
            ' methods here. Names longer than 20 characters are rejected by the column.
            cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", nombre_usuario)
            cmd.Parameters.AddWithValue("@FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS", ocultar_registros_de_otros_usuarios)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES", impedir_alta_facturas_manuales)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_MODIFICAR_PRECIO", impedir_modificar_precio)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_ANULAR_COMPROBANTES", impedir_anular_comprobantes)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_RECTIFICAR_PAGO", impedir_rectificar_pago)
            cmd.Parameters.AddWithValue("@FACTURACION_OCULTAR_COLUMNAS_AUDITORIA", ocultar_columnas_auditoria)
            ' F_ALTA takes the local clock of the machine running this code. F_MODI stays NULL
            ' until the first UPDATE.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            ' Records the USUARIO value in scope at call time.
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Uses its own connection with no transaction, so the delete commits at once even if the
    ''' caller holds a transaction. A user with no row is affected by nothing and no error is
    ''' raised.
    ''' </summary>
    Public Shared Sub DELETE(ByVal nombre_usuario As String)
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                ' A Nothing name becomes an empty string, so it matches only a row stored with an
                ' empty name.
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Overwrites all six flags at once, so callers must pass every flag, not only the one that
    ''' changed. If no row matches, zero rows are affected and no error is raised, so the row must
    ''' first come from INSERT.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal nombre_usuario As String, ByVal ocultar_registros_de_otros_usuarios As Boolean, ByVal impedir_alta_facturas_manuales As Boolean, ByVal impedir_modificar_precio As Boolean, ByVal impedir_anular_comprobantes As Boolean, ByVal impedir_rectificar_pago As Boolean, ByVal ocultar_columnas_auditoria As Boolean)
        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_POLITICAS_USUARIOS SET FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS = @FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS, FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES = @FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES, FACTURACION_IMPEDIR_MODIFICAR_PRECIO = @FACTURACION_IMPEDIR_MODIFICAR_PRECIO, FACTURACION_IMPEDIR_ANULAR_COMPROBANTES = @FACTURACION_IMPEDIR_ANULAR_COMPROBANTES, FACTURACION_IMPEDIR_RECTIFICAR_PAGO = @FACTURACION_IMPEDIR_RECTIFICAR_PAGO, FACTURACION_OCULTAR_COLUMNAS_AUDITORIA = @FACTURACION_OCULTAR_COLUMNAS_AUDITORIA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
            cmd.Parameters.AddWithValue("@FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS", ocultar_registros_de_otros_usuarios)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES", impedir_alta_facturas_manuales)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_MODIFICAR_PRECIO", impedir_modificar_precio)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_ANULAR_COMPROBANTES", impedir_anular_comprobantes)
            cmd.Parameters.AddWithValue("@FACTURACION_IMPEDIR_RECTIFICAR_PAGO", impedir_rectificar_pago)
            cmd.Parameters.AddWithValue("@FACTURACION_OCULTAR_COLUMNAS_AUDITORIA", ocultar_columnas_auditoria)
            ' Only F_MODI and USUARIO are refreshed here. F_ALTA keeps the insert time.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Returns False when the user has no row, so an absent policy means this restriction is off.
    ''' </summary>
    Public Shared Function SELECT_FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS(ByVal nombre_usuario As String) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                If rd.Read() Then
                    ' CBool on a NULL column value throws. INSERT and UPDATE always write all six
                    ' flags, so a NULL appears only if a row was written some other way.
                    SELECT_FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS = CBool(rd(0))
                Else
                    SELECT_FACTURACION_OCULTAR_REGISTROS_DE_OTROS_USUARIOS = False
                End If
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Same pattern for the manual-invoice flag. Whether a name differing only in letter case
    ''' matches depends on the database collation.
    ''' </summary>
    Public Shared Function SELECT_FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES(ByVal nombre_usuario As String) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                If rd.Read() Then
                    SELECT_FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES = CBool(rd(0))
                Else
                    SELECT_FACTURACION_IMPEDIR_ALTA_FACTURAS_MANUALES = False
                End If
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Each of these readers opens a fresh connection per call, so checking several flags means one
    ''' connection open and one query per flag.
    ''' </summary>
    Public Shared Function SELECT_FACTURACION_IMPEDIR_MODIFICAR_PRECIO(ByVal nombre_usuario As String) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FACTURACION_IMPEDIR_MODIFICAR_PRECIO FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                If rd.Read() Then
                    SELECT_FACTURACION_IMPEDIR_MODIFICAR_PRECIO = CBool(rd(0))
                Else
                    SELECT_FACTURACION_IMPEDIR_MODIFICAR_PRECIO = False
                End If
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' If nombre_usuario is Nothing, the lookup searches for an empty name and returns False unless
    ''' such a row exists.
    ''' </summary>
    Public Shared Function SELECT_FACTURACION_IMPEDIR_ANULAR_COMPROBANTES(ByVal nombre_usuario As String) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FACTURACION_IMPEDIR_ANULAR_COMPROBANTES FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                If rd.Read() Then
                    SELECT_FACTURACION_IMPEDIR_ANULAR_COMPROBANTES = CBool(rd(0))
                Else
                    SELECT_FACTURACION_IMPEDIR_ANULAR_COMPROBANTES = False
                End If
                rd.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the flag only for the REGISTRO_CUIT in scope. The same user name under another
    ''' REGISTRO_CUIT has its own row and value.
    ''' </summary>
    Public Shared Function SELECT_FACTURACION_IMPEDIR_RECTIFICAR_PAGO(ByVal nombre_usuario As String) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FACTURACION_IMPEDIR_RECTIFICAR_PAGO FROM TABLA_POLITICAS_USUARIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE_USUARIO", If(nombre_usuario, String.Empty))
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                If rd.Read() Then
                    SELECT_FACTURACION_IMPEDIR_RECTIFICAR_PAGO = CBool(rd(0))
                Else
                    SELECT_FACTURACION_IMPEDIR_RECTIFICAR_PAGO = False
                End If
                rd.Close()
            End Using
        End Using
    End Function
End Class
