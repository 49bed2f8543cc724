''' <summary>
''' Builds, seeds and reads two VAT-condition lookup tables: one for customers and one for the
''' company. For each table, CREATE makes it on the caller's transaction and then calls INICIALIZA.
''' INICIALIZA deletes every row and re-inserts a fixed list through INSERT, so all writes go
''' through the passed transaction and the caller must commit it. The SELECT functions instead open
''' a new connection for each call and read one row by TIPO. The customer table also holds a second
''' code per row, TIPO_AFIP, and SELECT_TIPO_AFIP and SELECT_TIPO translate between the two codes. A
''' missing row gives "" or 0 rather than an error.
''' </summary>
Public Class oTIPOS_CONDICION_IVA_CLIENTE
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' TIPO is a TINYINT primary key, so each code must be 0 to 255 and can occur once;
        ' inserting an existing TIPO fails with a key violation.
        sCmd = "CREATE TABLE TIPOS_CONDICION_IVA_CLIENTES (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), DESCRIPCION_CORTA NVARCHAR(10), " & _
                "TIPO_AFIP TINYINT, CONSTRAINT PK_TIPOS_CONDICION_IVA_CLIENTES PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The table is filled on the same transaction before control returns, so after the caller
        ' commits it holds the twelve seeded rows.
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String, ByVal descripcion_corta As String, ByVal tipo_afip As Byte)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONDICION_IVA_CLIENTES (TIPO, DESCRIPCION, DESCRIPCION_CORTA, TIPO_AFIP) " &
                                              "VALUES (@TIPO, @DESCRIPCION, @DESCRIPCION_CORTA, @TIPO_AFIP)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@DESCRIPCION_CORTA", descripcion_corta)
            ' Nothing for a Byte is 0, so this really tests tipo_afip <> 0. A code of 0 is written
            ' as NULL, which is how row 6 gets its NULL.
            If tipo_afip <> Nothing Then
                cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
            Else
                cmd.Parameters.AddWithValue("@TIPO_AFIP", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCondicionIVAClientesENUM) As String
        Dim sRet As String
        ' Reads use their own connection and take no transaction, so they can be called at any
        ' time apart from CREATE and INICIALIZA.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' The enum's numeric value is written into the SQL text, so a value of 5 becomes WHERE
            ' TIPO = 5.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONDICION_IVA_CLIENTES WHERE TIPO = " & tipo, cn)

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' DBNull.ToString gives "", so a NULL description and a missing row both
                    ' return "".
                    sRet = dr.Item(0).ToString
                Else
                    sRet = ""
                End If
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Function SELECT_DESCRIPCION_CORTA(ByVal tipo As TiposCondicionIVAClientesENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION_CORTA FROM TIPOS_CONDICION_IVA_CLIENTES WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    sRet = dr.Item(0).ToString
                Else
                    sRet = ""
                End If
            End Using
        End Using
        Return sRet
    End Function
    ''' <summary>
    ''' Returns 0 when the tipo has no row. Row 6 stores its code 0 as NULL, and that NULL is
    ''' also returned as 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO_AFIP(ByVal tipo As TiposCondicionIVAClientesENUM) As Byte
        Dim nRet As Byte
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_AFIP FROM TIPOS_CONDICION_IVA_CLIENTES WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' AndAlso makes sure IsDBNull only runs after Read has found a row; with And it
                ' would also run on a reader positioned on no row.
                If dr.Read AndAlso Not dr.IsDBNull(0) Then
                    ' With the seeded data, a tipo of 2 gives 6 and a tipo of 7 gives 9.
                    nRet = CType(dr.Item("tipo_afip"), Byte)
                Else
                    nRet = CType(0, Byte)
                End If
            End Using
        End Using
        Return nRet
    End Function
    Public Shared Function SELECT_TIPO(ByVal tipo_afip As Int16) As Byte
        Dim nRet As Byte
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' This is the reverse of SELECT_TIPO_AFIP: with the seeded data, 6 gives 2 and 13
            ' gives 10. Asking for 0 matches nothing, because row 6 holds NULL and NULL never
            ' equals 0.
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO FROM TIPOS_CONDICION_IVA_CLIENTES WHERE TIPO_AFIP = " & tipo_afip, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' Only the first row read is used; the seeded TIPO_AFIP codes are all distinct, so
                ' at most one row matches them.
                If dr.Read Then
                    nRet = CType(dr.Item("tipo"), Byte)
                Else
                    nRet = CType(0, Byte)
                End If
            End Using
        End Using
        Return nRet
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first makes this a full reset: it can be rerun on a filled table without key
        ' clashes, and it removes any row not in the list below.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONDICION_IVA_CLIENTES", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The arguments are tipo, description (up to 40 characters), short description (up to 10)
        ' and tipo_afip.
        INSERT(trs, 1, "RESPONSABLE INSCRIPTO", "RI", 1)
        INSERT(trs, 2, "RESPONSABLE MONOTRIBUTO", "RM", 6)
        INSERT(trs, 3, "IVA SUJETO EXENTO", "EX", 4)
        INSERT(trs, 4, "IVA NO RESPONSABLE", "NR", 3)
        INSERT(trs, 5, "CONSUMIDOR FINAL", "CF", 5)
        INSERT(trs, 6, "IVA EXENTO EXPORTACION", "EE", 0)
        INSERT(trs, 7, "CLIENTE DEL EXTERIOR", "CE", 9)
        INSERT(trs, 8, "PEQUEÑO CONTRIBUYENTE EVENTUAL", "PCE", 12)
        INSERT(trs, 9, "PEQUEÑO CONTRIBUYENTE EVENTUAL SOCIAL", "PCES", 14)
        INSERT(trs, 10, "MONOTRIBUTO SOCIAL", "MS", 13)
        INSERT(trs, 11, "IVA LIVERADO LEY 19640", "IL", 10)
        INSERT(trs, 12, "SUJETO NO CATEGORIZADO", "NC", 7)

    End Sub
End Class ' oTIPOS_CONDICION_IVA_CLIENTE


Public Class oTIPOS_CONDICION_IVA_EMPRESA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' This has the same layout as the customer table but no TIPO_AFIP, so this class offers no
        ' code translation.
        sCmd = "CREATE TABLE TIPOS_CONDICION_IVA_EMPRESA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), " & _
               "DESCRIPCION_CORTA NVARCHAR(10), " & _
               "CONSTRAINT PK_TIPOS_CONDICION_IVA_EMPRESA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String, ByVal descripcion_corta As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONDICION_IVA_EMPRESA (TIPO, DESCRIPCION, DESCRIPCION_CORTA) " &
                                              "VALUES (@TIPO, @DESCRIPCION, @DESCRIPCION_CORTA)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@DESCRIPCION_CORTA", descripcion_corta)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' This takes a plain Integer, not an enum, and writes it into the SQL text as a decimal
    ''' number; a missing row or a NULL description gives "".
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Integer) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONDICION_IVA_EMPRESA WHERE TIPO = " & tipo, cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    sRet = dr.Item("descripcion").ToString
                Else
                    sRet = ""
                End If
            End Using
        End Using
        Return sRet
    End Function


    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' This is the same full reset as the customer list: it deletes everything, then inserts
        ' thirteen rows with codes 1 to 12 and 99.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONDICION_IVA_EMPRESA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "RESPONSABLE INSCRIPTO", "RI")
        INSERT(trs, 2, "RESPONSABLE MONOTRIBUTO", "RM")
        INSERT(trs, 3, "IVA SUJETO EXENTO", "EX")
        INSERT(trs, 4, "IVA NO ALCANZADO", "NA")
        INSERT(trs, 5, "EXENTO EXPORTACION", "CF")
        INSERT(trs, 6, "PEQUEÑO CONTRIBUYENTE EVENTAUAL", "PCE")
        INSERT(trs, 7, "PEQUEÑO CONT.EVENTUAL SOCIAL", "PES")
        INSERT(trs, 8, "MONOTRIBUTO SOCIAL", "MS")
        INSERT(trs, 9, "IVA LIBERADO", "IL")
        INSERT(trs, 10, "RESPONSABLE NO INSCRIPTO", "RNI")
        INSERT(trs, 11, "NO RESPONSABLE", "NR")
        INSERT(trs, 12, "CONSUMIDOR FINAL", "CF")
        INSERT(trs, 99, "OTROS", "OT")

    End Sub
End Class 'oTIPOS_CONDICION_IVA_EMPRESA
