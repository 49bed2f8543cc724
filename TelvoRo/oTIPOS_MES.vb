Imports System.Data.SqlClient
''' <summary>
''' Month names keyed 1 to 12, matching calendar month numbers.
''' </summary>
Public Class oTIPOS_MES

    ''' <summary>
    ''' Creates the table and seeds it through INICIALIZA on the caller's transaction, so a rollback
    ''' undoes both the table and its rows. If the table already exists, CREATE TABLE throws before
    ''' any seeding runs.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        sSQL = "CREATE TABLE TIPOS_MES (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(12), CONSTRAINT PK_TIPOS_MES PRIMARY KEY (TIPO))"
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' The Byte tipo fits the TINYINT key, and a repeated tipo throws a primary key violation. The
    ''' longest seeded name, "Septiembre", has 10 characters, within the 12 that DESCRIPCION allows.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_MES (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Reads on its own connection instead of a transaction. The Int16 argument is compared with
    ''' the TINYINT key, so a negative value simply finds no row.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Int16) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_MES WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                rdr.Read()
                ' This reads by position because only one column is selected. A number with no
                ' row, such as 0 or 13, makes this throw.
                Dim descripcion As String = rdr(0).ToString()
                rdr.Close()
                Return descripcion
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Uses the caller's transaction, so the delete and all twelve inserts commit or roll back
    ''' together.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Deleting first lets the seed run again without primary key violations.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_MES", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Keys follow calendar numbering, so a month number of 9 reads back "Septiembre".
        INSERT(trs, 1, "Enero")
        INSERT(trs, 2, "Febrero")
        INSERT(trs, 3, "Marzo")
        INSERT(trs, 4, "Abril")
        INSERT(trs, 5, "Mayo")
        INSERT(trs, 6, "Junio")
        INSERT(trs, 7, "Julio")
        INSERT(trs, 8, "Agosto")
        INSERT(trs, 9, "Septiembre")
        INSERT(trs, 10, "Octubre")
        INSERT(trs, 11, "Noviembre")
        INSERT(trs, 12, "Diciembre")
    End Sub
End Class
