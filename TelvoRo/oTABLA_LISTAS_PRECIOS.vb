' Reads and writes TABLA_LISTAS_PRECIOS, and every statement except the SQL property filters or
' keys its rows by the shared REGISTRO_CUIT value, so each call touches only that value's rows.
' CREATE, INSERT and UPDATE run inside a transaction the caller supplies and use that
' transaction's connection, so the caller decides when their work commits. DELETE, EXISTE and the
' SELECT_ functions instead each open their own connection through mDB.CADENA_CONEXION_SQLSERVER
' and close it when their Using block ends. INSERT stamps F_ALTA and UPDATE stamps F_MODI, both
' with the current time and USUARIO, so a row keeps its creation time after later edits.
Imports System.Data.SqlClient

Public Class oTABLA_LISTAS_PRECIOS

    ' *****************************************
    ' *	Tabla para obtener datos generales	  *
    ' *	TABLA_LISTAS_PRECIOS					  *
    ' *****************************************

    ''' <summary>
    ''' Consulta que obtiene las listas de precios para la obtención de registros de la grilla
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            ' Unlike every other query in this class, this text has no REGISTRO_CUIT filter, so it
            ' returns rows for all REGISTRO_CUIT values unless the caller narrows it.
            Return "SELECT TABLA_LISTAS_PRECIOS.* FROM TABLA_LISTAS_PRECIOS"
        End Get
    End Property

#Region "DEF. de Campos de la tabla TABLA_LISTAS_PRECIOS"
    ' REGISTRO_CUIT (I4)
    ' Int32
    ' CODIGO (I4)
    ' Int32
    ' DESCRIPCION (string 60)
    ' DIAS_VIGENCIA (I4)
    ' Int32
#End Region

    ''' <summary>
    ''' Creación de la tabla TABLA_LISTAS_PRECIOS
    ''' </summary>
    Public Shared Sub CREATE(trs As System.Data.SqlClient.SqlTransaction)

        Dim SQL As String

        ' The key is the pair (REGISTRO_CUIT, CODIGO), so the same CODIGO may appear once for each
        ' REGISTRO_CUIT value. Running CREATE against a database that already has the table makes
        ' ExecuteNonQuery throw a SqlException.
        SQL = "CREATE TABLE TABLA_LISTAS_PRECIOS (REGISTRO_CUIT INT, " & _
                                                "CODIGO INT NOT NULL, " & _
                                                "DESCRIPCION NVARCHAR(60), " & _
                                                "PORCENTAJE_MARGEN REAL, " & _
                                                "PORCENTAJE_DIFERENCIAL REAL, " & _
                                                "DIAS_VIGENCIA INT, " & _
                                                "F_ALTA DATETIME, " & _
                                                "F_MODI DATETIME, " & _
                                                "USUARIO NVARCHAR(30), " & _
                                                "CONSTRAINT PK_TABLA_LISTAS_PRECIOS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        ' The command gets both the transaction's connection and the transaction itself, because
        ' SqlClient refuses to run a command on a connection with a pending transaction unless the
        ' command is enlisted in it.
        Using oComm As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
            oComm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Inserta un registro en la tabla TABLA_LISTAS_PRECIOS
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As System.Data.SqlClient.SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, _
                             ByVal dias_vigencia As Integer)

        Dim SQL As String

        ' PORCENTAJE_MARGEN, PORCENTAJE_DIFERENCIAL and F_MODI are not listed, so a new row leaves
        ' them NULL. CODIGO comes from the caller and nothing is generated here, so reusing a
        ' CODIGO for the same REGISTRO_CUIT breaks the primary key and throws.
        SQL = "INSERT INTO TABLA_LISTAS_PRECIOS (REGISTRO_CUIT, CODIGO, DESCRIPCION, DIAS_VIGENCIA, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @DIAS_VIGENCIA, @F_ALTA, @USUARIO)"

        Using oComm As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
            oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oComm.Parameters.AddWithValue("@CODIGO", codigo)
            oComm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oComm.Parameters.AddWithValue("@DIAS_VIGENCIA", dias_vigencia)
            ' Date.Now reads the local clock of the machine running this code, not the database
            ' server's clock.
            oComm.Parameters.AddWithValue("@F_ALTA", Date.Now)
            oComm.Parameters.AddWithValue("@USUARIO", USUARIO)

            oComm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Actualiza un registro en la tabla TABLA_LISTAS_PRECIOS
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As System.Data.SqlClient.SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, _
                             ByVal dias_vigencia As Integer)

        Dim SQL As String

        ' Only DESCRIPCION, DIAS_VIGENCIA, F_MODI and USUARIO change; F_ALTA and the key columns
        ' stay as they were. If no row matches the key, zero rows are affected and no error is
        ' raised.
        SQL = "UPDATE TABLA_LISTAS_PRECIOS SET DESCRIPCION = @DESCRIPCION, " & _
                                    "DIAS_VIGENCIA = @DIAS_VIGENCIA, " & _
                                    "F_MODI = @F_MODI, " & _
                                    "USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

        Using oComm As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
            oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oComm.Parameters.AddWithValue("@CODIGO", codigo)
            oComm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oComm.Parameters.AddWithValue("@DIAS_VIGENCIA", dias_vigencia)
            oComm.Parameters.AddWithValue("@F_MODI", Date.Now)
            oComm.Parameters.AddWithValue("@USUARIO", USUARIO)

            oComm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Elimina un registro de la tabla TABLA_LISTAS_PRECIOS junto con los precios de venta asociados
    ''' en TABLA_ITEMS_VENTA_PRECIOS, dentro de una misma transacción.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As Integer)

        ' Both deletes share the one transaction opened here, so the list and its rows in
        ' TABLA_ITEMS_VENTA_PRECIOS are committed together. If either statement throws, Commit is
        ' never reached, and disposing the connection rolls the transaction back, so neither
        ' delete is applied.
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Dim tr As SqlTransaction
            tr = oConn.BeginTransaction
            Using oComm As SqlCommand = New SqlCommand("DELETE FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, tr.Connection, tr)
                oComm.ExecuteNonQuery()
            End Using
            ' Price rows are matched by comparing their CODIGO_LISTA_PRECIOS with the list's
            ' codigo. A list that has no prices deletes zero rows here, which is not an error.
            Using oComm As SqlCommand = New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO_LISTA_PRECIOS = " & codigo, tr.Connection, tr)
                oComm.ExecuteNonQuery()
            End Using
            tr.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Verifica si existe un registro en TABLA_LISTAS_PRECIOS de un CODIGO determinado
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As Integer) As Boolean

        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            ' COUNT(*) always returns exactly one row, so ExecuteScalar has a value to convert.
            ' With the primary key on (REGISTRO_CUIT, CODIGO), that count is either 0 or 1.
            Using oComm As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", oConn)
                oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oComm.Parameters.AddWithValue("@CODIGO", codigo)
                If CInt(oComm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Retorna la denominación de la lista de precios de un CODIGO determinado
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Integer) As String

        Dim r As String
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", oConn)
                oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oComm.Parameters.AddWithValue("@CODIGO", codigo)
                Dim rd As SqlDataReader = oComm.ExecuteReader
                ' If no row exists for the code, the result is an empty string. A row whose
                ' DESCRIPCION is NULL gives the same empty string, because DBNull.ToString returns
                ' String.Empty, so callers cannot tell the two cases apart.
                If rd.Read Then
                    r = rd.Item(0).ToString
                Else
                    r = ""
                End If
                rd.Close()
            End Using
        End Using
        Return r

    End Function

    ''' <summary>
    ''' Retorna la cantidad de días vigencia de una lista de precios
    ''' </summary>
    Public Shared Function SELECT_DIAS_VIGENCIA(ByVal codigo As Integer) As Integer

        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT DIAS_VIGENCIA FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", oConn)
                oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oComm.Parameters.AddWithValue("@CODIGO", codigo)
                Dim r As Integer
                ' ExecuteScalar returns Nothing when the code does not exist, and CInt turns that
                ' into 0, so a missing list reads as 0 days. A NULL DIAS_VIGENCIA comes back as
                ' DBNull instead, and CInt throws on it.
                r = CInt(oComm.ExecuteScalar)
                Return r
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Retorna la cantidad de registros en TABLA_LISTAS_PRECIOS
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer

        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            ' Counts only the lists of the current REGISTRO_CUIT value, not every row in the
            ' table.
            Using oComm As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_LISTAS_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", oConn)
                oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                Dim r As Integer = CInt(oComm.ExecuteScalar)
                Return r
            End Using
        End Using

    End Function

End Class
