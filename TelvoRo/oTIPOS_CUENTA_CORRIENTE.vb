' Defines the TIPOS_CUENTA_CORRIENTE lookup table and its two fixed rows, one per
' TiposCuentaCorrienteENUM code, stating whether sales on a current account are admitted. CREATE
' and INICIALIZA write on a transaction supplied by the caller. CREATE ends by calling INICIALIZA,
' so a newly created table starts with its rows. The two SELECT functions read the description or
' the comments for one code over a fresh connection of their own.
Imports System.Data.SqlClient

Public Class oTIPOS_CUENTA_CORRIENTE
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' The DDL is written as a multi-line string literal, and SQL Server treats the embedded
        ' line breaks as plain whitespace.
        sql = "CREATE TABLE TIPOS_CUENTA_CORRIENTE (
             TIPO TINYINT NOT NULL, 
             DESCRIPCION NVARCHAR(50), 
             COMENTARIOS NVARCHAR(255), 
             CONSTRAINT PK_TIPOS_CUENTA_CORRIENTE PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposCuentaCorrienteENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_CUENTA_CORRIENTE " &
              "(TIPO, DESCRIPCION, COMENTARIOS) VALUES " &
              "(@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' TIPO must fit a TINYINT, 0 to 255, and be unique, because the primary key rejects a
            ' second row with the same code.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCuentaCorrienteENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' Unlike INSERT, this function concatenates the code into the SQL as numeric text rather
        ' than sending it as a parameter.
        sql = "SELECT DESCRIPCION FROM TIPOS_CUENTA_CORRIENTE WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposCuentaCorrienteENUM) As String
        Dim sql As String
        Dim comentarios As String
        sql = "SELECT COMENTARIOS FROM TIPOS_CUENTA_CORRIENTE WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                ' Only one row can match because TIPO is the primary key, so a single Read is
                ' enough.
                dr.Read()
                comentarios = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return comentarios
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "DELETE FROM TIPOS_CUENTA_CORRIENTE"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Both rows are written on trs, so they commit or roll back together with whatever else
        ' the caller did on it.
        INSERT(trs, TiposCuentaCorrienteENUM.Deshabilitado, "DESHABILITADO", "No admite ventas en cuenta corriente.")
        INSERT(trs, TiposCuentaCorrienteENUM.Habilitado, "HABILITADO", "Admite ventas en cuenta corriente hasta el monto de crédito asignado.")
    End Sub
End Class
