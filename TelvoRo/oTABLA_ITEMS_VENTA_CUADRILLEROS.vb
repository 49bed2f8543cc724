' Keeps one cost row per CODIGO, NUMERO_PROVEEDOR and NUMERO_CUADRILLERO under the current
' mDB.REGISTRO_CUIT, with an optional cost date and expiry date. CREATE, INSERT, UPDATE, DELETE
' and UPDATE_CODIGO_ITEM run on the caller's SqlTransaction and leave commit or rollback to the
' caller. The lookup functions open their own connection from mDB.CADENA_CONEXION_SQLSERVER, so
' they read outside that transaction. A missing date is Date.MinValue in .NET and NULL in the
' table. The single-value lookups return Decimal.MinValue or Date.MinValue when no row matches or
' the column is NULL. Every method except CREATE filters on mDB.REGISTRO_CUIT.
Imports System.Data.SqlClient

Public Class oTABLA_ITEMS_VENTA_CUADRILLEROS

    ''' <summary>
    ''' A shared SELECT text that adds the cuadrillero name, the proveedor name and the item's
    ''' description and unit of measure to each cost row. Because all joins are INNER, a cost row
    ''' whose cuadrillero, proveedor or item code has no match under the same REGISTRO_CUIT is left
    ''' out. The text has no WHERE or ORDER BY of its own. TABLA_ITEMS_VENTA.UNIDAD_MEDIDA appears
    ''' twice, once under its own name and once as UNIDAD_MEDIDA_TABLA_ITEMS_VENTA.
    ''' </summary>
    Public Shared SQL As String = "SELECT TABLA_ITEMS_VENTA_CUADRILLEROS.*, " +
                                  "TABLA_ITEMS_VENTA.UNIDAD_MEDIDA, " +
                                  "TABLA_PROVEEDORES.NOMBRE AS NOMBRE_PROVEEDOR, " +
                                  "TABLA_CUADRILLEROS.NOMBRE AS NOMBRE_CUADRILLERO, " +
                                  "TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_ITEM_VENTA, " +
                                  "TABLA_ITEMS_VENTA.UNIDAD_MEDIDA AS UNIDAD_MEDIDA_TABLA_ITEMS_VENTA " +
                                  "FROM TABLA_ITEMS_VENTA_CUADRILLEROS " +
                                  "INNER JOIN TABLA_CUADRILLEROS ON " +
                                  "TABLA_CUADRILLEROS.REGISTRO_CUIT = TABLA_ITEMS_VENTA_CUADRILLEROS.REGISTRO_CUIT " +
                                  "AND TABLA_CUADRILLEROS.NUMERO = TABLA_ITEMS_VENTA_CUADRILLEROS.NUMERO_CUADRILLERO " +
                                  "INNER JOIN TABLA_PROVEEDORES ON " +
                                  "TABLA_PROVEEDORES.REGISTRO_CUIT = TABLA_ITEMS_VENTA_CUADRILLEROS.REGISTRO_CUIT " +
                                  "AND TABLA_PROVEEDORES.NUMERO = TABLA_ITEMS_VENTA_CUADRILLEROS.NUMERO_PROVEEDOR " +
                                  "INNER JOIN TABLA_ITEMS_VENTA ON " +
                                  "TABLA_ITEMS_VENTA.REGISTRO_CUIT = TABLA_ITEMS_VENTA_CUADRILLEROS.REGISTRO_CUIT " +
                                  "AND TABLA_ITEMS_VENTA.CODIGO = TABLA_ITEMS_VENTA_CUADRILLEROS.CODIGO"

    ''' <summary>
    ''' The four-column primary key allows exactly one cost per item, proveedor and cuadrillero
    ''' within a REGISTRO_CUIT. For example, item A with proveedor 3 can hold separate costs for
    ''' cuadrilleros 1 and 2, but not two costs for cuadrillero 1. COSTO is NOT NULL, while both
    ''' dates may be NULL.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim SQL As String = "CREATE TABLE TABLA_ITEMS_VENTA_CUADRILLEROS (REGISTRO_CUIT INTEGER NOT NULL, " +
                            "CODIGO NVARCHAR(12) NOT NULL, " +
                            "NUMERO_PROVEEDOR INT NOT NULL, " +
                            "NUMERO_CUADRILLERO INT NOT NULL, " +
                            "COSTO MONEY NOT NULL, " +
                            "FECHA_COSTO DATE, " +
                            "FECHA_VENCE_COSTO DATE, " +
                            "F_ALTA DATETIME, " +
                            "F_MODI DATETIME, " +
                            "USUARIO NVARCHAR(30), " +
                            "CONSTRAINT PK_TABLA_ITEMS_VENTA_CUADRILLEROS PRIMARY KEY " +
                            "(REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR, NUMERO_CUADRILLERO))"
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds one cost row. The codigo_materia_prima argument is written to CODIGO. F_ALTA and
    ''' USUARIO are stamped from the clock and from mDB, and F_MODI stays NULL until UPDATE runs. A
    ''' key that already exists makes ExecuteNonQuery throw.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                               ByVal codigo_materia_prima As String, _
                               ByVal numero_proveedor As Integer, _
                               ByVal numero_cuadrillero As Integer, _
                               ByVal costo As Decimal, _
                               ByVal fecha_precio As DateTime, _
                               ByVal fecha_vence_costo As DateTime)

        Dim SQL As String = "INSERT INTO TABLA_ITEMS_VENTA_CUADRILLEROS " +
                            "(REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR, NUMERO_CUADRILLERO, COSTO, FECHA_COSTO, FECHA_VENCE_COSTO, F_ALTA, USUARIO) " +
                            "VALUES " +
                            "(@REGISTRO_CUIT, @CODIGO, @NUMERO_PROVEEDOR, @NUMERO_CUADRILLERO, @COSTO, @FECHA_COSTO, @FECHA_VENCE_COSTO, @F_ALTA,  @USUARIO)"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)
            cmd.Parameters.AddWithValue("@COSTO", costo)
            ' Date.MinValue means "no date": a fecha_precio of Date.MinValue is stored as NULL,
            ' and any other date is stored as is. CObj gives both branches the type Object, so the
            ' If operator can return either DBNull or the date.
            cmd.Parameters.AddWithValue("@FECHA_COSTO", If(fecha_precio = Date.MinValue, CObj(DBNull.Value), fecha_precio))
            cmd.Parameters.AddWithValue("@FECHA_VENCE_COSTO", If(fecha_vence_costo = Date.MinValue, CObj(DBNull.Value), fecha_vence_costo))
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Overwrites COSTO, both dates and USUARIO on the row with the full key, and stamps F_MODI
    ''' while leaving F_ALTA as it was. Date.MinValue again becomes NULL. If no row matches, nothing
    ''' changes and no error is raised, because the affected-row count is not checked.
    ''' </summary>
    Public Shared Sub [UPDATE](ByVal trs As SqlTransaction, _
                               ByVal codigo_materia_prima As String, _
                               ByVal numero_proveedor As Integer, _
                               ByVal numero_cuadrillero As Integer, _
                               ByVal costo As Decimal, _
                               ByVal fecha_costo As DateTime, _
                               ByVal fecha_vence_costo As DateTime)

        Dim SQL As String = "UPDATE TABLA_ITEMS_VENTA_CUADRILLEROS " +
                            "SET COSTO = @COSTO, " +
                            "FECHA_COSTO = @FECHA_COSTO, " +
                            "FECHA_VENCE_COSTO = @FECHA_VENCE_COSTO, " +
                            "F_MODI = @F_MODI, " +
                            "USUARIO = @USUARIO " +
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " +
                            "CODIGO = @CODIGO AND " +
                            "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND " +
                            "NUMERO_CUADRILLERO = @NUMERO_CUADRILLERO"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)
            cmd.Parameters.AddWithValue("@COSTO", costo)
            cmd.Parameters.AddWithValue("@FECHA_COSTO", If(fecha_costo = Date.MinValue, CObj(DBNull.Value), fecha_costo))
            cmd.Parameters.AddWithValue("@FECHA_VENCE_COSTO", If(fecha_vence_costo = Date.MinValue, CObj(DBNull.Value), fecha_vence_costo))
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes the single row with the full key. If no row matches, it deletes nothing and raises
    ''' no error.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, _
                               ByVal codigo_materia_prima As String, _
                               ByVal numero_proveedor As Integer, _
                               ByVal numero_cuadrillero As Integer)
        Using cmd As New SqlCommand("DELETE TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND NUMERO_CUADRILLERO = @NUMERO_CUADRILLERO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)

            cmd.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Counts rows with the full key on a separate connection, which the primary key limits to 0 or
    ''' 1. A row inserted in a still-open caller transaction is read outside that transaction.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal numero_cuadrillero As Integer) As Boolean
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND NUMERO_CUADRILLERO = @NUMERO_CUADRILLERO", cnSQLServer)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                cmd.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)

                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts every cost row of one proveedor across all item codes and cuadrilleros. The integer
    ''' values are written into the SQL text instead of being passed as parameters. CLng widens the
    ''' int that COUNT(*) returns.
    ''' </summary>
    Public Shared Function SELECT_COUNT_PROVEEDOR(ByVal numero_proveedor As Integer) As Long
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_PROVEEDOR = " & numero_proveedor, cnSQLServer)
                Return CLng(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same count as SELECT_COUNT_PROVEEDOR, keyed on NUMERO_CUADRILLERO instead.
    ''' </summary>
    Public Shared Function SELECT_COUNT_CUADRILLERO(ByVal numero_cuadrillero As Integer) As Long
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CUADRILLERO = " & numero_cuadrillero, cnSQLServer)
                Return CLng(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads COSTO for the full key. When no row matches, it returns Decimal.MinValue, so callers
    ''' must compare against Decimal.MinValue rather than 0, because a stored cost of 0 comes back
    ''' as 0.
    ''' </summary>
    Public Shared Function SELECT_COSTO(ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal numero_cuadrillero As Integer) As Decimal
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT COSTO FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = " & numero_proveedor & " AND NUMERO_CUADRILLERO = " & numero_cuadrillero, cnSQLServer)
                ' A Nothing code is sent as an empty string, because a parameter whose value is
                ' Nothing is treated as not supplied. An empty string matches only rows whose
                ' CODIGO is empty.
                cmd.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim oread As SqlDataReader
                oread = cmd.ExecuteReader

                If oread.Read Then
                    If oread.Item(0) IsNot DBNull.Value Then
                        SELECT_COSTO = CDec(oread.Item(0))
                    Else
                        SELECT_COSTO = Decimal.MinValue
                    End If
                Else
                    SELECT_COSTO = Decimal.MinValue
                End If

                oread.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns FECHA_COSTO, or Date.MinValue when no row matches or the column is NULL. Because
    ''' INSERT and UPDATE turn Date.MinValue back into NULL, a value read here can be written back
    ''' unchanged.
    ''' </summary>
    Public Shared Function SELECT_FECHA_COSTO(ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal numero_cuadrillero As Integer) As Date
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT FECHA_COSTO FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = " & numero_proveedor & " AND NUMERO_CUADRILLERO = " & numero_cuadrillero, cnSQLServer)
                cmd.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim oread As SqlDataReader
                oread = cmd.ExecuteReader

                If oread.Read Then
                    If oread.Item(0) IsNot DBNull.Value Then
                        SELECT_FECHA_COSTO = CDate(oread.Item(0))
                    Else
                        SELECT_FECHA_COSTO = Date.MinValue
                    End If
                Else
                    SELECT_FECHA_COSTO = Date.MinValue
                End If

                oread.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and Date.MinValue rules as SELECT_FECHA_COSTO, applied to FECHA_VENCE_COSTO.
    ''' </summary>
    Public Shared Function SELECT_FECHA_VENCE_COSTO(ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal numero_cuadrillero As Integer) As Date
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT FECHA_VENCE_COSTO FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = " & numero_proveedor & " AND NUMERO_CUADRILLERO = " & numero_cuadrillero, cnSQLServer)
                cmd.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim oread As SqlDataReader
                oread = cmd.ExecuteReader

                If oread.Read Then
                    If oread.Item(0) IsNot DBNull.Value Then
                        SELECT_FECHA_VENCE_COSTO = CDate(oread.Item(0))
                    Else
                        SELECT_FECHA_VENCE_COSTO = Date.MinValue
                    End If
                Else
                    SELECT_FECHA_VENCE_COSTO = Date.MinValue
                End If

                oread.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Renames an item code in every cost row of the current REGISTRO_CUIT in one statement. If any
    ''' renamed row would collide with an existing row that has the new code and the same proveedor
    ''' and cuadrillero, the primary key makes the whole statement fail and no row is renamed.
    ''' </summary>
    Public Shared Sub [UPDATE_CODIGO_ITEM](ByVal trs As SqlTransaction, _
                                           ByVal codigo_viejo As String, _
                                           ByVal codigo_nuevo As String)

        Using cmd As New SqlCommand("UPDATE TABLA_ITEMS_VENTA_CUADRILLEROS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Gives the same answer as SELECT_COUNT_PROVEEDOR(...) &gt; 0, but passes both values as
    ''' parameters.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean

        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cnSQLServer)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

End Class
