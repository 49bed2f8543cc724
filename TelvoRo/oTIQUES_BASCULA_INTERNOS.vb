''' <summary>
''' Stores internal weighbridge tickets in TIQUES_BASCULA_INTERNOS, each keyed by REGISTRO_CUIT plus
''' a REGISTRO numbered per company, and keeps the matching stock entry and the linked initial
''' ticket in step with each row. INSERT, UPDATE, DELETE and the two ANULAR methods run inside the
''' caller's transaction. After writing the ticket row they either call INSERT_ASIENTOS_STOCK, which
''' rereads that row and builds the PesajeInterno stock entry through oASIENTOS_STOCK, or remove the
''' old entry. INSERT and DELETE also set and reset TIPO_TIQUE_FINAL on the initial ticket the row
''' points to, while the lookup functions open their own connection and read a single column or a
''' count. Integer.MinValue, Decimal.MinValue and an unset Date mean "no value" on the way in and
''' are stored as NULL.
''' </summary>
Public Class oTIQUES_BASCULA_INTERNOS

    ''' <summary>
    ''' Listing query that adds the descriptive text of each ticket's codes. It has no WHERE clause,
    ''' so it covers every company's tickets unless a caller appends one. Every join is LEFT, so a
    ''' ticket whose material, scale or type code has no match still appears, with NULL in the
    ''' aliased description columns. The material and scale lookups also match REGISTRO_CUIT, while
    ''' the origin and destination type tables are joined on TIPO alone.
    ''' </summary>
    Public Shared SQL As String = "SELECT TIQUES_BASCULA_INTERNOS.*, " &
                                         "TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_MATERIA_PRIMA, " &
                                         "TABLA_ITEMS_VENTA.UNIDAD_MEDIDA AS UNIDAD_MEDIDA_MATERIA_PRIMA, " &
                                         "TABLA_BASCULAS.DESCRIPCION AS DESCRIPCION_BASCULA, " &
                                         "TIPOS_PROCEDENCIA_TIQUES_BASCULA.DESCRIPCION AS DESCRIPCION_TIPO_PROCEDENCIA, " &
                                         "TIPOS_DESTINO_TIQUE_BASCULA.DESCRIPCION AS DESCRIPCION_TIPO_DESTINO " &
                                         "FROM TIQUES_BASCULA_INTERNOS " &
                                         "LEFT JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = TIQUES_BASCULA_INTERNOS.CODIGO_MATERIA_PRIMA " &
                                         "LEFT JOIN TABLA_BASCULAS ON TABLA_BASCULAS.REGISTRO_CUIT = TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT AND TABLA_BASCULAS.NUMERO = TIQUES_BASCULA_INTERNOS.NUMERO_BASCULA " &
                                         "LEFT JOIN TIPOS_PROCEDENCIA_TIQUES_BASCULA ON TIPOS_PROCEDENCIA_TIQUES_BASCULA.TIPO = TIQUES_BASCULA_INTERNOS.TIPO_PROCEDENCIA " &
                                         "LEFT JOIN TIPOS_DESTINO_TIQUE_BASCULA ON TIPOS_DESTINO_TIQUE_BASCULA.TIPO = TIQUES_BASCULA_INTERNOS.TIPO_DESTINO"

    ''' <summary>
    ''' Creates the table and its secondary index inside the caller's transaction; if the table
    ''' already exists the first command fails and nothing else runs. The primary key
    ''' (REGISTRO_CUIT, REGISTRO) is why INSERT numbers REGISTRO separately for each company. The
    ''' index on (REGISTRO_CUIT, REGISTRO_TIQUE_BASCULA_INICIAL) has the same columns as the filter
    ''' used by EXISTE_REGISTRO_TIQUE_BASCULA_INICIAL.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' This local variable hides the shared SQL listing query inside this method.
        Dim SQL As String

        ' The weights and the waste percentage are REAL columns while the methods pass Decimal, so
        ' stored values are single-precision approximations of what was sent.
        SQL = "CREATE TABLE TIQUES_BASCULA_INTERNOS ( " &
              "          REGISTRO_CUIT INT NOT NULL, " &
              "          REGISTRO INT NOT NULL, " &
              "          FECHA DATETIME, " &
              "          NUMERO_BASCULA SMALLINT, " &
              "          NUMERO_TIQUE INT, " &
              "          CODIGO_MATERIA_PRIMA NVARCHAR(12), " &
              "          TIPO_DESTINO TINYINT, " &
              "          NUMERO_DESTINO TINYINT, " &
              "          NOMBRE_DESTINO NVARCHAR(50), " &
              "          CODIGO_MATERIA_PRIMA_DESTINO NVARCHAR(12), " &
              "          PESO_INICIAL REAL, " &
              "          PESO_FINAL REAL, " &
              "          PORCENTAJE_DESPERDICIO REAL, " &
              "          PESO_NETO REAL, " &
              "          FECHA_INICIAL DATETIME, " &
              "          FECHA_FINAL DATETIME, " &
              "          CONDUCTOR NVARCHAR(50), " &
              "          DOMINIO NVARCHAR(10), " &
              "          DOMINIO_ACOPLADO NVARCHAR(10), " &
              "          NUMERO_REMITO NVARCHAR(15), " &
              "          TIPO_PROCEDENCIA TINYINT, " &
              "          NUMERO_PROCEDENCIA SMALLINT, " &
              "          NOMBRE_PROCEDENCIA NVARCHAR(50), " &
              "          NUMERO_LOTE NVARCHAR(12), " &
              "          NUMERO_PROVEEDOR INTEGER, " &
              "          OBSERVACIONES NVARCHAR(128), " &
              "          REGISTRO_TIQUE_BASCULA_INICIAL INT, " &
              "          ANULADO BIT, " &
              "          F_ALTA DATETIME, " &
              "          F_MODI DATETIME, " &
              "          USUARIO NVARCHAR(30), " &
              "          CONSTRAINT PK_TIQUES_BASCULA_INTERNOS_INTERNOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

        ' The table has to exist before an index can be built on it, so the two commands must run
        ' in this order.
        Using cmd = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd = New SqlClient.SqlCommand("CREATE INDEX IX_TIQUES_BASCULA_INTERNOS ON TIQUES_BASCULA_INTERNOS (REGISTRO_CUIT, REGISTRO_TIQUE_BASCULA_INICIAL)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Adds one ticket and returns its new REGISTRO. The steps run in a fixed order inside trs:
    ''' pick the next REGISTRO, insert the row, build the stock entry from the stored row, then set
    ''' TIPO_TIQUE_FINAL to Interno on the initial ticket registro_tique_bascula_inicial.
    ''' Integer.MinValue for numero_tique, numero_destino, numero_proveedor or numero_procedencia,
    ''' Decimal.MinValue for either weight, and an unset Date for fecha_inicial or fecha_final are
    ''' all stored as NULL.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction,
                                  ByVal fecha As Date,
                                  ByVal numero_bascula As Short,
                                  ByVal numero_tique As Integer,
                                  ByVal codigo_materia_primna As String,
                                  ByVal tipo_destino As TiposDestinoTiqueBasculaENUM,
                                  ByVal numero_destino As Integer,
                                  ByVal nombre_destino As String,
                                  ByVal codigo_materia_prima_destino As String,
                                  ByVal peso_inicial As Decimal,
                                  ByVal peso_final As Decimal,
                                  ByVal porcentaje_desperdicio As Decimal,
                                  ByVal peso_neto As Decimal,
                                  ByVal fecha_inicial As Date,
                                  ByVal fecha_final As Date,
                                  ByVal conductor As String,
                                  ByVal dominio As String,
                                  ByVal dominio_acoplado As String,
                                  ByVal numero_remito As String,
                                  ByVal observaciones As String,
                                  ByVal tipo_procedencia As TiposProcedenciaTiqueBasculaENUM,
                                  ByVal numero_procedencia As Integer,
                                  ByVal nombre_procedencia As String,
                                  ByVal numero_lote As String,
                                  ByVal numero_proveedor As Integer,
                                  ByVal registro_tique_bascula_inicial As Integer) As Integer
        Dim SQL As String
        Dim registro As Integer

        ' MAX(REGISTRO) + 1 gives the next number for this company. UPDLOCK with HOLDLOCK keeps
        ' the read range locked until trs ends, so a second transaction doing the same read for
        ' the same REGISTRO_CUIT waits instead of getting the same maximum and colliding on the
        ' primary key.
        Using cmd = New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM TIQUES_BASCULA_INTERNOS WITH (UPDLOCK, HOLDLOCK) " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT",
                                                    trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            Dim dr = cmd.ExecuteReader

            ' An aggregate always returns one row, and MAX over no rows is NULL, so a company's
            ' first ticket gets 1. For example, existing numbers 1 to 41 give 42.
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then
                    registro = CInt(dr(0)) + 1
                Else
                    registro = 1
                End If
            Else
                registro = 1
            End If
            ' Closing the reader here frees the connection for the INSERT that follows; an open
            ' reader blocks other commands on the same connection unless multiple active result
            ' sets are enabled.
            dr.Close()
        End Using

        ' The column list and the VALUES list must stay in the same order. ANULADO starts at 0 and
        ' F_ALTA records the insert time, while F_MODI stays NULL until UPDATE or
        ' UPDATE_NUMERO_REMITO sets it.
        SQL = "INSERT INTO TIQUES_BASCULA_INTERNOS (REGISTRO_CUIT, " &
                                  "REGISTRO, " &
                                  "FECHA, " &
                                  "NUMERO_BASCULA, " &
                                  "NUMERO_TIQUE, " &
                                  "CODIGO_MATERIA_PRIMA, " &
                                  "TIPO_DESTINO, " &
                                  "NUMERO_DESTINO, " &
                                  "NOMBRE_DESTINO, " &
                                  "CODIGO_MATERIA_PRIMA_DESTINO, " &
                                  "PESO_INICIAL, " &
                                  "PESO_FINAL, " &
                                  "PORCENTAJE_DESPERDICIO, " &
                                  "PESO_NETO, " &
                                  "FECHA_INICIAL, " &
                                  "FECHA_FINAL, " &
                                  "CONDUCTOR, " &
                                  "DOMINIO, " &
                                  "DOMINIO_ACOPLADO, " &
                                  "NUMERO_REMITO, " &
                                  "NUMERO_LOTE, " &
                                  "NUMERO_PROVEEDOR, " &
                                  "TIPO_PROCEDENCIA, " &
                                  "NUMERO_PROCEDENCIA, " &
                                  "NOMBRE_PROCEDENCIA, " &
                                  "OBSERVACIONES, " &
                                  "REGISTRO_TIQUE_BASCULA_INICIAL, " &
                                  "ANULADO, " &
                                  "F_ALTA, " &
                                  "USUARIO) " &
                              "VALUES (@REGISTRO_CUIT, " &
                                  "@REGISTRO, " &
                                  "@FECHA, " &
                                  "@NUMERO_BASCULA, " &
                                  "@NUMERO_TIQUE, " &
                                  "@CODIGO_MATERIA_PRIMA, " &
                                  "@TIPO_DESTINO, " &
                                  "@NUMERO_DESTINO, " &
                                  "@NOMBRE_DESTINO, " &
                                  "@CODIGO_MATERIA_PRIMA_DESTINO, " &
                                  "@PESO_INICIAL, " &
                                  "@PESO_FINAL, " &
                                  "@PORCENTAJE_DESPERDICIO, " &
                                  "@PESO_NETO, " &
                                  "@FECHA_INICIAL, " &
                                  "@FECHA_FINAL, " &
                                  "@CONDUCTOR, " &
                                  "@DOMINIO, " &
                                  "@DOMINIO_ACOPLADO, " &
                                  "@NUMERO_REMITO, " &
                                  "@NUMERO_LOTE, " &
                                  "@NUMERO_PROVEEDOR, " &
                                  "@TIPO_PROCEDENCIA, " &
                                  "@NUMERO_PROCEDENCIA, " &
                                  "@NOMBRE_PROCEDENCIA, " &
                                  "@OBSERVACIONES, " &
                                  "@REGISTRO_TIQUE_BASCULA_INICIAL, " &
                                  "@ANULADO, " &
                                  "@F_ALTA, " &
                                  "@USUARIO)"

        Using cmd = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            ' Integer.MinValue is the caller's marker for "no ticket number", so it is sent as
            ' NULL rather than stored as a real number.
            If numero_tique <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            ' An enum passed to AddWithValue is sent as its underlying integer, which is what the
            ' TINYINT type columns hold.
            cmd.Parameters.AddWithValue("@TIPO_DESTINO", tipo_destino)
            ' When there is no destination number, the name is forced to an empty string whatever
            ' nombre_destino holds, leaving NUMERO_DESTINO NULL and NOMBRE_DESTINO empty.
            If numero_destino <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_DESTINO", numero_destino)
                cmd.Parameters.AddWithValue("@NOMBRE_DESTINO", nombre_destino)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DESTINO", DBNull.Value)
                cmd.Parameters.AddWithValue("@NOMBRE_DESTINO", "")
            End If
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA_DESTINO", codigo_materia_prima_destino)
            ' Decimal.MinValue marks a weight that has not been taken. PESO_NETO and
            ' PORCENTAJE_DESPERDICIO get no such check and are written exactly as given.
            If peso_inicial <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_INICIAL", peso_inicial)
            Else
                cmd.Parameters.AddWithValue("@PESO_INICIAL", DBNull.Value)
            End If
            If peso_final <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_FINAL", peso_final)
            Else
                cmd.Parameters.AddWithValue("@PESO_FINAL", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@PORCENTAJE_DESPERDICIO", porcentaje_desperdicio)
            cmd.Parameters.AddWithValue("@PESO_NETO", peso_neto)
            ' Comparing a Date with Nothing tests for the default DateTime value, which lies below
            ' the DATETIME range, so that value is sent as NULL.
            If fecha_inicial <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_INICIAL", fecha_inicial)
            Else
                cmd.Parameters.AddWithValue("@FECHA_INICIAL", DBNull.Value)
            End If
            If fecha_final <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_FINAL", fecha_final)
            Else
                cmd.Parameters.AddWithValue("@FECHA_FINAL", DBNull.Value)
            End If
            ' Strings go through unchanged. A Nothing string leaves its parameter without a value,
            ' and ExecuteNonQuery then fails.
            cmd.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cmd.Parameters.AddWithValue("@DOMINIO", dominio)
            cmd.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cmd.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cmd.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_PROCEDENCIA", tipo_procedencia)
            If numero_procedencia <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROCEDENCIA", numero_procedencia)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROCEDENCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE_PROCEDENCIA", nombre_procedencia)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.Parameters.AddWithValue("REGISTRO_TIQUE_BASCULA_INICIAL", registro_tique_bascula_inicial)
            cmd.Parameters.AddWithValue("@ANULADO", False)
            ' Now reads the clock of the machine running this code, not the server's clock.
            cmd.Parameters.AddWithValue("@F_ALTA", Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' This must run after the INSERT because INSERT_ASIENTOS_STOCK reads the ticket back from
        ' the table through trs; called any earlier, its reader would find no row.
        INSERT_ASIENTOS_STOCK(trs, registro)

        ' Marks the initial ticket that this internal ticket completes as Interno, and DELETE
        ' later sets it back to Nulo. If registro_tique_bascula_inicial matches no row, nothing is
        ' updated and no error is raised.
        Using cmd = New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET TIPO_TIQUE_FINAL = @TIPO_TIQUE_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO",
                                             trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_tique_bascula_inicial)
            cmd.Parameters.AddWithValue("@TIPO_TIQUE_FINAL", TiposTiqueBasculaFinalENUM.Interno)
            cmd.ExecuteNonQuery()
        End Using

        Return registro
    End Function
    ''' <summary>
    ''' Rewrites every editable column of ticket registro, rebuilds its stock entry and returns
    ''' registro unchanged. The old PesajeInterno entry is removed before the row changes, and a new
    ''' one is built from the updated row afterwards, so the entry takes the ticket's new weights,
    ''' warehouses and material. The same sentinel rules as INSERT turn Integer.MinValue,
    ''' Decimal.MinValue and unset dates into NULL. ANULADO and F_ALTA are left alone, and
    ''' TIPO_TIQUE_FINAL is not changed on either the old or the new initial ticket.
    ''' </summary>
    Public Shared Function UPDATE(ByRef trs As SqlClient.SqlTransaction,
                                  ByVal registro As Integer,
                                  ByVal fecha As Date,
                                  ByVal numero_bascula As Short,
                                  ByVal numero_tique As Integer,
                                  ByVal codigo_materia_primna As String,
                                  ByVal tipo_destino As TiposDestinoTiqueBasculaENUM,
                                  ByVal numero_destino As Integer,
                                  ByVal nombre_destino As String,
                                  ByVal codigo_materia_prima_destino As String,
                                  ByVal peso_inicial As Decimal,
                                  ByVal peso_final As Decimal,
                                  ByVal porcentaje_desperdicio As Decimal,
                                  ByVal peso_neto As Decimal,
                                  ByVal fecha_inicial As Date,
                                  ByVal fecha_final As Date,
                                  ByVal conductor As String,
                                  ByVal dominio As String,
                                  ByVal dominio_acoplado As String,
                                  ByVal numero_remito As String,
                                  ByVal numero_lote As String,
                                  ByVal numero_proveedor As Integer,
                                  ByVal tipo_procedencia As TiposProcedenciaTiqueBasculaENUM,
                                  ByVal numero_procedencia As Integer,
                                  ByVal nombre_procedencia As String,
                                  ByVal observaciones As String,
                                  ByVal registro_tique_bascula_inicial As Integer) As Integer

        ' SELECT_REGISTRO looks up the stock entry for this ticket under PesajeInterno at
        ' P_NUMERO_LOCAL. The code treats 0 as "no entry", in which case there is nothing to
        ' delete.
        Dim registro_viejo = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.PesajeInterno, P_NUMERO_LOCAL, registro)
        If registro_viejo <> 0 Then oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, registro_viejo)

        Dim SQL As String

        SQL = "UPDATE TIQUES_BASCULA_INTERNOS " &
                    "SET FECHA = @FECHA, " &
                    "NUMERO_BASCULA = @NUMERO_BASCULA, " &
                    "NUMERO_TIQUE = @NUMERO_TIQUE, " &
                    "CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA, " &
                    "TIPO_DESTINO = @TIPO_DESTINO, " &
                    "NUMERO_DESTINO = @NUMERO_DESTINO, " &
                    "NOMBRE_DESTINO = @NOMBRE_DESTINO, " &
                    "CODIGO_MATERIA_PRIMA_DESTINO = @CODIGO_MATERIA_PRIMA_DESTINO, " &
                    "PESO_INICIAL = @PESO_INICIAL, " &
                    "PESO_FINAL = @PESO_FINAL, " &
                    "PORCENTAJE_DESPERDICIO = @PORCENTAJE_DESPERDICIO, " &
                    "PESO_NETO = @PESO_NETO, " &
                    "FECHA_INICIAL = @FECHA_INICIAL, " &
                    "FECHA_FINAL = @FECHA_FINAL, " &
                    "CONDUCTOR = @CONDUCTOR, " &
                    "DOMINIO = @DOMINIO, " &
                    "DOMINIO_ACOPLADO = @DOMINIO_ACOPLADO, " &
                    "NUMERO_REMITO = @NUMERO_REMITO, " &
                    "NUMERO_LOTE = @NUMERO_LOTE, " &
                    "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, " &
                    "TIPO_PROCEDENCIA = @TIPO_PROCEDENCIA, " &
                    "NUMERO_PROCEDENCIA = @NUMERO_PROCEDENCIA, " &
                    "NOMBRE_PROCEDENCIA = @NOMBRE_PROCEDENCIA, " &
                    "OBSERVACIONES = @OBSERVACIONES, " &
                    "REGISTRO_TIQUE_BASCULA_INICIAL = @REGISTRO_TIQUE_BASCULA_INICIAL, " &
                    "F_MODI = @F_MODI, " &
                    "USUARIO = @USUARIO " &
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                 "AND REGISTRO = @REGISTRO"

        Using cmd = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            If numero_tique <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            cmd.Parameters.AddWithValue("@TIPO_DESTINO", tipo_destino)
            If numero_destino <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_DESTINO", numero_destino)
                cmd.Parameters.AddWithValue("@NOMBRE_DESTINO", nombre_destino)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DESTINO", DBNull.Value)
                cmd.Parameters.AddWithValue("@NOMBRE_DESTINO", "")
            End If
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA_DESTINO", codigo_materia_prima_destino)
            If peso_inicial <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_INICIAL", peso_inicial)
            Else
                cmd.Parameters.AddWithValue("@PESO_INICIAL", DBNull.Value)
            End If
            If peso_final <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_FINAL", peso_final)
            Else
                cmd.Parameters.AddWithValue("@PESO_FINAL", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@PORCENTAJE_DESPERDICIO", porcentaje_desperdicio)
            cmd.Parameters.AddWithValue("@PESO_NETO", peso_neto)
            If fecha_inicial <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_INICIAL", fecha_inicial)
            Else
                cmd.Parameters.AddWithValue("@FECHA_INICIAL", DBNull.Value)
            End If
            If fecha_final <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_FINAL", fecha_final)
            Else
                cmd.Parameters.AddWithValue("@FECHA_FINAL", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cmd.Parameters.AddWithValue("@DOMINIO", dominio)
            cmd.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cmd.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cmd.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_PROCEDENCIA", tipo_procedencia)
            If numero_procedencia <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROCEDENCIA", numero_procedencia)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROCEDENCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE_PROCEDENCIA", nombre_procedencia)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.Parameters.AddWithValue("REGISTRO_TIQUE_BASCULA_INICIAL", registro_tique_bascula_inicial)
            cmd.Parameters.AddWithValue("@F_MODI", Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' This runs after the UPDATE, so it reads the new values. With the old entry already
        ' deleted, it adds at most one new entry, and none when neither side is a warehouse that
        ' qualifies.
        INSERT_ASIENTOS_STOCK(trs, registro)

        Return registro
    End Function

    ''' <summary>
    ''' Reports whether this company already has a ticket with this scale number and ticket number.
    ''' It uses its own connection, so it runs outside any caller transaction, and annulled tickets
    ''' still count.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_bascula As Short, ByVal numero_tique As Integer) As Boolean

        ' CADENA_CONEXION_SQLSERVER(Integer.MinValue) supplies the connection string used by every
        ' lookup in this class that does not take a transaction.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                       "AND NUMERO_BASCULA = @NUMERO_BASCULA " &
                                                       "AND NUMERO_TIQUE = @NUMERO_TIQUE", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)

                ' COUNT(*) always returns exactly one row, so ExecuteScalar here never returns
                ' Nothing.
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' True when any ticket of this company points to the given initial ticket, annulled ones
    ''' included. The filter matches the (REGISTRO_CUIT, REGISTRO_TIQUE_BASCULA_INICIAL) index
    ''' created in CREATE.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_TIQUE_BASCULA_INICIAL(ByVal registro_tique_bascula_inicial As Integer) As Boolean

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                       "AND REGISTRO_TIQUE_BASCULA_INICIAL = @REGISTRO_TIQUE_BASCULA_INICIAL", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", registro_tique_bascula_inicial)

                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes ticket registro, resets its initial ticket and deletes its stock entry, all inside
    ''' trs. The initial-ticket link has to be read before the DELETE because it lives in the row
    ''' being removed. The stock entry number is also looked up first but deleted last, after the
    ''' ticket row is gone and the initial ticket is reset.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Dim SQL As String
        Dim registro_tique_bascula_inicial As Integer

        ' ISNULL turns a missing link into 0, and the next step turns 0 into Integer.MinValue. A
        ' registro with no row makes ExecuteScalar return Nothing, which also converts to 0. For
        ' example, a link of 17 stays 17, while NULL, 0 or no row all end as Integer.MinValue.
        SQL = "SELECT ISNULL(REGISTRO_TIQUE_BASCULA_INICIAL, 0) " &
              "FROM TIQUES_BASCULA_INTERNOS " &
              "WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT " &
              "AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"

        Using cmd = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            registro_tique_bascula_inicial = cmd.ExecuteScalar
            If registro_tique_bascula_inicial = 0 Then registro_tique_bascula_inicial = Integer.MinValue
        End Using

        Dim registro_viejo = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.PesajeInterno, P_NUMERO_LOCAL, registro)

        ' REGISTRO_CUIT and registro are both integers, and here they are concatenated into the
        ' statement text instead of being passed as parameters.
        Using cmd = New SqlClient.SqlCommand("DELETE FROM TIQUES_BASCULA_INTERNOS " &
                                             "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                             " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Only a real link is reset: TIPO_TIQUE_FINAL goes back to Nulo, replacing the Interno
        ' value that INSERT set.
        If registro_tique_bascula_inicial <> Integer.MinValue Then
            oTIQUES_BASCULA_INICIAL.UPDATE_TIPO_TIQUE_FINAL(trs, registro_tique_bascula_inicial, TiposTiqueBasculaFinalENUM.Nulo)
        End If

        ' A result of 0 from the earlier lookup means no entry was found, so nothing is deleted.
        If registro_viejo <> 0 Then oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, registro_viejo)
    End Sub
    ''' <summary>
    ''' Marks the ticket as annulled, replaces OBSERVACIONES with the given text and deletes its
    ''' stock entry; the ticket row and its initial-ticket link stay. The entry number is looked up
    ''' before the update and the entry is removed after it, all inside trs. UPDATE_REVERTIR_ANULAR
    ''' undoes this by clearing ANULADO and rebuilding the entry.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal observaciones As String)
        Dim registro_asiento_stock = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.PesajeInterno, P_NUMERO_LOCAL, registro)

        Using cmd = New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA_INTERNOS " &
                                             "SET ANULADO = 1, " &
                                             "OBSERVACIONES = @OBSERVACIONES " &
                                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                             "AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.ExecuteNonQuery()
        End Using

        If registro_asiento_stock <> 0 Then oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, registro_asiento_stock)
    End Sub
    ''' <summary>
    ''' Clears ANULADO, replaces OBSERVACIONES, then rebuilds the stock entry from the row, so the
    ''' new entry's text uses the observaciones passed here. No existing entry is deleted at this
    ''' point; the one the ticket had was removed by UPDATE_ANULAR.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal observaciones As String)
        Using cmd = New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA_INTERNOS " &
                                             "SET ANULADO = 0, " &
                                             "OBSERVACIONES = @OBSERVACIONES " &
                                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                             "AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.ExecuteNonQuery()
        End Using

        INSERT_ASIENTOS_STOCK(trs, registro)
    End Sub

    ''' <summary>
    ''' Finds the REGISTRO of the ticket with this scale number and ticket number in the current
    ''' company. It returns 0 when nothing matches, because assigning Nothing to the Integer result
    ''' gives 0. If several rows match, the first one the reader returns is used.
    ''' </summary>
    Public Shared Function REGISTRO(ByVal numero_bascula As Short, ByVal numero_tique As Integer) As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT REGISTRO FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                       "AND NUMERO_BASCULA = @NUMERO_BASCULA " &
                                                       "AND NUMERO_TIQUE = @NUMERO_TIQUE", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
                cmd.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)

                Dim dr = cmd.ExecuteReader

                If dr.Read Then
                    ' REGISTRO is part of the primary key and cannot be NULL, so only a missing
                    ' row leads to the 0 result.
                    If dr(0) IsNot DBNull.Value Then
                        REGISTRO = dr(0)
                    Else
                        REGISTRO = Nothing
                    End If
                Else
                    REGISTRO = Nothing
                End If

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the stored net weight of ticket registro. The row must exist and PESO_NETO must be
    ''' set: Read is not checked, so a missing row makes dr(0) throw, and a NULL cannot convert to
    ''' Decimal.
    ''' </summary>
    Public Shared Function SELECT_PESO_NETO(ByVal registro As Integer) As Decimal

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT PESO_NETO FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                       "AND REGISTRO = @REGISTRO", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim dr = cmd.ExecuteReader

                dr.Read()

                SELECT_PESO_NETO = dr(0)

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Follows the same pattern with no Read check, so the row must exist. INSERT always writes
    ''' ANULADO, so rows created through this class never hold NULL there.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT ANULADO FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                       " AND REGISTRO = " & registro, cn)

                Dim dr = cmd.ExecuteReader

                dr.Read()

                SELECT_ANULADO = dr(0)

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the scale number of ticket registro. As with the other single-column reads, the row
    ''' must exist and NUMERO_BASCULA must be set.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_BASCULA(ByVal registro As Integer) As Short

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT NUMERO_BASCULA FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                       " AND REGISTRO = " & registro, cn)

                Dim dr = cmd.ExecuteReader

                dr.Read()

                SELECT_NUMERO_BASCULA = dr(0)

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' A NULL NUMERO_TIQUE comes back as Integer.MinValue, the same marker INSERT and UPDATE accept
    ''' for "no number", so the value can be passed back to them unchanged.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_TIQUE(ByVal registro As Integer) As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT NUMERO_TIQUE FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                       " AND REGISTRO = " & registro, cn)

                Dim dr = cmd.ExecuteReader

                dr.Read()

                If dr(0) IsNot DBNull.Value Then
                    SELECT_NUMERO_TIQUE = dr(0)
                Else
                    SELECT_NUMERO_TIQUE = Integer.MinValue
                End If

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the highest ticket number used on scale numero_bascula for this company, or 0 when
    ''' the scale has no numbered tickets. For example, tickets 5, 9 and one with a NULL number give
    ''' 9. Annulled tickets are included.
    ''' </summary>
    Public Shared Function ULTIMO_TIQUE(ByVal numero_bascula As Short) As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT MAX(NUMERO_TIQUE) FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                       " AND NUMERO_BASCULA = " & numero_bascula, cn)

                Dim dr = cmd.ExecuteReader

                ' MAX always yields one row, so the outer Else is never taken; a scale with no
                ' tickets gives NULL and lands in the inner Else.
                If dr.Read() Then
                    If Not IsDBNull(dr(0)) Then
                        ULTIMO_TIQUE = dr(0)
                    Else
                        ULTIMO_TIQUE = 0
                    End If
                Else
                    ULTIMO_TIQUE = 0
                End If

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' True when any ticket of this company, annulled ones included, uses the code as its origin
    ''' material. CODIGO_MATERIA_PRIMA_DESTINO is not checked. CLng converts the int that COUNT(*)
    ''' returns.
    ''' </summary>
    Public Shared Function EXISTE_MATERIA_PRIMA(ByVal codigo_materia_prima As String) As Boolean

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                       "AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)

                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Changes only NUMERO_REMITO and the audit columns F_MODI and USUARIO. The stock entry is not
    ''' rebuilt, since INSERT_ASIENTOS_STOCK does not read NUMERO_REMITO.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_REMITO(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal numero_remito As String)

        Dim SQL As String = "UPDATE TIQUES_BASCULA_INTERNOS SET " &
                            "NUMERO_REMITO = @NUMERO_REMITO, " &
                            "F_MODI = @F_MODI, " &
                            "USUARIO = @USUARIO " &
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                            "AND REGISTRO = @REGISTRO"

        Using cmd = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cmd.Parameters.AddWithValue("@F_MODI", Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ''' <summary>
    ''' Builds the PesajeInterno stock entry for ticket registro from its stored row, read through
    ''' trs so that changes made earlier in the same transaction are seen. An origin warehouse adds
    ''' one item row taking the weight out of that warehouse, and a destination warehouse adds one
    ''' putting it in; supplier, customer, "others" and consumption sides add no item row. Each side
    ''' adds its row only when the TABLA_ITEMS_VENTA_ALMACENES query returns a positive scalar, and
    ''' the entry is inserted only if at least one item row was built.
    ''' </summary>
    Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Dim fecha As Date
        Dim numero_bascula As Integer
        Dim numero_tique As Integer
        Dim observaciones As String
        Dim codigo_materia_prima As String
        Dim descripcion_materia_prima As String
        Dim nombre_almacen_procedencia As String = ""
        Dim codigo_materia_prima_destino As String = ""
        Dim unidad_medida_materia_prima As String
        Dim numero_lote As String
        Dim peso_neto As Decimal
        Dim tipo_destino_tique_bascula As TiposDestinoTiqueBasculaENUM
        Dim numero_almacen_destino As Integer
        Dim nombre_almacen_destino As String = ""
        Dim tipo_procedencia As TiposProcedenciaTiqueBasculaENUM
        Dim numero_procedencia As Integer
        Dim numero_proveedor As Integer
        Dim fecha_alta As Date
        Dim ds As New DataSetASIENTOS_STOCK

        ' The ticket must exist: Read is not checked, so a missing row makes the first field
        ' access throw.
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA_INTERNOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                                            " AND REGISTRO = " & registro,
                                              trs.Connection, trs)

            Dim dr = cmd.ExecuteReader
            dr.Read()

            tipo_procedencia = dr("TIPO_PROCEDENCIA")

            ' Resolves the origin's display name for the item text: a warehouse description, a
            ' supplier name, or the fixed "OTROS". A type not listed here leaves
            ' numero_procedencia at 0 and the name empty.
            Select Case tipo_procedencia
                Case TiposProcedenciaTiqueBasculaENUM.Almacen
                    numero_procedencia = dr("NUMERO_PROCEDENCIA")
                    nombre_almacen_procedencia = oTABLA_ALMACENES.SELECT_DESCRIPCION(numero_procedencia)
                Case TiposProcedenciaTiqueBasculaENUM.Proveedor
                    numero_procedencia = dr("NUMERO_PROCEDENCIA")
                    nombre_almacen_procedencia = oTABLA_PROVEEDORES.SELECT_NOMBRE(numero_procedencia)
                Case TiposProcedenciaTiqueBasculaENUM.Otros
                    numero_procedencia = Integer.MinValue
                    nombre_almacen_procedencia = "OTROS"
            End Select

            tipo_destino_tique_bascula = dr("TIPO_DESTINO")

            ' Does the same for the destination. Only a warehouse destination reads
            ' CODIGO_MATERIA_PRIMA_DESTINO; for a customer or consumption it stays empty, and only
            ' the warehouse branch below uses it.
            Select Case tipo_destino_tique_bascula
                Case TiposDestinoTiqueBasculaENUM.Almacen
                    numero_almacen_destino = dr("NUMERO_DESTINO")
                    nombre_almacen_destino = oTABLA_ALMACENES.SELECT_DESCRIPCION(numero_almacen_destino)
                    codigo_materia_prima_destino = dr("CODIGO_MATERIA_PRIMA_DESTINO").ToString
                Case TiposDestinoTiqueBasculaENUM.Cliente
                    numero_almacen_destino = dr("NUMERO_DESTINO")
                    nombre_almacen_destino = oTABLA_CLIENTES.SELECT_NOMBRE(numero_almacen_destino)
                Case TiposDestinoTiqueBasculaENUM.Consumo
                    numero_almacen_destino = Integer.MinValue
                    nombre_almacen_destino = "CONSUMO"
            End Select

            fecha = dr("FECHA")
            numero_bascula = dr("NUMERO_BASCULA")
            ' A ticket stored without a number carries Integer.MinValue, which the stock entry stores as NULL.
            numero_tique = If(dr("NUMERO_TIQUE") Is DBNull.Value, Integer.MinValue, dr("NUMERO_TIQUE"))
            observaciones = dr("OBSERVACIONES").ToString
            codigo_materia_prima = dr("CODIGO_MATERIA_PRIMA").ToString

            ' The description and unit come from the origin material and are used by both item
            ' rows.
            descripcion_materia_prima = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(codigo_materia_prima, Nothing)
            unidad_medida_materia_prima = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(codigo_materia_prima, Nothing)
            numero_lote = dr("NUMERO_LOTE").ToString
            peso_neto = dr("PESO_NETO")
            ' The supplier number is read only for materials kept in stock per supplier. For other
            ' materials, Integer.MinValue marks it as absent and the column is not read at all.
            If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(codigo_materia_prima) Then
                numero_proveedor = dr("NUMERO_PROVEEDOR")
            Else
                numero_proveedor = Integer.MinValue
            End If
            ' F_ALTA is kept so the origin warehouse query can compare FECHA_INICIO with the
            ' moment the ticket was first recorded.
            fecha_alta = Convert.ToDateTime(dr("F_ALTA"))

            ' The reader is closed before the warehouse queries below run on trs.Connection.
            dr.Close()

        End Using

        ' Builds the origin warehouse row. The warehouse number is narrowed to Short for the
        ' NUMERO_ALMACEN parameter and column, and a number above 32767 would overflow here.
        If tipo_procedencia = TiposProcedenciaTiqueBasculaENUM.Almacen Then

            Dim numero_almacen_procedencia_tipado As Short = CShort(numero_procedencia)

            Dim material_maneja_stock_por_proveedor As Boolean

            ' The origin gets an item row only when this query's scalar result is positive, and
            ' FECHA_INICIO must be on or before the ticket's F_ALTA.
            Using cmd As New SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES " &
                                                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                                                 "AND CODIGO = @CODIGO " &
                                                                 "AND NUMERO_ALMACEN = @NUMERO_ALMACEN " &
                                                                 "AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen_procedencia_tipado)
                cmd.Parameters.AddWithValue("@F_ALTA", fecha_alta)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    material_maneja_stock_por_proveedor = True
                Else
                    material_maneja_stock_por_proveedor = False
                End If
            End Using

            If material_maneja_stock_por_proveedor Then
                Dim row As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = ds.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                ' RENGLON numbers the rows in the order they are added, so the origin row is 1,
                ' and a destination row becomes 1 or 2 depending on whether the origin added one.
                row.RENGLON = ds.ASIENTOS_STOCK_ITEMS.Count + 1
                row.CODIGO = codigo_materia_prima
                row.DESCRIPCION = descripcion_materia_prima
                row.UNIDAD_MEDIDA = unidad_medida_materia_prima
                row.NUMERO_ALMACEN = numero_almacen_procedencia_tipado
                row.NUMERO_LOTE = numero_lote
                row.NUMERO_PROVEEDOR = numero_proveedor

                ' A positive net weight leaves the origin warehouse, while a negative one enters
                ' it with the sign removed. For example, 1500 gives EGRESO 1500 and INGRESO 0, and
                ' -200 gives INGRESO 200 and EGRESO 0. A zero weight falls into the Else branch
                ' and writes 0 to both.
                If peso_neto > 0 Then
                    row.CANTIDAD_INGRESO = 0
                    row.CANTIDAD_EGRESO = peso_neto
                Else
                    row.CANTIDAD_INGRESO = peso_neto * -1
                    row.CANTIDAD_EGRESO = 0
                End If

                row.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(codigo_materia_prima, Nothing)
                row.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_materia_prima, Nothing)
                ' The origin row's text names the destination, and the destination row mirrors it
                ' with "DESDE" and the origin name.
                row.OBSERVACIONES = "PARA " & nombre_almacen_destino

                ds.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(row)
            End If
        End If

        ' Builds the destination warehouse row, mirroring the origin one with the direction of the
        ' weight reversed. Here FECHA_INICIO is compared with the current time instead of F_ALTA.
        If tipo_destino_tique_bascula = TiposDestinoTiqueBasculaENUM.Almacen Then

            Dim numero_almacen_destino_tipado As Short = CShort(numero_almacen_destino)

            Dim material_maneja_stock_por_proveedor As Boolean

            Using cmd As New SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES " &
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                         "AND CODIGO = @CODIGO " &
                                         "AND NUMERO_ALMACEN = @NUMERO_ALMACEN " &
                                         "AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen_destino_tipado)
                cmd.Parameters.AddWithValue("@F_ALTA", Now)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    material_maneja_stock_por_proveedor = True
                Else
                    material_maneja_stock_por_proveedor = False
                End If
            End Using

            If material_maneja_stock_por_proveedor Then
                Dim row As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = ds.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                row.RENGLON = ds.ASIENTOS_STOCK_ITEMS.Count + 1
                ' The destination row is booked under the destination material code, so the stock
                ' that arrives can carry a different code from the stock that leaves. The unit,
                ' lot, price and cost date still come from the origin material, and the
                ' description is the ticket's OBSERVACIONES.
                row.CODIGO = codigo_materia_prima_destino
                row.DESCRIPCION = observaciones
                row.UNIDAD_MEDIDA = unidad_medida_materia_prima
                row.NUMERO_ALMACEN = numero_almacen_destino_tipado
                row.NUMERO_LOTE = numero_lote
                ' The supplier number is kept only when the destination material is also tracked
                ' per supplier.
                If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(codigo_materia_prima_destino) Then
                    row.NUMERO_PROVEEDOR = numero_proveedor
                Else
                    row.NUMERO_PROVEEDOR = Integer.MinValue
                End If
                ' The signs are the opposite of the origin row's: 1500 enters the destination as
                ' INGRESO 1500, and -200 leaves it as EGRESO 200, so the two rows of a
                ' warehouse-to-warehouse ticket mirror each other.
                If peso_neto > 0 Then
                    row.CANTIDAD_INGRESO = peso_neto
                    row.CANTIDAD_EGRESO = 0
                Else
                    row.CANTIDAD_INGRESO = 0
                    row.CANTIDAD_EGRESO = peso_neto * -1
                End If

                row.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(codigo_materia_prima, Nothing)
                row.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_materia_prima, Nothing)
                row.OBSERVACIONES = "DESDE " & nombre_almacen_procedencia

                ds.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(row)
            End If
        End If

        ' With no item row there is no stock movement to record, so no entry is inserted.
        If ds.ASIENTOS_STOCK_ITEMS.Rows.Count > 0 Then

            Dim numero_cliente_a_insertar As Integer

            ' Only a supplier origin fills numero_cliente_a_insertar, and only a customer
            ' destination fills numero_proveedor_a_insertar; every other case passes
            ' Integer.MinValue. Since item rows come only from warehouse sides, these numbers are
            ' set only for mixed tickets, such as supplier to warehouse.
            If tipo_procedencia = TiposProcedenciaTiqueBasculaENUM.Proveedor Then
                numero_cliente_a_insertar = numero_procedencia
            Else
                numero_cliente_a_insertar = Integer.MinValue
            End If

            Dim numero_proveedor_a_insertar As Integer

            If tipo_destino_tique_bascula = TiposDestinoTiqueBasculaENUM.Cliente Then
                numero_proveedor_a_insertar = numero_almacen_destino
            Else
                numero_proveedor_a_insertar = Integer.MinValue
            End If

            ' The movement type PesajeInterno and registro form the same pair that UPDATE, DELETE
            ' and UPDATE_ANULAR pass to oASIENTOS_STOCK.SELECT_REGISTRO when they look for the
            ' entry to remove. A ticket with no number is passed as Integer.MinValue.
            oASIENTOS_STOCK.INSERT(trs,
                                   TiposMovimientosStockENUM.PesajeInterno,
                                   registro,
                                   fecha,
                                   "BI",
                                   "X",
                                   numero_bascula,
                                   numero_tique,
                                   numero_proveedor_a_insertar,
                                   numero_cliente_a_insertar,
                                   99,
                                   "",
                                   "",
                                   Integer.MinValue,
                                   observaciones,
                                   Short.MinValue,
                                   Integer.MinValue,
                                   ds)
        End If

    End Sub
    ''' <summary>
    ''' ToString turns a NULL lot into an empty string, but a missing row still makes dr(0) throw,
    ''' because Read is not checked.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOTE(ByVal registro As Integer) As String

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd = New SqlClient.SqlCommand("SELECT NUMERO_LOTE FROM TIQUES_BASCULA_INTERNOS " &
                                                       "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                                       " AND REGISTRO = " & registro, cn)


                Dim dr = cmd.ExecuteReader

                dr.Read()

                SELECT_NUMERO_LOTE = dr(0).ToString

                dr.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Renames a material code on every ticket of this company that uses it as the origin material,
    ''' annulled tickets included. CODIGO_MATERIA_PRIMA_DESTINO and existing stock entries are left
    ''' unchanged.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction,
                                         ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

        Using cmd = New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA_INTERNOS " &
                                             "SET CODIGO_MATERIA_PRIMA = @CODIGO_NUEVO " &
                                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                             "AND CODIGO_MATERIA_PRIMA = @CODIGO_VIEJO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)

            cmd.ExecuteNonQuery()

        End Using
    End Sub
    ''' <summary>
    ''' Returns the initial ticket linked to registro, or Integer.MinValue when the link is NULL or
    ''' 0 or the ticket does not exist; this is the same mapping DELETE uses. It runs on its own
    ''' connection, outside any transaction.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_TIQUE_BASCULA_INICIAL(ByVal registro As Integer) As Integer

        Dim registro_tique_bascula_inicial As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim SQL As String

            SQL = "SELECT ISNULL(REGISTRO_TIQUE_BASCULA_INICIAL, 0) " &
                  "FROM TIQUES_BASCULA_INTERNOS " &
                  "WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT " &
                  "AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"

            Using cmd = New SqlClient.SqlCommand(SQL, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                registro_tique_bascula_inicial = cmd.ExecuteScalar
                If registro_tique_bascula_inicial = 0 Then registro_tique_bascula_inicial = Integer.MinValue
            End Using
        End Using

        Return registro_tique_bascula_inicial
    End Function

End Class
