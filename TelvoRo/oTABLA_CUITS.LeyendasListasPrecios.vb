' Reads and writes single settings of one company row in TABLA_CUITS, chosen by its REGISTRO key.
' Every member except SELECT_NUMERO_RETENCION_AFIP opens its own SqlConnection from
' mDB.CADENA_CONEXION_SQLSERVER, runs one statement and disposes the connection. Calls therefore
' share no state and can be made in any order. Nullable integer settings use Integer.MinValue as
' the in-memory marker for SQL NULL in both directions: the UPDATE_ methods write DBNull for it,
' and the matching SELECT_ methods return it when they read DBNull. SELECT_NUMERO_RETENCION_AFIP
' instead runs on the connection and transaction the caller already holds.
Imports System.Data.SqlClient
Partial Public Class oTABLA_CUITS

    ''' <summary>
    ''' Returns the first contact legend as text. It returns an empty string both when no row has
    ''' this REGISTRO and when the column is NULL, so callers cannot tell those two cases apart.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_CONTACTO1(ByVal registro As Integer) As String
        Dim retorno As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            ' registro is an Integer, so the concatenation always puts a plain numeric literal
            ' into the WHERE clause.
            Using cmd As New SqlCommand("SELECT LEYENDA_CONTACTO1 FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                ' Read is False when no row matches, which leads to the empty-string branch below.
                If dr.Read Then
                    ' The column is checked for DBNull before ToString, so a NULL legend becomes
                    ' "" rather than DBNull's own text.
                    If Not IsDBNull(dr.Item(0)) Then retorno = dr.Item(0).ToString Else retorno = ""
                Else
                    retorno = ""
                End If
                ' The reader is closed explicitly; the Using blocks then dispose the command and
                ' the connection that the reader was using.
                dr.Close()
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Same lookup as SELECT_LEYENDA_CONTACTO1, but for the second contact legend column, with the
    ''' same empty-string result for a missing row or NULL.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_CONTACTO2(ByVal registro As Integer) As String
        Dim retorno As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT LEYENDA_CONTACTO2 FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then retorno = dr.Item(0).ToString Else retorno = ""
                Else
                    retorno = ""
                End If
                dr.Close()
            End Using
        End Using
        Return retorno
    End Function


    ''' <summary>
    ''' A Shared property that takes the row key as an argument, so reading it runs a SELECT and
    ''' assigning it runs an UPDATE on that row, each time with a fresh connection.
    ''' </summary>
    Public Shared Property PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA(ByVal registro As Integer) As Boolean
        Get
            Dim retorno As Boolean
            Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                con.Open()
                Using cmd As New SqlCommand("SELECT PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                    ' ExecuteScalar returns an Object that VB converts implicitly. Nothing, which
                    ' is what comes back when no row matches, converts to False; a stored bit
                    ' converts to True or False.
                    retorno = cmd.ExecuteScalar
                End Using
            End Using
            Return retorno
        End Get
        Set(ByVal value As Boolean)
            Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                con.Open()
                ' IIf returns a boxed Integer 1 or 0, and it is cast to Byte before ToString, so
                ' the SQL text receives the literal 1 or 0 for the bit column.
                Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA = " & CType(IIf(value, 1, 0), Byte).ToString & " WHERE REGISTRO = " & registro, con)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Stores the cost-registration flag, which SELECT_HABILITAR_REGISTRO_COSTOS reads back from
    ''' the same HABILITA_REGISTRO_COSTOS column.
    ''' </summary>
    Public Shared Sub UPDATE_HABILITA_REGISTRO_COSTOS(ByVal registro As Integer, ByVal valor As Boolean)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            ' IIf(valor, 1, 0).ToString turns True into "1" and False into "0" inside the
            ' statement text.
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET HABILITA_REGISTRO_COSTOS = " & IIf(valor, 1, 0).ToString & " WHERE REGISTRO = " & registro, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Shared Function SELECT_HABILITAR_REGISTRO_COSTOS(ByVal registro As Integer) As Boolean
        Dim retorno As Boolean
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT HABILITA_REGISTRO_COSTOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                ' When no row matches, the scalar is Nothing and the result is False.
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Returns the operator number as text, or "" when no row matches.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_OPERADOR_INYM(ByVal registro As Integer) As String
        Dim retorno As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_OPERADOR_INYM FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(0) Then retorno = dr.Item(0).ToString Else retorno = ""
                Else
                    retorno = ""
                End If
                ' The reader is closed before the connection is disposed at the end of the outer
                ' Using.
                dr.Close()
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Sets the price-list code used for tiques. Passing Integer.MinValue clears the column to
    ''' NULL, which SELECT_CODIGO_LISTA_PRECIOS_TIQUES turns back into Integer.MinValue.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_LISTA_PRECIOS_TIQUES(ByVal registro As Integer, ByVal codigo_lista_precios_tiques As Integer)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET CODIGO_LISTA_PRECIOS_TIQUES = @CODIGO_LISTA_PRECIOS_TIQUES WHERE REGISTRO = " & registro, con)
                ' For example, 4 is sent as the parameter value 4, while Integer.MinValue
                ' (-2147483648) is sent as DBNull, so that number itself can never be stored
                ' through this method.
                If codigo_lista_precios_tiques <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_TIQUES", codigo_lista_precios_tiques)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_TIQUES", DBNull.Value)
                End If
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same NULL mapping as UPDATE_CODIGO_LISTA_PRECIOS_TIQUES, for the price list of A invoices.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_LISTA_PRECIOS_FACTURAS_A(ByVal registro As Integer, ByVal codigo_lista_precios_factura_a As Integer)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET CODIGO_LISTA_PRECIOS_FACTURAS_A = @CODIGO_LISTA_PRECIOS_FACTURAS_A WHERE REGISTRO = " & registro, con)
                If codigo_lista_precios_factura_a <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_FACTURAS_A", codigo_lista_precios_factura_a)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_FACTURAS_A", DBNull.Value)
                End If
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same NULL mapping, for the price list of B invoices; the read-back counterpart is
    ''' SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_B.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_LISTA_PRECIOS_FACTURAS_B(ByVal registro As Integer, ByVal codigo_lista_precios_factura_b As Integer)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET CODIGO_LISTA_PRECIOS_FACTURAS_B = @CODIGO_LISTA_PRECIOS_FACTURAS_B WHERE REGISTRO = " & registro, con)
                If codigo_lista_precios_factura_b <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_FACTURAS_B", codigo_lista_precios_factura_b)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS_FACTURAS_B", DBNull.Value)
                End If
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the tiques price-list code and returns Integer.MinValue when the column is NULL. This
    ''' mirrors the write side, so a cleared setting round-trips as Integer.MinValue.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_TIQUES(ByVal registro As Integer) As Integer
        Dim retorno As Integer

        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_TIQUES FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                ' The row for registro must exist, because the column is read straight after Read
                ' with no branch for an empty result.
                dr.Read()

                ' DBNull.Value is a single shared instance, so a reference comparison with IsNot
                ' is enough to detect NULL.
                If dr.Item("CODIGO_LISTA_PRECIOS_TIQUES") IsNot DBNull.Value Then
                    ' The Object read from the column is converted implicitly to Integer; for
                    ' example, a stored 7 returns 7.
                    retorno = dr.Item("CODIGO_LISTA_PRECIOS_TIQUES")
                Else
                    retorno = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using

        Return retorno
    End Function

    ''' <summary>
    ''' Reads the A-invoice price-list code, with DBNull becoming Integer.MinValue, which is the
    ''' same convention UPDATE_CODIGO_LISTA_PRECIOS_FACTURAS_A writes.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_A(ByVal registro As Integer) As Integer
        Dim retorno As Integer

        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_FACTURAS_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                ' As in the other code readers, the row is expected to exist before its column is
                ' read.
                dr.Read()


                If dr.Item("CODIGO_LISTA_PRECIOS_FACTURAS_A") IsNot DBNull.Value Then
                    retorno = dr.Item("CODIGO_LISTA_PRECIOS_FACTURAS_A")
                Else
                    retorno = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using

        Return retorno
    End Function

    ''' <summary>
    ''' Returns the current-account sale legend as text.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_VENTA_CUENTA_CORRIENTE(ByVal registro As Integer) As String
        Dim retorno As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT LEYENDA_VENTA_CUENTA_CORRIENTE FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                ' A NULL column comes back as DBNull, whose ToString is "", so a NULL legend
                ' returns an empty string. The row must exist, because with no row ExecuteScalar
                ' returns Nothing and ToString cannot be called on it.
                retorno = cmd.ExecuteScalar.ToString
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Reads the B-invoice price-list code, with DBNull becoming Integer.MinValue to match
    ''' UPDATE_CODIGO_LISTA_PRECIOS_FACTURAS_B.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_B(ByVal registro As Integer) As Integer
        Dim retorno As Integer

        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_FACTURAS_B FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()

                If dr.Item("CODIGO_LISTA_PRECIOS_FACTURAS_B") IsNot DBNull.Value Then
                    retorno = dr.Item("CODIGO_LISTA_PRECIOS_FACTURAS_B")
                Else
                    retorno = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using

        Return retorno
    End Function

    ''' <summary>
    ''' Writes the flag that SELECT_AJUSTAR_TOTAL_FACTURAS_A reads; note that the column is
    ''' AJUSTAR_TOTAL_FACTURAS_A even though the method name omits TOTAL.
    ''' </summary>
    Public Shared Sub UPDATE_AJUSTAR_FACTURAS_A(ByVal registro As Integer, ByVal ajuste As Boolean)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            ' IIf already yields the string "1" or "0" here, and that string is spliced into the
            ' statement as the bit literal.
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET AJUSTAR_TOTAL_FACTURAS_A = " & IIf(ajuste, "1", "0").ToString & " WHERE REGISTRO = " & registro, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Shared Function SELECT_AJUSTAR_TOTAL_FACTURAS_A(ByVal registro As Integer) As Boolean
        Dim retorno As Boolean
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT AJUSTAR_TOTAL_FACTURAS_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                ' A missing row gives Nothing, which converts to False.
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' The legend travels as a parameter, so its text reaches the column exactly as given, quotes
    ''' included. The leyenda argument comes before registro, unlike most methods in this class.
    ''' </summary>
    Public Shared Sub UPDATE_LEYENDA_VENTA_CUENTA_CORRIENTE(ByVal leyenda As String, ByVal registro As Integer)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET LEYENDA_VENTA_CUENTA_CORRIENTE = @LEYENDA_VENTA_CUENTA_CORRIENTE WHERE REGISTRO = @REGISTRO", con)
                ' Parameters are matched by name, so the order in which they are added does not
                ' matter.
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@LEYENDA_VENTA_CUENTA_CORRIENTE", leyenda)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the flag that UPDATE_IMPRIMIR_TIQUE_CTACTE writes; both use the
    ''' IMPRIMIR_CONSTANCIA_VENTA_CTACTE column.
    ''' </summary>
    Public Shared Function SELECT_IMPRIMIR_CONSTANCIA_VENTA_CTACTE(ByVal registro_cuit As Integer) As Boolean
        Dim retorno As Boolean
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT IMPRIMIR_CONSTANCIA_VENTA_CTACTE FROM TABLA_CUITS WHERE REGISTRO = " & registro_cuit, con)
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    Public Shared Sub UPDATE_IMPRIMIR_TIQUE_CTACTE(ByVal registro As Integer, ByVal imprimir As Boolean)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            ' The column updated here is IMPRIMIR_CONSTANCIA_VENTA_CTACTE, despite the TIQUE in
            ' the method name, and the value is written as the literal "1" or "0".
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET IMPRIMIR_CONSTANCIA_VENTA_CTACTE = " & IIf(imprimir, "1", "0").ToString & " WHERE REGISTRO = " & registro, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Sets the ledger-account row used for the cost of goods sold. Integer.MinValue clears the
    ''' column to NULL, which SELECT_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA returns as
    ''' Integer.MinValue.
    ''' </summary>
    Public Shared Sub UPDATE_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA(ByVal registro As Integer, ByVal registro_cuenta_costo As Integer)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA = @REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA WHERE REGISTRO = " & registro, con)
                If registro_cuenta_costo <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA", registro_cuenta_costo)
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA", DBNull.Value)
                End If
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the cost-of-goods account row, with DBNull mapped to Integer.MinValue so callers can
    ''' test for "no account assigned".
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA(ByVal registro As Integer) As Integer
        Dim retorno As Integer
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                ' The row must exist before its column is read here.
                dr.Read()

                If dr.Item("REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA") IsNot DBNull.Value Then
                    retorno = dr.Item("REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA")
                Else
                    retorno = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Reads the limited current-account sale flag written by
    ''' UPDATE_VENTA_CUENTA_CORRIENTE_LIMITADA.
    ''' </summary>
    Public Shared Function SELECT_VENTA_CUENTA_CORRIENTE_LIMITADA(ByVal registro_cuit As Integer) As Boolean
        Dim retorno As Boolean
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT VENTA_CUENTA_CORRIENTE_LIMITADA FROM TABLA_CUITS WHERE REGISTRO = " & registro_cuit, con)
                ' Nothing from a missing row converts to False.
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    Public Shared Sub UPDATE_VENTA_CUENTA_CORRIENTE_LIMITADA(ByVal registro As Integer, ByVal venta_cuenta_corriente_limintada As Boolean)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            ' The Boolean is written as the literal "1" or "0".
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET VENTA_CUENTA_CORRIENTE_LIMITADA = " & IIf(venta_cuenta_corriente_limintada, "1", "0").ToString & " WHERE REGISTRO = " & registro, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stores the decimal count as a Byte parameter, so only values from 0 to 255 can be passed in.
    ''' </summary>
    Public Shared Sub UPDATE_DECIMALES_PRECIO_VENTA_DESATENDIDO(ByVal registro As Integer, ByVal decimales_precio_venta_desatendido As Byte)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET DECIMALES_PRECIO_VENTA_DESATENDIDO = @DECIMALES_PRECIO_VENTA_DESATENDIDO WHERE REGISTRO = " & registro, con)
                cmd.Parameters.AddWithValue("@DECIMALES_PRECIO_VENTA_DESATENDIDO", decimales_precio_venta_desatendido)           'descontinuado
                cmd.Parameters.AddWithValue("@DECIMALES_PRECIO", decimales_precio_venta_desatendido)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the stored decimal count through an implicit conversion of the scalar to Byte; a
    ''' missing row yields Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_PRECIO_VENTA_DESATENDIDO(ByVal registro As Integer) As Byte
        Dim retorno As Byte
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT DECIMALES_PRECIO_VENTA_DESATENDIDO FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Reads whether item codes are numeric. Convert.ToBoolean accepts the column value whether it
    ''' arrives as a Boolean or as a number, treating any nonzero number as True.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_NUMERICO(ByVal registro As Integer) As Boolean
        Dim retorno As Boolean

        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_ITEM_NUMERICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader()
                ' The single expected row is read without a branch, so registro must match an
                ' existing row.
                dr.Read()
                ' Convert.ToBoolean throws InvalidCastException if the column holds DBNull.
                retorno = Convert.ToBoolean(dr(0))
                dr.Close()
            End Using
        End Using

        Return retorno
    End Function

    ''' <summary>
    ''' Same read pattern as SELECT_CODIGO_ITEM_NUMERICO, for the flag that selects automatic item
    ''' codes; NULL or a missing row is not turned into a default value.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_AUTOMATICO(ByVal registro As Integer) As Boolean
        Dim retorno As Boolean

        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_ITEM_AUTOMATICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                retorno = Convert.ToBoolean(dr(0))
                dr.Close()
            End Using
        End Using

        Return retorno
    End Function

    ''' <summary>
    ''' Returns the configured length of numeric item codes as a Byte; a missing row gives Nothing,
    ''' which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_LONGITUD_CODIGO_ITEM_NUMERICO(ByVal registro As Integer) As Byte
        Dim retorno As Byte
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT LONGITUD_CODIGO_ITEM_NUMERICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                retorno = cmd.ExecuteScalar
            End Using
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Returns the stored logo as its raw bytes, or Nothing when the column is NULL, so callers
    ''' must check for Nothing before decoding an image.
    ''' </summary>
    Public Shared Function SELECT_LOGOTIPO(ByVal registro As Integer) As Byte()
        Dim LOGOTIPO As Byte() = Nothing
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT LOGOTIPO FROM TABLA_CUITS WHERE REGISTRO = " & registro, con)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                If dr.Item("LOGOTIPO") IsNot DBNull.Value Then
                    ' The binary column comes back as a Byte array inside an Object, and it is
                    ' assigned by implicit conversion.
                    LOGOTIPO = dr.Item("LOGOTIPO")
                Else
                    LOGOTIPO = Nothing
                End If
                dr.Close()
            End Using
        End Using
        Return LOGOTIPO
    End Function

    ''' <summary>
    ''' Reads the VAT flag, with REGISTRO passed as a parameter instead of concatenated text; a
    ''' missing row converts to False.
    ''' </summary>
    Public Shared Function SELECT_IVA_DECRETO_567_2019(ByVal registro As Integer) As Boolean
        Dim IVA As Boolean
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT IVA_DECRETO_567_2019 FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                IVA = cmd.ExecuteScalar
            End Using
        End Using
        Return IVA
    End Function

    ''' <summary>
    ''' Stores the VAT book format chosen from mTiposGeneral.TiposFormatoLibroIVAEnum.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_FORMATO_LIBRO_IVA(ByVal registro As Integer, ByVal tipoformato_libro_iva As mTiposGeneral.TiposFormatoLibroIVAEnum)
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("UPDATE TABLA_CUITS SET TIPO_FORMATO_LIBRO_IVA = @TIPO_FORMATO_LIBRO_IVA WHERE REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' AddWithValue infers the SQL type from the enum's underlying integer type, so the
                ' member is stored as its numeric value.
                cmd.Parameters.AddWithValue("@TIPO_FORMATO_LIBRO_IVA", tipoformato_libro_iva)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the stored number back and converts it implicitly to the enum. A missing row gives
    ''' Nothing, which becomes the enum member whose value is 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO_FORMATO_LIBRO_IVA(ByVal registro As Integer) As mTiposGeneral.TiposFormatoLibroIVAEnum
        Dim formato As mTiposGeneral.TiposFormatoLibroIVAEnum
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT TIPO_FORMATO_LIBRO_IVA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                formato = cmd.ExecuteScalar
            End Using
        End Using
        Return formato
    End Function

    ''' <summary>
    ''' Returns the CBU number as text. A NULL column becomes "" through DBNull.ToString, and the
    ''' row must exist for ToString to be called on the scalar.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CBU(ByVal registro As Integer) As String
        Dim CBU As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_CBU FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                CBU = cmd.ExecuteScalar.ToString
            End Using
        End Using
        Return CBU
    End Function

    Public Shared Function SELECT_ALIAS_CBU(ByVal registro As Integer) As String
        ' The brackets are needed because ALIAS is a reserved word in Visual Basic; they only let
        ' the word be used as a variable name.
        Dim [ALIAS] As String
        Using con As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As New SqlCommand("SELECT ALIAS_CBU FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' As with SELECT_NUMERO_CBU, a NULL alias returns "" and the row must exist.
                [ALIAS] = cmd.ExecuteScalar.ToString
            End Using
        End Using
        Return [ALIAS]
    End Function

    ''' <summary>
    ''' Reads the current AFIP retention number on the caller's open connection and inside its
    ''' transaction. The read therefore sees changes that this transaction has not committed yet.
    ''' The caller owns both the connection and the transaction and must keep them open; this method
    ''' neither opens nor closes anything.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_RETENCION_AFIP(ByVal trs As SqlTransaction, ByVal registro As Integer) As Integer
        Dim nro As Integer
        Using cmd As New SqlCommand("SELECT 
                                   NUMERO_RETENCION_AFIP 
                                   FROM TABLA_CUITS 
                                   WHERE 
                                   REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' The scalar is converted implicitly to Integer, and a missing row gives Nothing,
            ' which becomes 0.
            nro = cmd.ExecuteScalar
        End Using
        Return nro
    End Function
End Class
