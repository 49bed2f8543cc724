' Keeps, per REGISTRO_CUIT, the five formula strings of a sales tax code in
' TABLA_IMPUESTOS_VENTAS_OTROS, along with the IVA and IIBB conditions tied to that code in two
' child tables. CREATE, INSERT, UPDATE and DELETE run on the caller's SqlTransaction, so a header
' row and its condition rows are written or removed together only when the caller commits. EXISTE
' and the SELECT_FORMULA_* functions each open their own short-lived connection instead. Every
' statement stamps or filters rows by the REGISTRO_CUIT value in scope plus the Short tax code,
' which together form the table's primary key. UPDATE rewrites the condition lists by deleting
' them and inserting again, so the DataTables it receives are the full new lists, not a set of
' changes.
Imports TelvoRo.DataSetTABLA_IMPUESTOS_VENTAS
Imports TelvoRo.DataSetTABLA_IMPUESTOS_VENTAS.TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable
Imports TelvoRo.DataSetTABLA_IMPUESTOS_VENTAS.TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable
Imports System.Data.SqlClient

Public Class oTABLA_IMPUESTOS_VENTAS_OTROS
    ''' <summary>
    ''' Public query that joins each formula row to its parent TABLA_IMPUESTOS_VENTAS row on both
    ''' REGISTRO_CUIT and CODIGO. The INNER JOIN drops formula rows with no parent. The LEFT JOIN
    ''' keeps rows whose TIPO_JURISDICCION_IIBB has no TIPOS_PROVINCIA match, and for those
    ''' DESCRIPCION_TIPO_PROVINCIA comes back NULL. There is no WHERE clause, so rows of every
    ''' REGISTRO_CUIT are returned unless a filter is appended.
    ''' </summary>
    Public Shared SQL As String = "SELECT 
                                  TABLA_IMPUESTOS_VENTAS_OTROS.*, 
                                  TABLA_IMPUESTOS_VENTAS.DESCRIPCION,
                                  TABLA_IMPUESTOS_VENTAS.TIPO_JURISDICCION_IIBB,
                                  TABLA_IMPUESTOS_VENTAS.JURISDICCION_MUNICIPAL,
                                  TIPOS_PROVINCIA.NOMBRE AS DESCRIPCION_TIPO_PROVINCIA 
                                  FROM TABLA_IMPUESTOS_VENTAS_OTROS 
                                  INNER JOIN TABLA_IMPUESTOS_VENTAS ON 
                                  TABLA_IMPUESTOS_VENTAS.REGISTRO_CUIT = TABLA_IMPUESTOS_VENTAS_OTROS.REGISTRO_CUIT AND 
                                  TABLA_IMPUESTOS_VENTAS.CODIGO = TABLA_IMPUESTOS_VENTAS_OTROS.CODIGO 
                                  LEFT JOIN TIPOS_PROVINCIA ON 
                                  TIPOS_PROVINCIA.CODIGO = TABLA_IMPUESTOS_VENTAS.TIPO_JURISDICCION_IIBB"

    '--------------------------------------------------------------
    ' Crea la tabla tabla_impuestos_ventas_otros
    '--------------------------------------------------------------
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' CODIGO is SMALLINT to match the Short code used by every method here. Because it is part
        ' of the primary key, SQL Server will not let it hold NULL even without NOT NULL, and the
        ' key allows one formula row per REGISTRO_CUIT and code. F_MODI stays NULL until UPDATE
        ' sets it.
        Dim sql As String = "CREATE TABLE TABLA_IMPUESTOS_VENTAS_OTROS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           CODIGO SMALLINT, 
                           FORMULA_PORCIVA NVARCHAR(255), 
                           FORMULA_BASE NVARCHAR(255), 
                           FORMULA_ALICUOTA NVARCHAR(255), 
                           FORMULA_IMPORTE NVARCHAR(255), 
                           FORMULA_INCLUIR NVARCHAR(255), 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_TABLA_IMPUESTOS_VENTAS_OTROS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"
        ' The command gets both the transaction's connection and the transaction itself, because
        ' SqlClient refuses to run a command on a connection with a pending transaction unless the
        ' command's Transaction is set.
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--------------------------------------------------------------
    ' Inserta las formulas de un impuesto y sus condiciones de IVA e IIBB
    '--------------------------------------------------------------
    Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                               ByVal codigo As Short,
                               ByVal formula_porciva As String,
                               ByVal formula_base As String,
                               ByVal formula_alicuota As String,
                               ByVal formula_importe As String,
                               ByVal formula_incluir As String,
                               ByVal dtTABLA_IMPUESTOS_CONDICION_IVA As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable,
                               ByVal dtTABLA_IMPUESTOS_CONDICION_IIBB As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable)


        ' The header row is written first, so a second INSERT with the same REGISTRO_CUIT and code
        ' breaks the primary key and raises a SqlException before any condition row is written.
        ' Only F_ALTA is stamped here; F_MODI is left NULL.
        Using cmd As New SqlCommand("INSERT INTO TABLA_IMPUESTOS_VENTAS_OTROS (REGISTRO_CUIT, CODIGO, FORMULA_PORCIVA, FORMULA_BASE, FORMULA_ALICUOTA, FORMULA_IMPORTE, FORMULA_INCLUIR, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @FORMULA_PORCIVA, @FORMULA_BASE, @FORMULA_ALICUOTA, @FORMULA_IMPORTE, @FORMULA_INCLUIR, @F_ALTA, @USUARIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@FORMULA_PORCIVA", formula_porciva)
            cmd.Parameters.AddWithValue("@FORMULA_BASE", formula_base)
            cmd.Parameters.AddWithValue("@FORMULA_ALICUOTA", formula_alicuota)
            cmd.Parameters.AddWithValue("@FORMULA_IMPORTE", formula_importe)
            cmd.Parameters.AddWithValue("@FORMULA_INCLUIR", formula_incluir)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            ' The user stamped here comes from mDB.USUARIO, whereas UPDATE stamps the USUARIO
            ' value in scope.
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' A Nothing table skips the IVA conditions entirely, and an empty table inserts none.
        ' Otherwise each row becomes one insert keyed by the same REGISTRO_CUIT and code as the
        ' header. For example, three rows holding TIPO_CONDICION_IVA 1, 4 and 5 produce three
        ' child rows for this code.
        If dtTABLA_IMPUESTOS_CONDICION_IVA IsNot Nothing Then
            For Each row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow In dtTABLA_IMPUESTOS_CONDICION_IVA.Rows
                ' A new command is built and disposed for each row; only TIPO_CONDICION_IVA
                ' changes between iterations.
                Using cmd As SqlCommand = New SqlCommand("INSERT INTO TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA (REGISTRO_CUIT, CODIGO, TIPO_CONDICION_IVA) VALUES (@REGISTRO_CUIT, @CODIGO, @TIPO_CONDICION_IVA)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    cmd.Parameters.AddWithValue("@TIPO_CONDICION_IVA", row.TIPO_CONDICION_IVA)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If

        ' Follows the same pattern as the IVA block, writing TIPO_CONDICION_IIBB values to the
        ' IIBB child table once all IVA rows are in.
        If dtTABLA_IMPUESTOS_CONDICION_IIBB IsNot Nothing Then
            For Each row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow In dtTABLA_IMPUESTOS_CONDICION_IIBB.Rows
                Using cmd As SqlCommand = New SqlCommand("INSERT INTO TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB (REGISTRO_CUIT, CODIGO, TIPO_CONDICION_IIBB) VALUES (@REGISTRO_CUIT, @CODIGO, @TIPO_CONDICION_IIBB)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    cmd.Parameters.AddWithValue("@TIPO_CONDICION_IIBB", row.TIPO_CONDICION_IIBB)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces a tax code's formulas and its whole condition lists in three phases: update the
    ''' header row, delete every IVA and IIBB condition of the code, then insert the rows of the
    ''' given tables. For example, stored IVA conditions {1, 2} and a table holding {2, 3} leave
    ''' exactly {2, 3}, while passing Nothing leaves no IVA conditions at all. All phases share trs,
    ''' so the caller can roll them back as a unit.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                             ByVal codigo As Short,
                             ByVal formula_porciva As String,
                             ByVal formula_base As String,
                             ByVal formula_alicuota As String,
                             ByVal formula_importe As String,
                             ByVal formula_incluir As String,
                             ByVal dtTABLA_IMPUESTOS_CONDICION_IVA As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable,
                             ByVal dtTABLA_IMPUESTOS_CONDICION_IIBB As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable)

        ' Only the formula columns, F_MODI and USUARIO are set; REGISTRO_CUIT, CODIGO and F_ALTA
        ' keep their stored values.
        Dim SQL As String = "UPDATE 
                                      TABLA_IMPUESTOS_VENTAS_OTROS 
                                      SET 
                                      FORMULA_PORCIVA = @FORMULA_PORCIVA, 
                                      FORMULA_ALICUOTA = @FORMULA_ALICUOTA, 
                                      FORMULA_BASE = @FORMULA_BASE, 
                                      FORMULA_IMPORTE = @FORMULA_IMPORTE, 
                                      FORMULA_INCLUIR = @FORMULA_INCLUIR, 
                                      F_MODI = @F_MODI, 
                                      USUARIO = @USUARIO 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      CODIGO = @CODIGO"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@FORMULA_PORCIVA", formula_porciva)
            cmd.Parameters.AddWithValue("@FORMULA_BASE", formula_base)
            cmd.Parameters.AddWithValue("@FORMULA_ALICUOTA", formula_alicuota)
            cmd.Parameters.AddWithValue("@FORMULA_IMPORTE", formula_importe)
            cmd.Parameters.AddWithValue("@FORMULA_INCLUIR", formula_incluir)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using


        ' Both child tables are cleared first so the inserts below do not duplicate conditions
        ' that appear in both the old and the new lists.
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As SqlCommand = New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

        ' Uses the same insertion logic as INSERT. Because of the deletes above, these rows become
        ' the complete IVA list for the code.
        If dtTABLA_IMPUESTOS_CONDICION_IVA IsNot Nothing Then
            For Each row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow In dtTABLA_IMPUESTOS_CONDICION_IVA.Rows
                Using cmd As SqlCommand = New SqlCommand("INSERT INTO TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA (REGISTRO_CUIT, CODIGO, TIPO_CONDICION_IVA) VALUES (@REGISTRO_CUIT, @CODIGO, @TIPO_CONDICION_IVA)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    cmd.Parameters.AddWithValue("@TIPO_CONDICION_IVA", row.TIPO_CONDICION_IVA)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If

        ' Likewise, these rows become the complete IIBB list for the code.
        If dtTABLA_IMPUESTOS_CONDICION_IIBB IsNot Nothing Then
            For Each row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow In dtTABLA_IMPUESTOS_CONDICION_IIBB.Rows
                Using cmd As SqlCommand = New SqlCommand("INSERT INTO TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB (REGISTRO_CUIT, CODIGO, TIPO_CONDICION_IIBB) VALUES (@REGISTRO_CUIT, @CODIGO, @TIPO_CONDICION_IIBB)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    cmd.Parameters.AddWithValue("@TIPO_CONDICION_IIBB", row.TIPO_CONDICION_IIBB)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes a tax code's formula row and all of its IVA and IIBB condition rows inside trs; the
    ''' parent TABLA_IMPUESTOS_VENTAS row is not touched. A code that does not exist simply affects
    ''' no rows and raises no error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As Short)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As SqlCommand = New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As SqlCommand = New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    '--------------------------------------------------------------
    ' Funcion que retorna TRUE si el impuesto existe dado un codigo
    '--------------------------------------------------------------
    Public Shared Function EXISTE(ByVal codigo As Short) As Boolean
        ' Opens its own connection rather than taking a transaction, so this check is not part of
        ' any caller's write.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                ' COUNT(*) can only be 0 or 1 because REGISTRO_CUIT and CODIGO form the primary
                ' key; Convert.ToInt32 unboxes the scalar for the comparison.
                If Convert.ToInt32(cmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    '--------------------------------------------------------------
    ' Funcion que retorna la formula porciva dado un codigo de impuesto
    '--------------------------------------------------------------
    Public Shared Function SELECT_FORMULA_PORCIVA(codigo As Short) As String
        ' Reads one formula column for the code under the current REGISTRO_CUIT on a private
        ' connection, and returns its result by assigning to the function name rather than using
        ' Return.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim SQL As String = "SELECT FORMULA_PORCIVA FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

            Using cmd As SqlCommand = New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                If reader.Read Then
                    ' A NULL column arrives as DBNull.Value, whose ToString is an empty string. So
                    ' a stored NULL and an unknown code both yield "", and callers cannot tell
                    ' them apart.
                    SELECT_FORMULA_PORCIVA = reader.Item(0).ToString
                Else
                    SELECT_FORMULA_PORCIVA = ""
                End If

                ' The reader is closed explicitly, since it is not inside a Using block of its
                ' own.
                reader.Close()
            End Using
        End Using
    End Function


    '--------------------------------------------------------------
    ' Funcion que retorna la formula base dado un codigo de impuesto
    '--------------------------------------------------------------
    Public Shared Function SELECT_FORMULA_BASE(codigo As Short) As String
        ' Does the same lookup as SELECT_FORMULA_PORCIVA, applied to FORMULA_BASE, and returns ""
        ' both for a NULL value and for an unknown code.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim SQL As String = "SELECT FORMULA_BASE FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

            Using cmd As SqlCommand = New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                If reader.Read Then
                    SELECT_FORMULA_BASE = reader.Item(0).ToString
                Else
                    SELECT_FORMULA_BASE = ""
                End If

                reader.Close()
            End Using
        End Using
    End Function

    '--------------------------------------------------------------
    ' Funcion que retorna la formula alicuota dado un codigo de impuesto
    '--------------------------------------------------------------
    Public Shared Function SELECT_FORMULA_ALICUOTA(codigo As Short) As String
        ' Does the same lookup for FORMULA_ALICUOTA, with the same "" result when the value is
        ' missing.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim SQL As String = "SELECT FORMULA_ALICUOTA FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

            Using cmd As SqlCommand = New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                If reader.Read Then
                    SELECT_FORMULA_ALICUOTA = reader.Item(0).ToString
                Else
                    SELECT_FORMULA_ALICUOTA = ""
                End If

                reader.Close()
            End Using
        End Using
    End Function

    '--------------------------------------------------------------
    ' Funcion que retorna la formula importe dado un codigo de impuesto
    '--------------------------------------------------------------
    Public Shared Function SELECT_FORMULA_IMPORTE(codigo As Short) As String
        ' Does the same lookup for FORMULA_IMPORTE, with the same "" result when the value is
        ' missing.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim SQL As String = "SELECT FORMULA_IMPORTE FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

            Using cmd As SqlCommand = New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                If reader.Read Then
                    SELECT_FORMULA_IMPORTE = reader.Item(0).ToString
                Else
                    SELECT_FORMULA_IMPORTE = ""
                End If

                reader.Close()
            End Using
        End Using
    End Function

    '--------------------------------------------------------------
    ' Funcion que retorna la formula incluir dado un codigo de impuesto
    '--------------------------------------------------------------
    Public Shared Function SELECT_FORMULA_INCLUIR(codigo As Short) As String
        ' Does the same lookup for FORMULA_INCLUIR, with the same "" result when the value is
        ' missing.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim SQL As String = "SELECT FORMULA_INCLUIR FROM TABLA_IMPUESTOS_VENTAS_OTROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

            Using cmd As SqlCommand = New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim reader As SqlDataReader = cmd.ExecuteReader()

                If reader.Read Then
                    SELECT_FORMULA_INCLUIR = reader.Item(0).ToString
                Else
                    SELECT_FORMULA_INCLUIR = ""
                End If

                reader.Close()
            End Using
        End Using
    End Function
End Class
