' Manages the per-CUIT table of sales tax definitions. It creates the table, inserts and updates
' rows, deletes a code together with its rows in three related tables, and reads single columns
' back by code. Every statement filters or keys on the shared REGISTRO_CUIT value, so a code
' number can exist once under each REGISTRO_CUIT. CREATE, INSERT and UPDATE run on the caller's
' transaction and leave the commit to the caller. DELETE, EXISTE and the SELECT_ functions each
' open their own connection and run outside that transaction. Short.MinValue stands for a NULL
' IIBB jurisdiction both when writing and when reading.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oTABLA_IMPUESTOS_VENTAS
    ''' <summary>
    ''' Base query for listing rows with readable names. The LEFT JOINs keep a tax row even when its
    ''' jurisdiction or tax type has no match, and then NOMBRE_PROVINCIA or
    ''' DESCRIPCION_TIPO_IMPUESTO comes back NULL. There is no WHERE clause, so the query returns
    ''' rows of every REGISTRO_CUIT unless the caller appends a filter.
    ''' </summary>
    Public Shared SQL As String = "SELECT TABLA_IMPUESTOS_VENTAS.*,
        TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO,
        TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA
        FROM TABLA_IMPUESTOS_VENTAS 
        LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_IMPUESTOS_VENTAS.TIPO_JURISDICCION_IIBB
        LEFT JOIN TIPOS_IMPUESTO ON TIPOS_IMPUESTO.TIPO = TABLA_IMPUESTOS_VENTAS.TIPO_IMPUESTO"

    ''' <summary>
    ''' Creates the table on the caller's transaction, and SQL Server raises an error if the table
    ''' already exists. The two-column primary key is what makes CODIGO unique only within one
    ''' REGISTRO_CUIT.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim sentencia As String = "CREATE TABLE TABLA_IMPUESTOS_VENTAS (
                           REGISTRO_CUIT INTEGER Not NULL, 
                           CODIGO SMALLINT NOT NULL, 
                           DESCRIPCION NVARCHAR(20), 
                           TIPO_IMPUESTO TINYINT, 
                           TIPO_JURISDICCION_IIBB SMALLINT, 
                           JURISDICCION_MUNICIPAL NVARCHAR(40), 
                           CODIGO_REGIMEN NVARCHAR(10), 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_TABLA_IMPUESTOS_VENTAS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"
        Using cmd As New SqlCommand(sentencia, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds one row under the current REGISTRO_CUIT inside the caller's transaction. A codigo
    ''' already used for that REGISTRO_CUIT violates the primary key and the insert throws, which
    ''' EXISTE can detect beforehand. Only F_ALTA is stamped here, so F_MODI stays NULL until UPDATE
    ''' runs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction,
                      codigo As Int16,
                      descripcion As String,
                      tipo_impuesto As TiposImpuestosENUM,
                      tipo_jurisdiccion_iibb As Short,
                      jurisdiccion_municipal As String,
                      codigo_regimen As String
                      )

        Using cmd As New SqlCommand("
      INSERT INTO TABLA_IMPUESTOS_VENTAS 
      (
      REGISTRO_CUIT, 
      CODIGO, 
      DESCRIPCION, 
      TIPO_IMPUESTO, 
      TIPO_JURISDICCION_IIBB, 
      JURISDICCION_MUNICIPAL, 
      CODIGO_REGIMEN, 
      F_ALTA, 
      USUARIO
      ) 
      VALUES 
      (
      @REGISTRO_CUIT, 
      @CODIGO, 
      @DESCRIPCION, 
      @TIPO_IMPUESTO, 
      @TIPO_JURISDICCION_IIBB, 
      @JURISDICCION_MUNICIPAL, 
      @CODIGO_REGIMEN, 
      @F_ALTA, 
      @USUARIO
      )", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
            ' Short.MinValue means no IIBB jurisdiction. For example, passing -32768 stores NULL,
            ' and SELECT_TIPO_JURISDICCION_IIBB turns that NULL back into -32768.
            If tipo_jurisdiccion_iibb <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
            Else
                cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            ' Date.Now is the local clock of the machine running this code, not the database
            ' server's clock.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Rewrites every non-key column of the row matched by REGISTRO_CUIT and codigo, and the key
    ''' itself cannot be changed here. If no row matches, zero rows are affected and no error is
    ''' raised. F_MODI and USUARIO are stamped, while F_ALTA keeps the value INSERT wrote.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction,
                        codigo As Int16,
                        descripcion As String,
                        tipo_impuesto As TiposImpuestosENUM,
                        tipo_jurisdiccion_iibb As Short,
                        jurisdiccion_municipal As String,
                        codigo_regimen As String)

        Using cmd As New SqlCommand("UPDATE 
                                   TABLA_IMPUESTOS_VENTAS 
                                   SET 
                                   DESCRIPCION = @DESCRIPCION, 
                                   TIPO_IMPUESTO = @TIPO_IMPUESTO,  
                                   TIPO_JURISDICCION_IIBB = @TIPO_JURISDICCION_IIBB, 
                                   JURISDICCION_MUNICIPAL = @JURISDICCION_MUNICIPAL, 
                                   CODIGO_REGIMEN = @CODIGO_REGIMEN, 
                                   F_MODI = @F_MODI, 
                                   USUARIO = @USUARIO 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
            ' Uses the same Short.MinValue-to-NULL mapping as INSERT, so passing Short.MinValue
            ' clears a stored jurisdiction.
            If tipo_jurisdiccion_iibb <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
            Else
                cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes a code from this table and from three related tables in a transaction of its own, so
    ''' all four deletes are committed together or not at all. Because it opens its own connection,
    ''' it cannot join a caller's transaction. A code with no rows anywhere simply affects nothing.
    ''' </summary>
    Public Shared Sub DELETE(codigo As Int16)
        Using cnABM As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnABM.Open()
            Dim trs = cnABM.BeginTransaction

            Using cmdtrs As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmdtrs.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdtrs.Parameters.AddWithValue("@CODIGO", codigo)
                cmdtrs.ExecuteNonQuery()
            End Using

            Using cmdtrs As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmdtrs.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdtrs.Parameters.AddWithValue("@CODIGO", codigo)
                cmdtrs.ExecuteNonQuery()
            End Using

            ' These two statements match the DELETE methods of
            ' oTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA and
            ' oTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB. A change to the keys of those tables
            ' has to be made in both places.
            Using cmdtrs As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmdtrs.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdtrs.Parameters.AddWithValue("@CODIGO", codigo)
                cmdtrs.ExecuteNonQuery()
            End Using


            Using cmdtrs As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmdtrs.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdtrs.Parameters.AddWithValue("@CODIGO", codigo)
                cmdtrs.ExecuteNonQuery()
            End Using

            trs.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Counts matching rows instead of reading one. The primary key allows at most one row, so the
    ''' count is 0 or 1, and any positive count means the code is taken.
    ''' </summary>
    Public Shared Function EXISTE(codigo As Int16) As Boolean
        Using cnExiste As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnExiste.Open()
            Using cmdExiste As New SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnExiste)
                cmdExiste.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdExiste.Parameters.AddWithValue("@CODIGO", codigo)
                If Convert.ToInt32(cmdExiste.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the stored tax type converted to the enum. With no matching row, ExecuteScalar gives
    ''' Nothing, which VB converts to the enum's zero value instead of raising an error.
    ''' </summary>
    Public Shared Function SELECT_TIPO_IMPUESTO(codigo As Short) As TiposImpuestosENUM
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_IMPUESTO FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Follows the same scalar-to-enum pattern as SELECT_TIPO_IMPUESTO, converting to
    ''' TiposCalculoImpuestoVentasENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CALCULO(codigo As Short) As TiposCalculoImpuestoVentasENUM
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_CALCULO FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads through a data reader instead of ExecuteScalar. This way a missing row and a NULL
    ''' description both come back as an empty string rather than failing.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(codigo As Short) As String
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmd.ExecuteReader
                If dr.Read Then
                    SELECT_DESCRIPCION = dr(0).ToString
                Else
                    SELECT_DESCRIPCION = ""
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Expects the row to exist. A NULL CODIGO_REGIMEN comes back as an empty string.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_REGIMEN(codigo As Short) As String
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_REGIMEN FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the highest code in use for the current REGISTRO_CUIT, or 0 when none exists. MAX
    ''' over no rows still returns one row holding NULL, so the DBNull check does the work. For
    ''' example, codes 1, 2 and 5 give 5, and no codes give 0.
    ''' </summary>
    Public Shared Function SELECT_MAX_CODIGO() As Int16
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT MAX(CODIGO) FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                Dim dr = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) IsNot DBNull.Value Then
                        Return dr(0)
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reverses the Short.MinValue mapping of INSERT and UPDATE, so a NULL column returns
    ''' Short.MinValue. The row must exist, because the column is read right after Read without
    ''' testing its result.
    ''' </summary>
    Public Shared Function SELECT_TIPO_JURISDICCION_IIBB(codigo As Short) As Short
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_JURISDICCION_IIBB FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmd.ExecuteReader
                dr.Read()
                ' The column is read by name, and SqlDataReader falls back to a case-insensitive
                ' match, so the lowercase spelling finds the column.
                If dr.Item("tipo_jurisdiccion_iibb") IsNot DBNull.Value Then
                    SELECT_TIPO_JURISDICCION_IIBB = dr.Item("tipo_jurisdiccion_iibb")
                Else
                    SELECT_TIPO_JURISDICCION_IIBB = Short.MinValue
                End If

                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Expects the row to exist, since Read's result is not tested. A NULL municipality comes back
    ''' as an empty string.
    ''' </summary>
    Public Shared Function SELECT_JURISDICCION_MUNICIPAL(codigo As Short) As String
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT JURISDICCION_MUNICIPAL FROM TABLA_IMPUESTOS_VENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmd.ExecuteReader
                dr.Read()
                SELECT_JURISDICCION_MUNICIPAL = dr(0).ToString
                dr.Close()
            End Using
        End Using
    End Function

End Class
