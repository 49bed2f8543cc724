' Creates and edits the PRODUCCION_CENTROS_PRODUCCION production-centre table, keyed by
' REGISTRO_CUIT and NUMERO. Every method works on the caller's SqlTransaction. CREATE builds the
' table and seeds centre 1 in that transaction, so table and seed row commit or roll back
' together.
Imports TelvoRo.mDB
Imports System.Data.SqlClient

Public Class oPRODUCCION_CENTROS_PRODUCCION

    ''' <summary>
    ''' CREA UNA TABLA
    ''' 
    ''' </summary>
    ''' <param name="trs"></param>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' NUMERO is unique only within one REGISTRO_CUIT. This throws if the table already exists.
        Dim sql As String = "CREATE TABLE PRODUCCION_CENTROS_PRODUCCION (
                           REGISTRO_CUIT INT NOT NULL,  
                           NUMERO INT NOT NULL,  
                           DESCRIPCION NVARCHAR(50),  
                           F_ALTA DATETIME,  
                           F_MODI DATETIME,  
                           USUARIO NVARCHAR(30),  
                           CONSTRAINT PK_PRODUCCION_CENTROS_PRODUCCION PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

        Using comando As New SqlCommand(sql, trs.Connection, trs)
            comando.ExecuteNonQuery()
        End Using

        ' Must follow the CREATE TABLE command and share its transaction, since the table does not
        ' exist before then.
        INSERT(trs, 1, "CENTRO DE PRODUCCION 1")

    End Sub

    ''' <summary>
    ''' NUMERO is an Integer here, so AddWithValue sends INT and the full column range is usable. A
    ''' duplicate NUMERO for the same REGISTRO_CUIT throws. F_MODI is left NULL.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal descripcion As String)
        Using comando As New SqlCommand("INSERT INTO PRODUCCION_CENTROS_PRODUCCION " & _
                                  "(REGISTRO_CUIT, NUMERO, DESCRIPCION, F_ALTA, USUARIO) " & _
                                  "VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            comando.Parameters.AddWithValue("@F_ALTA", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Overwrites DESCRIPCION, F_MODI and USUARIO. A NUMERO with no row updates nothing and raises
    ''' no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal descripcion As String)

        Using comando As New SqlCommand("UPDATE PRODUCCION_CENTROS_PRODUCCION " & _
                                  "SET DESCRIPCION = @DESCRIPCION, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                  "AND NUMERO = @NUMERO", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            comando.Parameters.AddWithValue("@F_MODI", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub
End Class
