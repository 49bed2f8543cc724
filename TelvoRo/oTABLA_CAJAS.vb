''' <summary>
''' Keeps the TABLA_CAJAS list of cajas for the shared REGISTRO_CUIT value: it creates and seeds the
''' table, adds, edits and removes cajas, and reads single fields back. Each caja carries a
''' NUMERO_CIERRE counter that starts at 1 on INSERT, and oCIERRES_CAJA.INSERT raises it by one
''' through UPDATE_CONTADOR_MAS_UNO for each closure it records. Methods that take a transaction
''' write through the caller's connection, while DELETE and the lookups open and dispose their own.
''' INIT_CUITS reassigns the shared REGISTRO_CUIT as it loops, which changes what every method here
''' reads afterward.
''' </summary>
Public Class oTABLA_CAJAS

    Public Shared ReadOnly Property SQL() As String
        Get
            ' STR pads the number to ten characters and LTRIM strips the padding, so caja 3
            ' described as 'CAJA 3' gives TEXTO_BUSCAR '3 CAJA 3'. Under SQL Server's default
            ' concatenation, a NULL DESCRIPCION makes TEXTO_BUSCAR NULL. The LEFT JOIN keeps cajas
            ' whose NUMERO_LOCAL has no TABLA_LOCALES row, with DESCRIPCION_LOCAL NULL.
            Return "SELECT *, " & _
                            "LTRIM(STR(TABLA_CAJAS.NUMERO)) + ' ' + TABLA_CAJAS.DESCRIPCION AS TEXTO_BUSCAR, " & _
                            "TABLA_LOCALES.DESCRIPCION AS DESCRIPCION_LOCAL " & _
                   "FROM TABLA_CAJAS " & _
                   "LEFT JOIN TABLA_LOCALES ON TABLA_LOCALES.NUMERO = TABLA_CAJAS.NUMERO_LOCAL"
        End Get
    End Property


    ' *****************************************************************************************
    ' ESTRUCTURA DE TABLA
    ' *****************************************************************************************
    Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)

        ' creo la tabla
        Dim sql_texto As String = "CREATE TABLE TABLA_CAJAS (" & _
                                    "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                    "NUMERO SMALLINT NOT NULL, " & _
                                    "DESCRIPCION NVARCHAR(50), " & _
                                    "NUMERO_CIERRE INT, " & _
                                    "NUMERO_LOCAL TINYINT, " & _
                                    "F_ALTA DATETIME, " & _
                                    "F_MODI DATETIME, " & _
                                    "USUARIO NVARCHAR(30), " & _
                                    "CONSTRAINT PK_TABLA_CAJAS PRIMARY KEY (REGISTRO_CUIT, NUMERO)" & _
                                    ")"
        ' creo comando para crear tabla
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' The table is created and seeded in one transaction. TABLA_CUITS must already exist
            ' and be readable there, and the caller can roll back the creation and the seed rows
            ' together.
            cmd.ExecuteNonQuery()
        End Using

        ' lo inicializo
        INIT_CUITS(trs)

    End Sub
    ' ----------------------------------------------------------------------------------------


    ' *****************************************************************************************
    ' FUNCIONES DE ISELECT
    ' *****************************************************************************************
    Public Shared Function EXISTE(ByVal numero As Int16) As Boolean
        Dim resultado As Boolean
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CAJAS " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                ' Convert.ToInt32 reads the COUNT(*) result, and any count above 0 means the caja
                ' exists for the current REGISTRO_CUIT.
                If Convert.ToInt32(cmd2.ExecuteScalar) > 0 Then
                    resultado = True
                Else
                    resultado = False
                End If
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COUNT() As Long
        Dim cant As Integer
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CAJAS " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                ' The count is held in an Integer and widened to Long on return.
                cant = cmd2.ExecuteScalar
            End Using
        End Using
        Return cant
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal numero As Int16) As String
        Dim descripcion As String
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_CAJAS " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                Dim dr As SqlClient.SqlDataReader = cmd2.ExecuteReader
                If dr.Read Then
                    ' The column is looked up by name. A NULL DESCRIPCION becomes an empty string
                    ' through DBNull's ToString, so a caja with no description and a missing caja
                    ' both return an empty string.
                    descripcion = dr("descripcion").ToString
                Else
                    descripcion = ""
                End If
            End Using
        End Using
        Return descripcion
    End Function


    ' *****************************************************************************************
    ' FUNCIONES DE INSERT
    Public Shared Sub [INSERT](ByVal trs As SqlClient.SqlTransaction, _
                               ByVal numero As Int16, _
                               ByVal descripcion As String, _
                               ByVal numero_local As Byte)

        ' inserto
        Dim sql_texto As String = "INSERT INTO TABLA_CAJAS (" & _
                            "REGISTRO_CUIT, " & _
                            "NUMERO, " & _
                            "DESCRIPCION, " & _
                            "NUMERO_CIERRE, " & _
                            "NUMERO_LOCAL, " & _
                            "F_ALTA, " & _
                            "USUARIO" & _
                            ") " & _
                            "VALUES (" & _
                            "@REGISTRO_CUIT, " & _
                            "@NUMERO, " & _
                            "@DESCRIPCION, " & _
                            "@NUMERO_CIERRE, " & _
                            "@NUMERO_LOCAL, " & _
                            "@F_ALTA, " & _
                            "@USUARIO" & _
                            ")"
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Every new caja starts its closure counter at 1; after two closures are recorded
            ' through oCIERRES_CAJA.INSERT, it reads 3. A second INSERT with the same
            ' REGISTRO_CUIT and NUMERO breaks the primary key, and the server raises an error.
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE", 1)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub


    ' *****************************************************************************************
    ' FUNCIONES DE UPDATE
    Public Shared Sub [UPDATE](ByVal trs As SqlClient.SqlTransaction, _
                               ByVal numero As Int16, _
                               ByVal descripcion As String, _
                               ByVal numero_local As Byte)
            ' Only DESCRIPCION, NUMERO_LOCAL, F_MODI and USUARIO change, so NUMERO_CIERRE and
            ' F_ALTA are kept. A number with no row updates nothing and raises no error.
            Using cmd2 As New SqlClient.SqlCommand("UPDATE TABLA_CAJAS SET " & _
                                                  "DESCRIPCION = @DESCRIPCION, " & _
                                                  "NUMERO_LOCAL = @NUMERO_LOCAL, " & _
                                                  "F_MODI = @F_MODI, " & _
                                                  "USUARIO = @USUARIO " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND NUMERO = @NUMERO", trs.Connection, trs)

                cmd2.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd2.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd2.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd2.Parameters.AddWithValue("@USUARIO", USUARIO)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                cmd2.ExecuteNonQuery()
            End Using
    End Sub


    ' *****************************************************************************************
    ' FUNCIONES DE DELETE
    Public Shared Sub [DELETE](ByVal numero As Int16)
        ' Runs on its own connection outside any transaction and removes only the TABLA_CAJAS row.
        ' CIERRES_CAJA rows that name this caja stay, and they then drop out of
        ' oCIERRES_CAJA.SQL's inner join.
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()

            Using cmd2 As New SqlClient.SqlCommand("DELETE FROM TABLA_CAJAS " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                cmd2.ExecuteNonQuery()
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Removes only the cajas of the current REGISTRO_CUIT, inside the caller's transaction.
    ''' </summary>
    Public Shared Sub DELETE_ALL(ByVal trs As SqlClient.SqlTransaction)
        Using cmd2 As New SqlClient.SqlCommand("DELETE FROM TABLA_CAJAS " & _
                                               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd2.ExecuteNonQuery()
        End Using
    End Sub


    Public Shared Sub INIT_CUITS(ByVal trs As SqlClient.SqlTransaction)
        ' creo los punto de venta de cada CUITs
        Dim dt As DataTable
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_CUITS", trs.Connection)
            ' The select command must be enlisted in the transaction by hand. SqlClient refuses to
            ' run a command on a connection with a pending local transaction unless the command is
            ' part of it.
            da.SelectCommand.Transaction = trs
            dt = New DataTable
            da.Fill(dt)
            For Each dr As DataRow In dt.Rows
                ' INSERT reads the shared REGISTRO_CUIT, so setting it here sends each insert to
                ' this row's REGISTRO. After the loop it keeps the last row's value; with an empty
                ' TABLA_CUITS it is left unchanged and no caja is created.
                REGISTRO_CUIT = dr("REGISTRO")

                ' Each REGISTRO gets caja 1, named 'CAJA 1', with NUMERO_LOCAL 0 and a closure
                ' counter of 1.
                INSERT(trs, 1, "CAJA 1", 0)

            Next
        End Using
    End Sub


    Public Shared Function SELECT_NUMERO_CIERRE(ByVal numero As Int16) As Integer
        Dim numero_cierre As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_CIERRE FROM TABLA_CAJAS " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' With no matching caja, ExecuteScalar returns Nothing and CInt turns it into 0.
                numero_cierre = CInt(cmd.ExecuteScalar)
            End Using
        End Using
        Return numero_cierre
    End Function

    Public Shared Sub UPDATE_CONTADOR_MAS_UNO(ByVal trs As SqlClient.SqlTransaction, _
                                              ByVal numero As Int16)
        ' The server does the increment in one statement, so no prior read is needed and the
        ' change stays inside the caller's transaction. A NULL NUMERO_CIERRE stays NULL, and a
        ' caja number with no row changes nothing.
        Dim sql_texto As String = "UPDATE TABLA_CAJAS SET " & _
                            "NUMERO_CIERRE = NUMERO_CIERRE + 1 " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                            "AND NUMERO = @NUMERO"
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.ExecuteNonQuery()
        End Using
    End Sub


    Public Shared Function SELECT_NUMERO_LOCAL(ByVal numero As Int16) As Byte
        Dim numero_local As Byte
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL FROM TABLA_CAJAS " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                ' With no matching caja, the result is 0.
                numero_local = cmd2.ExecuteScalar
            End Using
        End Using
        Return numero_local
    End Function


End Class
