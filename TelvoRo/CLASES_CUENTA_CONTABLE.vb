''' <summary>
''' Builds, seeds and reads two code-to-description lookup tables, TIPOS_CONCEPTO_FE and
''' TIPOS_CONDICION_IIBB_CLIENTES. In each class, CREATE makes the table on the caller's transaction
''' and calls INICIALIZA. INICIALIZA deletes all rows and re-inserts a fixed list through INSERT.
''' SELECT_DESCRIPCION then reads a single description on a separate connection of its own. These
''' readers expect the requested code to exist, because they do not check whether a row was found.
''' </summary>
Public Class oTIPOS_CONCEPTO_FE
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' TIPO is a TINYINT primary key, so codes must be 0 to 255 and unique; descriptions may be
        ' up to 60 characters.
        sCmd = "CREATE TABLE TIPOS_CONCEPTO_FE (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), " & _
               "CONSTRAINT PK_TIPOS_CONCEPTO_FE PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONCEPTO_FE (TIPO, DESCRIPCION) " &
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONCEPTO_FE WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is ignored. If the tipo has no row, reading Item throws
                ' InvalidOperationException, so callers must pass one of the seeded codes 1 to 4.
                dr.Read()
                sRet = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Emptying the table first lets INICIALIZA run again on a filled table without primary-key
        ' clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONCEPTO_FE", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "Producto / Exportación definitiva de bienes")
        INSERT(trs, 2, "Servicios")
        INSERT(trs, 3, "Productos y Servicios")
        INSERT(trs, 4, "Otro")
    End Sub
End Class ' oTIPOS_CONCEPTO_FE



Public Class oTIPOS_CONDICION_IIBB_CLIENTES
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        sCmd = "CREATE TABLE TIPOS_CONDICION_IIBB_CLIENTES (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), " & _
               "CONSTRAINT PK_TIPOS_CONDICION_IIBB_CLIENTES PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' The code arrives as TiposCondicionIIBBClientesEnum, so the stored TIPO is the numeric value
    ''' of the enum member given.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposCondicionIIBBClientesEnum, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONDICION_IIBB_CLIENTES (TIPO, DESCRIPCION) " &
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCondicionIIBBClientesEnum) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONDICION_IIBB_CLIENTES WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' As in the concept lookup, an unseeded code leaves the reader on no row, and the
                ' Item access that follows throws.
                dr.Read()
                sRet = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONDICION_IIBB_CLIENTES", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The keys written here are the values of these three enum members, so changing the enum
        ' changes both what is stored and what SELECT_DESCRIPCION looks for.
        INSERT(trs, TiposCondicionIIBBClientesEnum.Inscripto, "INSCRIPTO")
        INSERT(trs, TiposCondicionIIBBClientesEnum.Exento, "EXENTO")
        INSERT(trs, TiposCondicionIIBBClientesEnum.Otros, "OTROS")
    End Sub
End Class 'oTIPOS_CONDICION_IIBB_CLIENTES
