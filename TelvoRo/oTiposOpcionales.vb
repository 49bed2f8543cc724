Imports System.Data.SqlClient

''' <summary>
''' Holds one description per TINYINT code. CREATE builds the table and INICIALIZA fills it, both
''' within one transaction.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_RECIBOS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Dim SQL_STRING As String = "CREATE TABLE TIPOS_FORMA_EMISION_RECIBOS " + _
            "(" + _
            "TIPO TINYINT NOT NULL, " + _
            "DESCRIPCION NVARCHAR(40), " + _
            "CONSTRAINT PK_TIPOS_FORMA_EMISION_RECIBOS PRIMARY KEY (TIPO)" + _
            ")"
        Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' AddWithValue sends the enum as its underlying number, and that number must fit the TINYINT
    ''' column, which holds 0 to 255.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposFormaEmisionReciboXENUM, descripcion As String)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_RECIBOS (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@TIPO", tipo)
            _SqlCommand.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' With &amp;, VB writes the enum's numeric value into the SQL text, so a value of 2 gives
    ''' "WHERE TIPO = 2". The result of Read is ignored, so a code with no row raises
    ''' InvalidOperationException on the column read instead of returning "".
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As mTiposGeneral.TiposFormaEmisionReciboXENUM) As String
        Using _SqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SqlConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT DESCRIPCION " + _
                "FROM TIPOS_FORMA_EMISION_RECIBOS WHERE TIPO = " & tipo, _SqlConnection)
                Dim _SqlDataReader As SqlClient.SqlDataReader = _SqlCommand.ExecuteReader
                _SqlDataReader.Read()
                SELECT_DESCRIPCION = _SqlDataReader("descripcion").ToString
                _SqlDataReader.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Deletes every row first so it can rerun on a filled table without key violations, then
    ''' stores the two enum members with their descriptions.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlTransaction)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_RECIBOS", trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposFormaEmisionReciboXENUM.Manual, "MANUAL")
        INSERT(trs, mTiposGeneral.TiposFormaEmisionReciboXENUM.ImpresoraWindowsHojaLisa, "HOJA LISA")
    End Sub
End Class
Public Class oTIPOS_FORMA_EMISION_REMITOS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Dim SQL_STRING As String = "CREATE TABLE TIPOS_FORMA_EMISION_REMITOS " + _
            "(" + _
            "TIPO TINYINT NOT NULL, " + _
            "DESCRIPCION NVARCHAR(40), " + _
            "CONSTRAINT PKTIPOS_FORMA_EMISION_REMITOS PRIMARY KEY (TIPO)" + _
            ")"
        Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' Takes a raw Byte rather than an enum, so INICIALIZA writes the literal codes 1 to 4.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As Byte, descripcion As String)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_REMITOS (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@TIPO", tipo)
            _SqlCommand.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Looks up rows by the numeric value of TiposFormaEmisionRemitosENUM, so those numbers must
    ''' equal the codes that INICIALIZA writes. A code with no row raises on the column read.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As mTiposGeneral.TiposFormaEmisionRemitosENUM) As String
        Using _SqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SqlConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT DESCRIPCION " + _
                "FROM TIPOS_FORMA_EMISION_REMITOS WHERE TIPO = " & tipo, _SqlConnection)
                Dim _SqlDataReader As SqlClient.SqlDataReader = _SqlCommand.ExecuteReader
                _SqlDataReader.Read()
                SELECT_DESCRIPCION = _SqlDataReader("descripcion").ToString
                _SqlDataReader.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Clears the table and reseeds codes 1 to 4 on every call, so it can rerun on an existing
    ''' table.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_REMITOS", trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        INSERT(trs, 1, "MANUAL")
        INSERT(trs, 2, "IMPRESORA FISCAL")
        INSERT(trs, 3, "FORMULARIO PREIMPRESO")
        INSERT(trs, 4, "HOJA LISA")
    End Sub
End Class
