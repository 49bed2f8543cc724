' Creates the TIPOS_ADUANA table, keyed by a small integer code with an optional description, and
' fills it with a fixed list of code and name pairs. Every command runs on the connection and
' transaction the caller passes in. CREATE runs the DDL and then calls INICIALIZA, which empties
' the table and re-adds the list through INSERT, so the table must exist before INICIALIZA runs.
Imports System.Data

''' <remarks> Clase que representa la tabla TIPOS_ADUANA </remarks>
Public Class oTIPOS_ADUANA

    ''' <summary>
    ''' CREATE TABLE raises an error if the table already exists, so this is meant for a database
    ''' that does not have it yet.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim strSql As String =
            "CREATE TABLE TIPOS_ADUANA (" &
            "TIPO SMALLINT NOT NULL, " &
            "DESCRIPCION NVARCHAR(50), " &
            "CONSTRAINT PK_TIPOS_ADUANA PRIMARY KEY (TIPO))"

        ' The command is given both the connection and the transaction, because SqlClient rejects
        ' commands on a connection with an open transaction unless they are enlisted in it.
        Using cmd As New SqlClient.SqlCommand(strSql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The table is seeded inside the same transaction, so a rollback undoes both the new table
        ' and its rows.
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' A Byte code (0–255) always fits the SMALLINT column. Reusing an existing code breaks
    ''' PK_TIPOS_ADUANA and throws a SqlException.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Byte,
                             ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_ADUANA (" &
                                              "TIPO, DESCRIPCION) " &
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Deleting first lets this run again without primary key clashes. It also wipes any rows added
    ''' by other code.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ADUANA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The codes are unique but skip values, for example 2 and 5–7. The block inserts 56 rows
        ' in total.
        INSERT(trs, 0, "ADM. CENTRAL")
        INSERT(trs, 1, "OPERATIVA CAPITAL")
        INSERT(trs, 3, "BAHIA BLANCA")
        INSERT(trs, 4, "BARILOCHE")
        INSERT(trs, 8, "CAMPANA")
        INSERT(trs, 10, "BARRANQUERAS")
        INSERT(trs, 12, "CLORINDA")
        INSERT(trs, 13, "COLON")
        INSERT(trs, 14, "COMODORO RIVADAVIA")
        INSERT(trs, 15, "CONCEPCION DEL URUGUAY")
        INSERT(trs, 16, "CONCORDIA")
        INSERT(trs, 17, "CORDOBA")
        INSERT(trs, 18, "CORRIENTES")
        INSERT(trs, 19, "PUERTO DESEADO")
        INSERT(trs, 20, "DIAMANTE")
        INSERT(trs, 23, "ESQUEL")
        INSERT(trs, 24, "FORMOSA")
        INSERT(trs, 25, "GOYA")
        INSERT(trs, 26, "GUALEGUAYCHU")
        INSERT(trs, 29, "IGUAZU")
        INSERT(trs, 31, "JUJUY")
        INSERT(trs, 33, "LA PLATA")
        INSERT(trs, 34, "LA QUIACA")
        INSERT(trs, 37, "MAR DEL PLATA")
        INSERT(trs, 38, "MENDOZA")
        INSERT(trs, 40, "NECOCHEA")
        INSERT(trs, 41, "PARANA")
        INSERT(trs, 42, "PASO DE LOS LIBRES")
        INSERT(trs, 45, "POCITOS")
        INSERT(trs, 46, "POSADAS")
        INSERT(trs, 47, "MADRYN PUERTO")
        INSERT(trs, 48, "RIO GALLEGOS")
        INSERT(trs, 49, "RIO GRANDE")
        INSERT(trs, 52, "ROSARIO")
        INSERT(trs, 53, "SALTA")
        INSERT(trs, 54, "SAN JAVIER")
        INSERT(trs, 55, "SAN JUAN")
        INSERT(trs, 57, "SAN LORENZO")
        INSERT(trs, 58, "S.MARTIN DE LOS ANDES")
        INSERT(trs, 59, "SAN NICOLAS")
        INSERT(trs, 60, "SAN PEDRO")
        INSERT(trs, 61, "SANTA CRUZ")
        INSERT(trs, 62, "SANTA FE")
        INSERT(trs, 65, "TIGRE")
        INSERT(trs, 66, "TINOGASTA")
        INSERT(trs, 67, "USHUAIA")
        INSERT(trs, 69, "VILLA CONSTITUCION")
        INSERT(trs, 73, "EZEIZA")
        INSERT(trs, 74, "TUCUMAN")
        INSERT(trs, 75, "NEUQUEN")
        INSERT(trs, 76, "ORAN")
        INSERT(trs, 78, "SAN RAFAEL")
        INSERT(trs, 79, "LA RIOJA")
        INSERT(trs, 80, "SAN ANTONIO OESTE")
        INSERT(trs, 82, "BERNARDO DE IRIGOYEN")
        INSERT(trs, 83, "SAN LUIS")
    End Sub

End Class
