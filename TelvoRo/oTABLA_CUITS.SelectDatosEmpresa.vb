' Reads single settings and data fields of one company row in TABLA_CUITS, chosen by its integer
' REGISTRO key. Every method that queries opens its own connection, runs a one-column SELECT and
' closes everything before returning, so the methods share no state and can be called in any
' order. Text readers turn a missing row into an empty string. The typed readers pick their own
' fallbacks: zero, a default enum member, Nothing, or an exception. The combined-text methods
' chain other readers here, so one call makes several database round trips.
' SELECT_TABLA_CUITS_MAX_REGISTRO gives the highest key in use.
Partial Public Class oTABLA_CUITS

#Region "SELECT"
    ''' <summary>
    ''' Returns the largest REGISTRO in the table, or 0 when there is none. Callers can use it as
    ''' the upper bound when walking company rows.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_MAX_REGISTRO() As Integer
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM TABLA_CUITS", Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    ' An aggregate MAX always returns exactly one row. On an empty table that row
                    ' holds NULL, and this branch turns it into 0.
                    If oDatos.Item(0) IsNot DBNull.Value Then
                        ' Convert.ToInt32 accepts any numeric column type here, so a bigint key
                        ' that fits still converts and one that does not raises OverflowException.
                        SELECT_TABLA_CUITS_MAX_REGISTRO = Convert.ToInt32(oDatos.Item(0))
                    Else
                        SELECT_TABLA_CUITS_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_TABLA_CUITS_MAX_REGISTRO = 0
                End If
                ' Assigning to the function name sets the return value, so the reader can be
                ' closed here and the result still flows out when the Using blocks dispose the
                ' command and connection.
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the CUIT of the row as text via ToString, whatever the column's SQL type. A missing
    ''' row and a NULL column both give an empty string, so callers cannot tell the two apart.
    ''' </summary>
    Public Shared Function SELECT_CUIT(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            ' The integer is joined into the SQL text, e.g. registro = 7 yields "... WHERE
            ' REGISTRO = 7".
            Using cmd As New SqlClient.SqlCommand("SELECT CUIT FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_CUIT = oDatos.Item(0).ToString
                    Else
                        SELECT_CUIT = ""
                    End If
                Else
                    SELECT_CUIT = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the licence serial column as stored. No trimming or formatting is applied, and an
    ''' absent row or NULL gives an empty string.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_LICENCIA_SERIAL(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT LICENCIA_SERIAL FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_TABLA_CUITS_LICENCIA_SERIAL = oDatos.Item(0).ToString
                    Else
                        SELECT_TABLA_CUITS_LICENCIA_SERIAL = ""
                    End If
                Else
                    SELECT_TABLA_CUITS_LICENCIA_SERIAL = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Same row lookup as SELECT_CUIT, but the value is fetched by column name.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NOMBRE FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    ' SqlDataReader matches "nombre" against the selected column NOMBRE by falling
                    ' back to a case-insensitive name match, so the lowercase spelling still finds
                    ' it.
                    If Not IsDBNull(oDatos.Item("nombre")) Then
                        SELECT_NOMBRE = oDatos.Item("nombre").ToString
                    Else
                        SELECT_NOMBRE = ""
                    End If
                Else
                    SELECT_NOMBRE = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the gross-income registration number as text, with an empty string for a NULL value
    ''' or an unknown REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_INGRESOS_BRUTOS(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_INGRESOS_BRUTOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_NUMERO_INGRESOS_BRUTOS = oDatos.Item(0).ToString
                    Else
                        SELECT_NUMERO_INGRESOS_BRUTOS = ""
                    End If
                Else
                    SELECT_NUMERO_INGRESOS_BRUTOS = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the activity start date. Because Nothing assigned to a Date is Date.MinValue
    ''' (01/01/0001), callers detect "no date" by comparing against that value, not against Nothing
    ''' as a reference.
    ''' </summary>
    Public Shared Function SELECT_FECHA_INICIO_ACTIVIDAD(registro As Integer) As Date
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FECHA_INICIO_ACTIVIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        ' The Object is converted implicitly to Date, so the column must hold a
                        ' date or datetime value. A text value that does not parse as a date
                        ' raises InvalidCastException.
                        SELECT_FECHA_INICIO_ACTIVIDAD = oDatos.Item(0)
                    Else
                        SELECT_FECHA_INICIO_ACTIVIDAD = Nothing
                    End If
                Else
                    SELECT_FECHA_INICIO_ACTIVIDAD = Nothing
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the street column as text. An empty string stands for both a NULL street and a
    ''' missing row.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CALLE FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_CALLE = oDatos.Item(0).ToString
                    Else
                        SELECT_CALLE = ""
                    End If
                Else
                    SELECT_CALLE = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the floor column as text, with an empty string when the REGISTRO has no row or the
    ''' value is NULL.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_PISO(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT PISO FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_TABLA_CUITS_PISO = oDatos.Item(0).ToString
                    Else
                        SELECT_TABLA_CUITS_PISO = ""
                    End If
                Else
                    SELECT_TABLA_CUITS_PISO = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the house number column converted with ToString. When no row matches REGISTRO the
    ''' result is an empty string.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_CASA FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_NUMERO_CASA = oDatos.Item(0).ToString
                    Else
                        SELECT_NUMERO_CASA = ""
                    End If
                Else
                    SELECT_NUMERO_CASA = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the DPTO column as text. An empty string is returned when no row has this REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_DPTO(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DPTO FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_DPTO = oDatos.Item(0).ToString
                    Else
                        SELECT_DPTO = ""
                    End If
                Else
                    SELECT_DPTO = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the MANZANA column as text. An unknown REGISTRO yields an empty string.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_MANZANA(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MANZANA FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_TABLA_CUITS_MANZANA = oDatos.Item(0).ToString
                    Else
                        SELECT_TABLA_CUITS_MANZANA = ""
                    End If
                Else
                    SELECT_TABLA_CUITS_MANZANA = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the TORRE column as text, or an empty string when the key matches no row.
    ''' </summary>
    Public Shared Function SELECT_TORRE(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TORRE FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_TORRE = oDatos.Item(0).ToString
                    Else
                        SELECT_TORRE = ""
                    End If
                Else
                    SELECT_TORRE = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the locality text. SELECT_LOCALIDAD_PROVINCIA also uses it to build its combined
    ''' string.
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT LOCALIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    ' Looked up by lowercase name, which the reader resolves to LOCALIDAD by its
                    ' case-insensitive fallback.
                    If Not IsDBNull(oDatos.Item("localidad")) Then
                        SELECT_LOCALIDAD = oDatos.Item("localidad").ToString
                    Else
                        SELECT_LOCALIDAD = ""
                    End If
                Else
                    SELECT_LOCALIDAD = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the postal code column as text. Numeric codes come back in their ToString form, and
    ''' an unknown REGISTRO gives an empty string.
    ''' </summary>
    Public Shared Function SELECT_CP(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CP FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_CP = oDatos.Item(0).ToString
                    Else
                        SELECT_CP = ""
                    End If
                Else
                    SELECT_CP = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the DOMICILIO column as text. SELECT_DIRECCION_EMPRESA builds on it, and an unknown
    ''' REGISTRO gives an empty string.
    ''' </summary>
    Public Shared Function SELECT_DOMICILIO(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DOMICILIO FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_DOMICILIO = oDatos.Item(0).ToString
                    Else
                        SELECT_DOMICILIO = ""
                    End If
                Else
                    SELECT_DOMICILIO = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the second address column as text, with an empty string when no row has this
    ''' REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_DOMICILIO2(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DOMICILIO2 FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_DOMICILIO2 = oDatos.Item(0).ToString
                    Else
                        SELECT_DOMICILIO2 = ""
                    End If
                Else
                    SELECT_DOMICILIO2 = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Joins the address and province name with " - ". For example, address "D" and province "P"
    ''' give "D - P", and a missing row gives "" for the address part, i.e. " - P". It runs separate
    ''' queries for the address and the province code, then calls oTIPOS_PROVINCIA.SELECT_NOMBRE.
    ''' </summary>
    Public Shared Function SELECT_DIRECCION_EMPRESA(registro As Integer) As String
        Return SELECT_DOMICILIO(registro) & " - " & SELECT_NOMBRE_PROVINCIA(registro)
    End Function
    ''' <summary>
    ''' Same joining as SELECT_DIRECCION_EMPRESA, with the locality in place of the address, e.g. "L
    ''' - P".
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD_PROVINCIA(registro As Integer) As String
        Return SELECT_LOCALIDAD(registro) & " - " & SELECT_NOMBRE_PROVINCIA(registro)
    End Function

    ''' <summary>
    ''' Returns the activity column as text. An empty string is returned when the REGISTRO is not
    ''' found.
    ''' </summary>
    Public Shared Function SELECT_ACTIVIDAD(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ACTIVIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(0) Then
                        SELECT_ACTIVIDAD = oDatos.Item(0).ToString
                    Else
                        SELECT_ACTIVIDAD = ""
                    End If
                Else
                    SELECT_ACTIVIDAD = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the province code as a Short. SELECT_NOMBRE_PROVINCIA turns it into a name.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_PROVINCIA(ByVal registro As Integer) As Short
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                ' ExecuteScalar returns Nothing when no row matches, and the implicit conversion
                ' turns that into 0. A NULL column comes back as DBNull, which cannot convert to
                ' Short and raises InvalidCastException.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Two-step lookup: the province code is read from this table first, then passed to
    ''' oTIPOS_PROVINCIA.SELECT_NOMBRE for the name.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE_PROVINCIA(registro As Integer) As String
        Return oTIPOS_PROVINCIA.SELECT_NOMBRE(SELECT_CODIGO_PROVINCIA(registro))
    End Function
    ''' <summary>
    ''' Returns how delivery-note invoicing is controlled for the company, falling back to Preguntar
    ''' when the key has no row.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION_REMITO(registro As Integer) As mTiposGeneral.TiposControlFacturacionRemitoENUM
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_CONTROL_FACTURACION_REMITOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' The stored value is cast straight to the enum, so it must be a non-NULL
                    ' number. Values with no named member still cast and pass through unchanged.
                    SELECT_TIPO_CONTROL_FACTURACION_REMITO = CType(dr.Item(0), mTiposGeneral.TiposControlFacturacionRemitoENUM)
                Else
                    SELECT_TIPO_CONTROL_FACTURACION_REMITO = mTiposGeneral.TiposControlFacturacionRemitoENUM.Preguntar
                End If
                dr.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the purchase-reception control setting, using the same enum as
    ''' SELECT_TIPO_CONTROL_FACTURACION_REMITO.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA(registro As Integer) As mTiposGeneral.TiposControlFacturacionRemitoENUM
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", Cn)
                ' Here REGISTRO is passed as a SQL parameter rather than joined into the text, and
                ' the result is the same for any integer.
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' With no matching row ExecuteScalar gives Nothing, which converts to the enum's
                ' zero value, unlike the Preguntar fallback of the remito reader.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the company's VAT condition as an enum.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_IVA(ByVal registro As Integer) As mTiposGeneral.TiposCondicionIvaEmpresasENUM
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                ' CType of Nothing (no row) yields the enum's zero value, while a NULL column
                ' (DBNull) raises InvalidCastException, so callers should pass an existing
                ' REGISTRO.
                Return CType(cmd.ExecuteScalar(), mTiposGeneral.TiposCondicionIvaEmpresasENUM)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the registry inscription number as text.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_INSCRIPCION_RPC(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_INSCRIPCION_RPC FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim valor As Object = cmd.ExecuteScalar
                ' Only DBNull is caught here, so a NULL column gives an empty string.
                If IsDBNull(valor) Then Return ""
                ' When no row matches, valor is Nothing, which passes the DBNull test above and is
                ' returned as a Nothing string rather than "". Callers should check for both.
                Return valor
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns which electronic-invoicing web service the company uses, with Ninguno for a NULL
    ''' column or an unknown REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_FE_TIPO_WEBSERVICE(registro As Integer) As mTiposGeneral.TiposWebServicesEnum
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FE_TIPO_WEBSERVICE FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The column is read by name, and the non-null value converts implicitly from
                    ' the stored number to the enum.
                    If Not dr.Item("fe_tipo_webservice") Is DBNull.Value Then
                        SELECT_FE_TIPO_WEBSERVICE = dr.Item("fe_tipo_webservice")
                    Else
                        SELECT_FE_TIPO_WEBSERVICE = mTiposGeneral.TiposWebServicesEnum.Ninguno
                    End If
                Else
                    SELECT_FE_TIPO_WEBSERVICE = mTiposGeneral.TiposWebServicesEnum.Ninguno
                End If
                dr.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the gross-income regime as an enum, using a parameterized REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_TIPO_INGRESOS_BRUTOS(ByVal registro As Integer) As mTiposGeneral.TiposRegimenIngresosBrutosENUM
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_INGRESOS_BRUTOS FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", Cn)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' An unknown key gives the enum's zero value through CType(Nothing). A NULL column
                ' raises InvalidCastException.
                Return CType(cmd.ExecuteScalar(), mTiposGeneral.TiposRegimenIngresosBrutosENUM)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns whether the FE_TRIPLICADO flag is set for the company.
    ''' </summary>
    Public Shared Function SELECT_TRIPLICADO(ByVal registro As Integer) As Boolean
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FE_TRIPLICADO FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not tested, so the row must exist. If it does not,
                ' accessing Item on the next line raises InvalidOperationException.
                dr.Read()
                ' Convert.ToBoolean maps a bit column directly and treats numeric values as
                ' nonzero = True. A NULL (DBNull) raises InvalidCastException.
                SELECT_TRIPLICADO = Convert.ToBoolean(dr.Item("fe_triplicado"))
                dr.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the flag that asks for a cost destination on purchase invoices. CType(Nothing,
    ''' Boolean) makes an unknown REGISTRO read as False, while a NULL column raises
    ''' InvalidCastException.
    ''' </summary>
    Public Shared Function SELECT_SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA(registro As Integer) As Boolean
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Return CType(cmd.ExecuteScalar, Boolean)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the RG1361 column as a Boolean, under the same precondition as SELECT_TRIPLICADO: the
    ''' row must exist and the value must not be NULL.
    ''' </summary>
    Public Shared Function SELECT_RG1631(ByVal registro As Integer) As Boolean
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT RG1361 FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                SELECT_RG1631 = Convert.ToBoolean(dr.Item("rg1361"))
                dr.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the stored format text for type A vouchers, with an empty string when it is NULL or
    ''' the row is missing.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_A(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_COMPROBANTES_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_FORMATO_COMPROBANTES_A = oDatos.Item(0).ToString
                    Else
                        SELECT_FORMATO_COMPROBANTES_A = ""
                    End If
                Else
                    SELECT_FORMATO_COMPROBANTES_A = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the stored format text for type B vouchers, with an empty string for NULL or a
    ''' missing row.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_B(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_COMPROBANTES_B FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_FORMATO_COMPROBANTES_B = oDatos.Item(0).ToString
                    Else
                        SELECT_FORMATO_COMPROBANTES_B = ""
                    End If
                Else
                    SELECT_FORMATO_COMPROBANTES_B = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the stored format text for type C vouchers, falling back to an empty string in the
    ''' same cases as types A and B.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_C(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_COMPROBANTES_C FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_FORMATO_COMPROBANTES_C = oDatos.Item(0).ToString
                    Else
                        SELECT_FORMATO_COMPROBANTES_C = ""
                    End If
                Else
                    SELECT_FORMATO_COMPROBANTES_C = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the R delivery-note format text, or an empty string.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_REMITOS_R(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_REMITOS_R FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_FORMATO_REMITOS_R = oDatos.Item(0).ToString
                    Else
                        SELECT_FORMATO_REMITOS_R = ""
                    End If
                Else
                    SELECT_FORMATO_REMITOS_R = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the X delivery-note format text, or an empty string.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_REMITOS_X(ByVal registro As Integer) As String
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_REMITOS_X FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item(0)) Then
                        SELECT_FORMATO_REMITOS_X = oDatos.Item(0).ToString
                    Else
                        SELECT_FORMATO_REMITOS_X = ""
                    End If
                Else
                    SELECT_FORMATO_REMITOS_X = ""
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns how many decimal places quantities use, defaulting to 2.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_CANTIDAD(ByVal registro As Integer) As Byte
        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DECIMALES_CANTIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, Cn)
                Dim oDatos As SqlClient.SqlDataReader = cmd.ExecuteReader
                If oDatos.Read Then
                    If Not IsDBNull(oDatos.Item("decimales_cantidad")) Then
                        ' The value is narrowed implicitly to Byte, so it must lie between 0 and
                        ' 255. Outside that range the conversion raises OverflowException.
                        SELECT_DECIMALES_CANTIDAD = oDatos.Item("decimales_cantidad")
                    Else
                        ' A NULL column and a missing row both fall back to 2, so a company
                        ' without the setting behaves as if it had 2 decimals.
                        SELECT_DECIMALES_CANTIDAD = 2
                    End If
                Else
                    SELECT_DECIMALES_CANTIDAD = 2
                End If
                oDatos.Close()
            End Using
        End Using
    End Function
#End Region


End Class
