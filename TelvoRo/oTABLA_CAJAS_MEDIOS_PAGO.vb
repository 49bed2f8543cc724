''' <summary>
''' Payment methods each register accepts. There is one row per company, register NUMERO and method
''' CODIGO, and the primary key forbids repeats.
''' </summary>
Public Class oTABLA_CAJAS_MEDIOS_PAGO

    ' *****************************************************************************************
    ' ESTRUCTURA DE TABLA
    ' *****************************************************************************************
    Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)

        ' creo la tabla
        Dim sql_texto As String = "CREATE TABLE TABLA_CAJAS_MEDIOS_PAGO (" & _
                                    "REGISTRO_CUIT INT NOT NULL, " & _
                                    "NUMERO SMALLINT NOT NULL, " & _
                                    "CODIGO SMALLINT NOT NULL, " & _
                                    "F_ALTA DATETIME, " & _
                                    "F_MODI DATETIME, " & _
                                    "USUARIO NVARCHAR(30), " & _
                                    "CONSTRAINT PK_TABLA_CAJAS_MEDIOS_PAGO PRIMARY KEY (REGISTRO_CUIT, NUMERO, CODIGO)" & _
                                    ")"
        ' creo comando para crear tabla
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' Runs inside the caller's transaction, so a rollback of trs also drops the new table.
            ' No column ties NUMERO to TABLA_CAJAS, so a method can be stored for a register
            ' number that has no row there.
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ' ----------------------------------------------------------------------------------------


    ' *****************************************************************************************
    ' FUNCIONES DE INSERT
    ' *****************************************************************************************
    Public Shared Sub [INSERT](ByVal trs As SqlClient.SqlTransaction, _
                               ByVal numero As Int16, _
                               ByVal codigo As Integer)
        ' Inserting a pair that already exists violates PK_TABLA_CAJAS_MEDIOS_PAGO and raises
        ' SqlException; EXISTE can be checked first to avoid it. codigo must fit in SMALLINT,
        ' -32768 to 32767, or the insert fails.
        Dim sql_texto As String = "INSERT INTO TABLA_CAJAS_MEDIOS_PAGO (" & _
                            "REGISTRO_CUIT, " & _
                            "NUMERO, " & _
                            "CODIGO, " & _
                            "F_ALTA, " & _
                            "USUARIO" & _
                            ") " & _
                            "VALUES (" & _
                            "@REGISTRO_CUIT, " & _
                            "@NUMERO, " & _
                            "@CODIGO, " & _
                            "@F_ALTA, " & _
                            "@USUARIO" & _
                            ")"
        ' Both the connection and the transaction come from trs, so the row is kept only if the
        ' caller commits trs. EXISTE and SELECT_COUNT use their own connections and take no part
        ' in trs.
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' The company comes from the shared REGISTRO_CUIT as it stands at call time, not from
            ' a parameter, so it must already be set to the intended company before this call.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            ' codigo is an Integer here but an Int16 in EXISTE. A value outside the SMALLINT range
            ' cannot be checked through EXISTE before this insert, and the server rejects it here.
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' F_ALTA uses the client clock. No method in this class updates a row, so F_MODI stays
            ' NULL.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Runs on its own connection and does not join any open transaction. The filter includes
    ''' REGISTRO_CUIT, so a pair under another company does not count.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Int16, ByVal codigo As Int16) As Boolean
        ' The answer reflects committed rows as seen by a separate connection, so a later insert
        ' in another transaction can still hit the primary key.
        Dim resultado As Boolean
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CAJAS_MEDIOS_PAGO " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO" & _
                                                    " AND CODIGO = @CODIGO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                cmd2.Parameters.AddWithValue("@CODIGO", codigo)
                ' Because the filter covers all three key columns, COUNT(*) can only be 0 or 1
                ' here.
                If Convert.ToInt32(cmd2.ExecuteScalar) > 0 Then
                    resultado = True
                Else
                    resultado = False
                End If
            End Using
        End Using
        Return resultado
    End Function


    ' *****************************************************************************************
    ' FUNCIONES DE ISELECT
    ' *****************************************************************************************
    Public Shared Function SELECT_COUNT(ByVal numero As Int16) As Integer
        ' Counts the payment methods of one register for the current company. An unknown register
        ' and a register with no methods both give 0.
        Dim valor As Integer
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Using cmd2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CAJAS_MEDIOS_PAGO " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                ' COUNT(*) comes back as an Integer boxed in an Object and is converted implicitly
                ' into valor.
                valor = cmd2.ExecuteScalar
            End Using
        End Using
        Return valor
    End Function

    ' *****************************************************************************************
    ' FUNCIONES DE DELETE
    ' *****************************************************************************************
    Public Shared Sub [DELETE_PAGO](ByVal numero As Int16, ByVal codigo As Integer)
        ' Uses its own connection with no transaction, so the delete takes effect at once and
        ' cannot be rolled back with other work done through a trs.
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            ' When no row matches, nothing is deleted and no error is raised, so callers cannot
            ' tell from this method whether the pair existed.
            Using cmd2 As New SqlClient.SqlCommand("DELETE FROM TABLA_CAJAS_MEDIOS_PAGO " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                   " AND NUMERO = @NUMERO" & _
                                                    " AND CODIGO = @CODIGO", cn2)
                cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd2.Parameters.AddWithValue("@NUMERO", numero)
                ' codigo is an Integer here, as in INSERT. A value outside the SMALLINT range
                ' matches no row and deletes nothing.
                cmd2.Parameters.AddWithValue("@CODIGO", codigo)
                cmd2.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
