Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Partial Public Class oTABLA_CUITS

#Region "Métodos"

    ''' <summary>
    ''' Actualiza el último número de retención de Afip en la tabla de cuits
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    ''' <param name="ultimo_numero_retencion_afip"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_NUMERO_RETENCION_AFIP(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal ultimo_numero_retencion_afip As Integer)

        ' Runs on the caller's transaction, so the stored number commits or rolls back together
        ' with the rest of that work. The value is written as given, not incremented, so the
        ' caller passes the last number used.
        Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET NUMERO_RETENCION_AFIP = @NUMERO_RETENCION_AFIP WHERE REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_RETENCION_AFIP", ultimo_numero_retencion_afip)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Actualiza la fecha contable del cuit correspondiente
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="fecha_contable"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_FECHA_CONTABLE(ByVal registro As Integer, ByVal fecha_contable As String)
        ' These single-setting updates each open their own connection outside any transaction and
        ' take effect as soon as they run.
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "FECHA_CONTABLE = @FECHA_CONTABLE " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                If Not String.IsNullOrEmpty(fecha_contable) Then
                    cmd.Parameters.AddWithValue("@FECHA_CONTABLE", fecha_contable)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_CONTABLE", DBNull.Value)
                End If

                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve la fecha contable del CUIT seleccionado
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_FECHA_CONTABLE(ByVal registro As Integer) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT FECHA_CONTABLE FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' registro must match a row, because with none ExecuteScalar returns Nothing and
                ' ToString throws. A NULL date comes back as an empty string.
                Return cmd.ExecuteScalar().ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Devuelve byte con cantidad de copias a imprimir de tiques bascula
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_COPIAS_TIQUES_BASCULA(ByVal registro As Integer) As Byte
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT COPIAS_TIQUES_BASCULA FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The column must be non-null and fit a Byte (0 to 255). The Object from
                ' ExecuteScalar is narrowed implicitly, and DBNull cannot be converted.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza el tipo de ingresos de iibb
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="tipo"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_TIPO_INGRESOS_BRUGOS(ByVal registro As Integer, ByVal tipo As TiposRegimenIngresosBrutosENUM)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "TIPO_INGRESOS_BRUTOS = @TIPO_INGRESOS_BRUTOS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The enum is sent as its underlying integer value.
                cmd.Parameters.AddWithValue("@TIPO_INGRESOS_BRUTOS", tipo)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Actualiza el código de item de hoja verde en el CUIT
    ''' </summary>
    ''' <param name="codigo_item_hoja_verde"></param>
    ''' <param name="registro"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_CODIGO_ITEM_HOJA_VERDE(ByVal codigo_item_hoja_verde As String, ByVal registro As Integer)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "CODIGO_ITEM_HOJA_VERDE = @CODIGO_ITEM_HOJA_VERDE " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' An empty string is stored as is, not as NULL. On read, NULL and "" look the
                ' same.
                cmd.Parameters.AddWithValue("@CODIGO_ITEM_HOJA_VERDE", codigo_item_hoja_verde)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve el código de item de hoja verde
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_CODIGO_ITEM_HOJA_VERDE(ByVal registro As Integer) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT CODIGO_ITEM_HOJA_VERDE FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' Delimito las filas
                Dim dr As SqlDataReader = cmd.ExecuteReader()

                ' Si hay filas entra aquí.
                If dr.Read Then
                    ' A NULL code and a missing row both return "", so callers cannot tell them
                    ' apart.
                    If Not IsDBNull(dr.Item(0)) Then SELECT_CODIGO_ITEM_HOJA_VERDE = dr.Item(0).ToString Else SELECT_CODIGO_ITEM_HOJA_VERDE = ""
                Else
                    SELECT_CODIGO_ITEM_HOJA_VERDE = ""
                End If

                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza el código de item de canchada en el CUIT
    ''' </summary>
    ''' <param name="codigo_item_canchada"></param>
    ''' <param name="registro"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_CODIGO_ITEM_CANCHADA(ByVal codigo_item_canchada As String, ByVal registro As Integer)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "CODIGO_ITEM_CANCHADA = @CODIGO_ITEM_CANCHADA " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' An empty string is stored as is, not as NULL. On read, NULL and "" look the
                ' same.
                cmd.Parameters.AddWithValue("@CODIGO_ITEM_CANCHADA", codigo_item_canchada)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve el código de item de canchada
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_CODIGO_ITEM_CANCHADA(ByVal registro As Integer) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT CODIGO_ITEM_CANCHADA FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' Delimito las filas
                Dim dr As SqlDataReader = cmd.ExecuteReader()

                ' Si hay filas entra aquí.
                If dr.Read Then
                    ' As with the hoja verde code, NULL or no row gives an empty string.
                    If Not IsDBNull(dr.Item(0)) Then SELECT_CODIGO_ITEM_CANCHADA = dr.Item(0).ToString Else SELECT_CODIGO_ITEM_CANCHADA = ""
                Else
                    SELECT_CODIGO_ITEM_CANCHADA = ""
                End If

                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Devuelve byte longitud de código para objetos pesables
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_LONGITUD_CODIGO_PESABLES(ByVal registro As Integer) As Byte
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT LONGITUD_CODIGO_PESABLES FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The column must be non-null and within 0 to 255, or the implicit Byte conversion
                ' throws.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza la longitud de código para objetos pesables
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="longitud_codigo_pesables"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_LONGITUD_CODIGO_PESABLES(ByVal registro As Integer, ByVal longitud_codigo_pesables As Byte)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "LONGITUD_CODIGO_PESABLES = @LONGITUD_CODIGO_PESABLES " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The Byte parameter keeps the stored length within 0 to 255, which matches what
                ' SELECT_LONGITUD_CODIGO_PESABLES can read back.
                cmd.Parameters.AddWithValue("@LONGITUD_CODIGO_PESABLES", longitud_codigo_pesables)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve la string prefijo de código de barras pesables y valor
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_PREFIJO_CODIGO_PESABLES(ByVal registro As Integer) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT PREFIJO_CODIGO_PESABLES FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' A NULL prefix comes back as an empty string. If registro has no row,
                ' ExecuteScalar returns Nothing and ToString throws.
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza el prefijo de código de barras pesables
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="prefijo_codigo_pesables"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_PREFIJO_CODIGO_PESABLES(ByVal registro As Integer, ByVal prefijo_codigo_pesables As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "PREFIJO_CODIGO_PESABLES = @PREFIJO_CODIGO_PESABLES " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' An empty prefix is stored as "", not NULL. SELECT_PREFIJO_CODIGO_PESABLES
                ' returns "" for both.
                cmd.Parameters.AddWithValue("@PREFIJO_CODIGO_PESABLES", prefijo_codigo_pesables)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve byte con el tipo de dato que representa el valor dentro del código de barras pesables (PLU/ARTICULO)
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_TIPO_DATO_CODIGO_PESALBES(ByVal registro As Integer) As Byte
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT TIPO_DATO_CODIGO_PESABLES FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' Same rule as the other Byte reads: the column must be non-null and within 0 to
                ' 255.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza el tipo de dato que tiene el valor dentro del código de barras pesables (TiposDatoCodigoBarraPesablesENUM)
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="tipo_dato_codigo_pesables"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_TIPO_DATO_CODIGO_PESALBES(ByVal registro As Integer, ByVal tipo_dato_codigo_pesables As TiposDatoCodigoBarraPesablesENUM)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "TIPO_DATO_CODIGO_PESABLES = @TIPO_DATO_CODIGO_PESABLES " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The enum is sent as its integer value. SELECT_TIPO_DATO_CODIGO_PESALBES reads
                ' this column back as a Byte, so stored values must stay within 0 to 255.
                cmd.Parameters.AddWithValue("@TIPO_DATO_CODIGO_PESABLES", tipo_dato_codigo_pesables)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Actualiza el código de lista de precios de la distribuidora en el cuit correspondiente
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="codigo_lista_precios_distribuidora"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_CODIGO_LISTA_PRECIOS_DISTRIBUIDORA(ByVal registro As Integer, ByVal codigo_lista_precios_distribuidora As Integer)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "CODIGO_LISTA_PRECIOS_DISTRIBUIDORA = @CODIGO_LISTA_PRECIOS_DISTRIBUIDORA " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' Integer.MinValue is the "no list" marker and is stored as NULL.
                ' SELECT_CODIGO_LISTA_PRECIOS_DISTRIBUIDORA turns NULL back into Integer.MinValue,
                ' so the marker round-trips.
                If codigo_lista_precios_distribuidora <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_DISTRIBUIDORA", codigo_lista_precios_distribuidora)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_DISTRIBUIDORA", DBNull.Value)
                End If

                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve el código de lista de precios de la distribuidora asociada al cuit que recibe
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_DISTRIBUIDORA(ByVal registro As Integer) As Integer
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_DISTRIBUIDORA FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim dr As SqlDataReader = cmd.ExecuteReader()
                ' The result of Read is not checked, so registro must match a row; otherwise
                ' reading the column throws.
                dr.Read()

                If dr("CODIGO_LISTA_PRECIOS_DISTRIBUIDORA") IsNot DBNull.Value Then
                    SELECT_CODIGO_LISTA_PRECIOS_DISTRIBUIDORA = CInt(dr("CODIGO_LISTA_PRECIOS_DISTRIBUIDORA"))
                Else
                    SELECT_CODIGO_LISTA_PRECIOS_DISTRIBUIDORA = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Devuelve String con contraseña de cajas
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_CONTRASENA_CAJAS(ByVal registro As Integer) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT CONTRASENA_CAJAS FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' A NULL password reads back as "", which matches how UPDATE_CONTRASENA_CAJAS
                ' stores an empty password.
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Actualiza la contraseña de cajas
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="contrasena"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_CONTRASENA_CAJAS(ByVal registro As Integer, ByVal contrasena As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET " & _
                                        "CONTRASENA_CAJAS = @CONTRASENA_CAJAS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' An empty password is stored as NULL, and so is Nothing, which VB compares equal
                ' to "".
                If contrasena <> "" Then
                    cmd.Parameters.AddWithValue("@CONTRASENA_CAJAS", contrasena)
                Else
                    cmd.Parameters.AddWithValue("@CONTRASENA_CAJAS", DBNull.Value)
                End If

                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Devuelve TipoBorradoENUM
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_TIPO_BORRADO(ByVal registro As Integer) As TiposBorradoENUM
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT TIPO_BORRADO FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' The Object result is narrowed to the enum implicitly, so a NULL column throws.
                ' If no row matches, Nothing converts to the enum's zero value.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Devuelve byte con donde tiene que redondear cuando pesa por balanza
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_REDONDEO_DESPERDICIOS_TIQUES_BASCULA(ByVal registro As Integer) As Byte
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT REDONDEO_DESPERDICIOS_TIQUES_BASCULA FROM TABLA_CUITS " & _
                                        "WHERE REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The column must be non-null and within 0 to 255, or the implicit Byte conversion
                ' throws.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function


#End Region




End Class
