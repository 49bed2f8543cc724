' Reads single settings of one taxpayer row from TABLA_CUITS on the central SQL Server database,
' whose connection string comes from oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL. Each Shared
' function opens its own connection, runs one query keyed by REGISTRO (or by CUIT), converts the
' first column of the first row and disposes everything before returning, so no state is kept
' between calls. A few functions chain others, such as the address and province helpers and the
' certificate loader, and each link is a separate round trip. Missing rows and NULL columns map to
' per-method defaults such as "", 0, Nothing, 2 or Int32.MinValue, while several functions read
' and convert without such checks and so expect the row to exist and the column to be filled.
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Security

''' <summary>
''' Holds only Shared functions and no fields, so callers share nothing here except the database
''' itself.
''' </summary>
Public Class oSERVIDOR_CENTRAL_TABLA_CUITS

#Region "SELECT"
    ''' <summary>
    ''' Looks up the numeric REGISTRO key for a CUIT string, which is the key most of the lookups
    ''' below take; if several rows carry the same CUIT, the first one the server returns wins,
    ''' because the query has no ORDER BY.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CUIT(cuit As String) As Integer
        Using cmDB As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cmDB.Open()
            Using qSQL As New SqlCommand("SELECT REGISTRO FROM TABLA_CUITS WHERE CUIT = @CUIT", cmDB)
                ' A Nothing argument is turned into "" so the parameter still carries a value;
                ' such a search simply finds no row and ends in the 0 result below.
                qSQL.Parameters.AddWithValue("@CUIT", If(cuit, ""))
                Dim dr = qSQL.ExecuteReader

                If dr.Read Then
                    ' The column value is converted to Integer by late binding on assignment to
                    ' the function name.
                    SELECT_REGISTRO_CUIT = dr(0)
                Else
                    ' Nothing assigned to an Integer result is 0, so an unknown CUIT comes back as
                    ' 0 rather than raising an error.
                    SELECT_REGISTRO_CUIT = Nothing
                End If

                ' The reader is closed explicitly because it is not in a Using block; the outer
                ' Using blocks then dispose the command and the connection.
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reports whether at least one row has this CUIT; duplicates still give True, because only a
    ''' count above zero is tested.
    ''' </summary>
    Public Shared Function EXISTE(cuit As String) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE CUIT = @CUIT", oConn)
                ' Same Nothing-to-"" substitution as SELECT_REGISTRO_CUIT, so a Nothing CUIT is
                ' counted as an empty string and normally gives False.
                oCmd.Parameters.AddWithValue("@CUIT", If(cuit, ""))

                ' COUNT(*) comes back boxed, and Convert.ToInt32 unboxes it for the comparison;
                ' for example, 2 matching rows give 2 > 0, which is True.
                If Convert.ToInt32(oCmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Overload taking the numeric key instead; the Integer is written into the SQL text as its
    ''' digits rather than sent as a parameter.
    ''' </summary>
    Public Shared Function EXISTE(registro As Integer) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                If Convert.ToInt32(oCmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the highest REGISTRO in the table, for example 12 when the keys are 3, 7 and 12, or
    ''' 0 when the table is empty.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_MAX_REGISTRO() As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT MAX(REGISTRO) FROM TABLA_CUITS", oConn)

                ' MAX with no GROUP BY always yields exactly one row, so on an empty table Read
                ' succeeds and the column holds DBNull.
                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    ' The DBNull test lets an empty table fall through to Nothing, which becomes 0
                    ' for an Integer result, instead of failing the conversion.
                    If Not oDataReader.Item(0) Is DBNull.Value Then SELECT_TABLA_CUITS_MAX_REGISTRO = Convert.ToInt32(oDataReader.Item(0)) Else SELECT_TABLA_CUITS_MAX_REGISTRO = Nothing
                Else
                    ' Same 0 result as the NULL case, so callers cannot tell the two apart.
                    SELECT_TABLA_CUITS_MAX_REGISTRO = Nothing
                End If

                oDataReader.Close()

            End Using

        End Using
    End Function

    ''' <summary>
    ''' Inverse of SELECT_REGISTRO_CUIT: it returns the CUIT text for a key, or "" when no row
    ''' matches or the column is NULL.
    ''' </summary>
    Public Shared Function SELECT_CUIT(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CUIT FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    ' ToString gives the text form of whatever type the column has.
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_CUIT = oDataReader.Item(0).ToString Else SELECT_CUIT = ""
                Else
                    SELECT_CUIT = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the stored license serial as text, with "" standing for both "no row" and "NULL
    ''' column".
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_LICENCIA_SERIAL(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LICENCIA_SERIAL FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_TABLA_CUITS_LICENCIA_SERIAL = oDataReader.Item(0).ToString Else SELECT_TABLA_CUITS_LICENCIA_SERIAL = ""
                Else
                    SELECT_TABLA_CUITS_LICENCIA_SERIAL = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Reads the name column by name rather than by position; the reader falls back to a
    ''' case-insensitive match, so "nombre" finds the NOMBRE column selected in the query.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT NOMBRE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item("nombre")) Then SELECT_NOMBRE = oDataReader.Item("nombre").ToString Else SELECT_NOMBRE = ""
                Else
                    SELECT_NOMBRE = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the gross-income number as text; the regime type comes from
    ''' SELECT_TIPO_INGRESOS_BRUTOS instead.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_INGRESOS_BRUTOS(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT NUMERO_INGRESOS_BRUTOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_NUMERO_INGRESOS_BRUTOS = oDataReader.Item(0).ToString Else SELECT_NUMERO_INGRESOS_BRUTOS = ""
                Else
                    SELECT_NUMERO_INGRESOS_BRUTOS = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the activity start date; when no row matches or the column is NULL, the result is
    ''' Nothing, which for Date is Date.MinValue.
    ''' </summary>
    Public Shared Function SELECT_FECHA_INICIO_ACTIVIDAD(registro As Integer) As Date
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FECHA_INICIO_ACTIVIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    ' CDate converts the stored value; a non-NULL value that is not a date would
                    ' raise an InvalidCastException here.
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FECHA_INICIO_ACTIVIDAD = CDate(oDataReader.Item(0)) Else SELECT_FECHA_INICIO_ACTIVIDAD = Nothing
                Else
                    SELECT_FECHA_INICIO_ACTIVIDAD = Nothing
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Street text, or "" for a missing row or a NULL column, following the same reader pattern as
    ''' SELECT_CUIT.
    ''' </summary>
    Public Shared Function SELECT_CALLE(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CALLE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_CALLE = oDataReader.Item(0).ToString Else SELECT_CALLE = ""
                Else
                    SELECT_CALLE = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Floor text for the address; a missing row gives "".
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_PISO(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT PISO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_TABLA_CUITS_PISO = oDataReader.Item(0).ToString Else SELECT_TABLA_CUITS_PISO = ""
                Else
                    SELECT_TABLA_CUITS_PISO = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' House number returned as text; a missing row gives "", and a NULL column also ends as ""
    ''' because DBNull's ToString is an empty string.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT NUMERO_CASA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_NUMERO_CASA = oDataReader.Item(0).ToString Else SELECT_NUMERO_CASA = ""
                Else
                    SELECT_NUMERO_CASA = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Apartment text, with the same empty-string results as SELECT_NUMERO_CASA for missing rows
    ''' and NULL values.
    ''' </summary>
    Public Shared Function SELECT_DPTO(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DPTO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_DPTO = oDataReader.Item(0).ToString Else SELECT_DPTO = ""
                Else
                    SELECT_DPTO = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Block text for the address, returned as "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CUITS_MANZANA(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT MANZANA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_TABLA_CUITS_MANZANA = oDataReader.Item(0).ToString Else SELECT_TABLA_CUITS_MANZANA = ""
                Else
                    SELECT_TABLA_CUITS_MANZANA = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Tower text for the address, with the same "" results.
    ''' </summary>
    Public Shared Function SELECT_TORRE(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT TORRE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_TORRE = oDataReader.Item(0).ToString Else SELECT_TORRE = ""
                Else
                    SELECT_TORRE = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Locality text read by column name; SELECT_LOCALIDAD_PROVINCIA combines it with the province
    ''' name.
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LOCALIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item("localidad")) Then SELECT_LOCALIDAD = oDataReader.Item("localidad").ToString Else SELECT_LOCALIDAD = ""
                Else
                    SELECT_LOCALIDAD = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Postal code, returned as text so that any leading characters are kept as stored.
    ''' </summary>
    Public Shared Function SELECT_CP(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CP FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_CP = oDataReader.Item(0).ToString Else SELECT_CP = ""
                Else
                    SELECT_CP = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Address line that SELECT_DIRECCION_EMPRESA combines with the province name.
    ''' </summary>
    Public Shared Function SELECT_DOMICILIO(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DOMICILIO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_DOMICILIO = oDataReader.Item(0).ToString Else SELECT_DOMICILIO = ""
                Else
                    SELECT_DOMICILIO = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Second address line, read independently of DOMICILIO.
    ''' </summary>
    Public Shared Function SELECT_DOMICILIO2(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DOMICILIO2 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_DOMICILIO2 = oDataReader.Item(0).ToString Else SELECT_DOMICILIO2 = ""
                Else
                    SELECT_DOMICILIO2 = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds "domicilio - provincia" from separate round trips; for example "Calle 1" and province
    ''' "N" give "Calle 1 - N", and if both lookups come back empty the result is " - ".
    ''' </summary>
    Public Shared Function SELECT_DIRECCION_EMPRESA(registro As Integer) As String
        Dim sDIRECCION_EMPRESA As String = SELECT_DOMICILIO(registro) & " - " & SELECT_NOMBRE_PROVINCIA(registro)
        Return sDIRECCION_EMPRESA
    End Function

    ''' <summary>
    ''' Same composition as SELECT_DIRECCION_EMPRESA, but with the locality in front of the province
    ''' name.
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD_PROVINCIA(registro As Integer) As String
        Dim sLOCALIDAD_PROVINCIA As String = SELECT_LOCALIDAD(registro) & " - " & SELECT_NOMBRE_PROVINCIA(registro)
        Return sLOCALIDAD_PROVINCIA
    End Function

    ''' <summary>
    ''' Activity description text, or "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_ACTIVIDAD(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT ACTIVIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_ACTIVIDAD = oDataReader.Item(0).ToString Else SELECT_ACTIVIDAD = ""
                Else
                    SELECT_ACTIVIDAD = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Province code as Int16; with no row ExecuteScalar gives Nothing, which converts to 0, while
    ''' a NULL column would fail the late-bound conversion.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_PROVINCIA(registro As Integer) As Int16
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                ' The Object from ExecuteScalar is narrowed to Int16 on assignment, so a stored
                ' value outside -32768..32767 would overflow here.
                Dim oResponse As Int16 = oCmd.ExecuteScalar()
                Return oResponse

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Two-step lookup: the code from SELECT_CODIGO_PROVINCIA, which is 0 for a missing row, is
    ''' passed to oTIPOS_PROVINCIA.SELECT_NOMBRE to get the text.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE_PROVINCIA(registro As Integer) As String
        Dim sNOMBRE_PROVINCIA As String
        sNOMBRE_PROVINCIA = oTIPOS_PROVINCIA.SELECT_NOMBRE(oSERVIDOR_CENTRAL_TABLA_CUITS.SELECT_CODIGO_PROVINCIA(registro))
        Return sNOMBRE_PROVINCIA
    End Function

    ''' <summary>
    ''' Returns how invoicing is checked against delivery notes for this taxpayer, as the remito
    ''' control enum.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION_REMITO(ByVal registro As Integer) As mTiposGeneral.TiposControlFacturacionRemitoENUM

        Dim bRESPUESTA As mTiposGeneral.TiposControlFacturacionRemitoENUM
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT TIPO_CONTROL_FACTURACION_REMITOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader

                If oDataReader.Read Then
                    ' The stored number is converted to the enum by late binding, so a NULL column
                    ' would fail the conversion here.
                    bRESPUESTA = oDataReader.Item(0)
                Else
                    ' A missing row falls back to Preguntar rather than to the enum's zero value.
                    bRESPUESTA = mTiposGeneral.TiposControlFacturacionRemitoENUM.Preguntar
                End If

                oDataReader.Close()

            End Using
        End Using
        Return bRESPUESTA

    End Function

    ''' <summary>
    ''' Same enum type as the remito setting but from the purchase-reception column; here a missing
    ''' row yields Nothing from ExecuteScalar, which converts to the enum member whose value is 0,
    ''' not to Preguntar.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA(ByVal registro As Integer) As mTiposGeneral.TiposControlFacturacionRemitoENUM

        Dim bRESPUESTA As mTiposGeneral.TiposControlFacturacionRemitoENUM
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                bRESPUESTA = oCmd.ExecuteScalar

            End Using
        End Using
        Return bRESPUESTA

    End Function

    ''' <summary>
    ''' Esta función devuelve la condición del IVA del Solicitado al Servidor
    ''' </summary>
    ''' <param name="registro">Registro del Cuit</param>
    Public Shared Function SELECT_CONDICION_IVA(ByVal registro As Integer) As mTiposGeneral.TiposCondicionIvaEmpresasENUM
        ' ExecuteScalar's Object is converted to the IVA condition enum on assignment; a missing
        ' row gives the enum's 0 value.
        Dim bIVA As mTiposGeneral.TiposCondicionIvaEmpresasENUM

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                bIVA = oCmd.ExecuteScalar

            End Using
        End Using

        Return bIVA

    End Function

    ''' <summary>
    ''' The scalar is converted to String on assignment, so a missing row returns Nothing rather
    ''' than "".
    ''' </summary>
    Public Shared Function SELECT_NUMERO_INSCRIPCION_RPC(registro As Integer) As String
        Dim sNUMERO_INSCRIPCION_RPC As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT NUMERO_INSCRIPCION_RPC FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                sNUMERO_INSCRIPCION_RPC = oCmd.ExecuteScalar

            End Using
        End Using
        Return sNUMERO_INSCRIPCION_RPC
    End Function

    ''' <summary>
    ''' Returns which electronic-invoicing web service the taxpayer uses; a NULL column and a
    ''' missing row both give Ninguno.
    ''' </summary>
    Public Shared Function SELECT_FE_TIPO_WEBSERVICE(registro As Integer) As mTiposGeneral.TiposWebServicesEnum

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_TIPO_WEBSERVICE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader()
                If oDataReader.Read Then
                    If Not oDataReader.Item("fe_tipo_webservice") Is DBNull.Value Then
                        ' The stored number is converted to TiposWebServicesEnum by late binding.
                        SELECT_FE_TIPO_WEBSERVICE = oDataReader.Item("fe_tipo_webservice")
                    Else
                        SELECT_FE_TIPO_WEBSERVICE = mTiposGeneral.TiposWebServicesEnum.Ninguno
                    End If
                Else
                    SELECT_FE_TIPO_WEBSERVICE = mTiposGeneral.TiposWebServicesEnum.Ninguno

                End If
                oDataReader.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Devuelve el regimen de ingresos brutos y no el numero
    ''' </summary>
    Public Shared Function SELECT_TIPO_INGRESOS_BRUTOS(ByVal registro As Integer) As mTiposGeneral.TiposRegimenIngresosBrutosENUM
        ' Parameterized read of the regime enum; with no row ExecuteScalar gives Nothing, which
        ' becomes the enum's 0 value.
        Dim bRESPUESTA As mTiposGeneral.TiposRegimenIngresosBrutosENUM

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT TIPO_INGRESOS_BRUTOS FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                bRESPUESTA = oCmd.ExecuteScalar

            End Using
        End Using

        Return bRESPUESTA

    End Function

    ''' <summary>
    ''' Reads the triplicate-copy flag for electronic invoices, and expects the row to exist and the
    ''' column to be filled.
    ''' </summary>
    Public Shared Function SELECT_TRIPLICADO(registro As Integer) As Boolean
        Dim bRESPUESTA As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_TRIPLICADO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                ' Read's result is not checked, so if no row matches, the Item call below raises
                ' an InvalidOperationException.
                oDataReader.Read()
                ' Convert.ToBoolean accepts a bit value or any number, where nonzero means True;
                ' DBNull would raise an InvalidCastException.
                bRESPUESTA = Convert.ToBoolean(oDataReader.Item("fe_triplicado"))
                oDataReader.Close()

            End Using
        End Using
        Return bRESPUESTA

    End Function

    ''' <summary>
    ''' Flag read through ExecuteScalar; a missing row gives Nothing, which converts to False.
    ''' </summary>
    Public Shared Function SELECT_SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA(registro As Integer) As Boolean
        Dim bRESPUESTA As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                bRESPUESTA = oCmd.ExecuteScalar

            End Using
        End Using
        Return bRESPUESTA

    End Function

    ''' <summary>
    ''' Reads the RG1361 column; like SELECT_TRIPLICADO it reads without checking for a row and
    ''' converts with Convert.ToBoolean.
    ''' </summary>
    Public Shared Function SELECT_RG1631(registro As Integer) As Boolean
        Dim bRESPUESTA As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT RG1361 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                bRESPUESTA = Convert.ToBoolean(oDataReader.Item("rg1361"))
                oDataReader.Close()

            End Using
        End Using
        Return bRESPUESTA
    End Function

    ''' <summary>
    ''' Print format name for A vouchers, with "" when no row matches or the column is NULL.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_A(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FORMATO_COMPROBANTES_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FORMATO_COMPROBANTES_A = oDataReader.Item(0).ToString Else SELECT_FORMATO_COMPROBANTES_A = ""
                Else
                    SELECT_FORMATO_COMPROBANTES_A = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Print format name for B vouchers, following the same pattern as the A variant.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_B(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FORMATO_COMPROBANTES_B FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FORMATO_COMPROBANTES_B = oDataReader.Item(0).ToString Else SELECT_FORMATO_COMPROBANTES_B = ""
                Else
                    SELECT_FORMATO_COMPROBANTES_B = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Print format name for C vouchers, following the same pattern.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_COMPROBANTES_C(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FORMATO_COMPROBANTES_C FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FORMATO_COMPROBANTES_C = oDataReader.Item(0).ToString Else SELECT_FORMATO_COMPROBANTES_C = ""
                Else
                    SELECT_FORMATO_COMPROBANTES_C = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Print format name for R delivery notes, with "" as the fallback.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_REMITOS_R(registro As Integer) As String

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FORMATO_REMITOS_R FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FORMATO_REMITOS_R = oDataReader.Item(0).ToString Else SELECT_FORMATO_REMITOS_R = ""
                Else
                    SELECT_FORMATO_REMITOS_R = ""
                End If

                oDataReader.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Print format name for X delivery notes, with "" as the fallback.
    ''' </summary>
    Public Shared Function SELECT_FORMATO_REMITOS_X(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FORMATO_REMITOS_X FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FORMATO_REMITOS_X = oDataReader.Item(0).ToString Else SELECT_FORMATO_REMITOS_X = ""
                Else
                    SELECT_FORMATO_REMITOS_X = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Number of decimals for quantities, read as a Byte; both a NULL column and a missing row give
    ''' 2.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_CANTIDAD(ByVal registro As Integer) As Byte
        Dim bDECIMALES As Byte

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DECIMALES_CANTIDAD FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    ' A stored value outside 0..255 would overflow the Byte conversion.
                    If Not IsDBNull(oDataReader.Item("decimales_cantidad")) Then bDECIMALES = oDataReader.Item("decimales_cantidad") Else bDECIMALES = 2
                Else
                    bDECIMALES = 2
                End If

                oDataReader.Close()

            End Using
        End Using

        Return bDECIMALES

    End Function


    ''' <summary>
    ''' Longitud de descripcion de items en tiques y presupuestos
    ''' </summary>
    Public Shared Function SELECT_LONGITUD_DESCRIPCION_ITEM(ByVal registro As Integer) As Int16
        ' Maximum item description length as Int16; the row is read without checking, so a missing
        ' row raises on the Item call, and a NULL column fails the conversion.
        Dim bLongitud As Int16

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LONGITUD_DESCRIPCION_ITEM FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                bLongitud = oDataReader.Item("longitud_descripcion_item")
                oDataReader.Close()
            End Using
        End Using

        Return bLongitud

    End Function
    ''' <summary>
    ''' Number of decimals for prices, with the same default of 2 as SELECT_DECIMALES_CANTIDAD.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_PRECIO(ByVal registro As Integer) As Byte
        Dim bDECIMALES As Byte

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DECIMALES_PRECIO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item("decimales_precio")) Then bDECIMALES = oDataReader.Item("decimales_precio") Else bDECIMALES = 2
                Else
                    bDECIMALES = 2
                End If

                oDataReader.Close()

            End Using
        End Using

        Return bDECIMALES

    End Function

    ''' <summary>
    ''' Sender address for mailing electronic invoices; this and the following SMTP getters each
    ''' open their own connection, so reading a full mail configuration costs one round trip per
    ''' field.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MAIL(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_MAIL FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_MAIL = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_MAIL = ""
                Else
                    SELECT_FE_MAIL_SMTP_MAIL = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' SMTP user name, read from FE_MAIL_SMTP_USER_NAME, with "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_USERNAME(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_USER_NAME FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_USERNAME = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_USERNAME = ""
                Else
                    SELECT_FE_MAIL_SMTP_USERNAME = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' SMTP password returned as plain text, with "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_PASSWORD(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_PASSWORD FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_PASSWORD = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_PASSWORD = ""
                Else
                    SELECT_FE_MAIL_SMTP_PASSWORD = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' SMTP host name, with "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_HOST(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_HOST FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_HOST = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_HOST = ""
                Else
                    SELECT_FE_MAIL_SMTP_HOST = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' SMTP port; a missing row and a NULL column both give Int32.MinValue, a value no TCP port
    ''' (0..65535) can have, so callers can tell that no port is set.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_PORT(ByVal registro As Integer) As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_PORT FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_PORT = oDataReader.Item(0) Else SELECT_FE_MAIL_SMTP_PORT = CInt(Int32.MinValue)
                Else
                    SELECT_FE_MAIL_SMTP_PORT = CInt(Int32.MinValue)
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' SSL switch for SMTP; a NULL column and a missing row both read as False.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_ENABLE_SSL(ByVal registro As Integer) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_ENABLE_SSL FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_ENABLE_SSL = oDataReader.Item(0) Else SELECT_FE_MAIL_SMTP_ENABLE_SSL = False
                Else
                    SELECT_FE_MAIL_SMTP_ENABLE_SSL = False
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Subject text for outgoing invoice mails, with "" as the fallback.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MENSAJE_SUBJECT(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_MENSAJE_SUBJECT FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_MENSAJE_SUBJECT = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_MENSAJE_SUBJECT = ""
                Else
                    SELECT_FE_MAIL_SMTP_MENSAJE_SUBJECT = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Body text for outgoing invoice mails, with "" as the fallback.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MENSAJE_BODY(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_MAIL_SMTP_MENSAJE_BODY FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_MAIL_SMTP_MENSAJE_BODY = oDataReader.Item(0).ToString Else SELECT_FE_MAIL_SMTP_MENSAJE_BODY = ""
                Else
                    SELECT_FE_MAIL_SMTP_MENSAJE_BODY = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Loads the stored certificate bytes and imports them with the password from
    ''' SELECT_FE_PASSWORD_CERTIFICADO_X509; it returns Nothing when no row matches or the column is
    ''' NULL.
    ''' </summary>
    Public Shared Function SELECT_FE_CERTIFICADO_X509(registro As Int32) As X509Certificate2

        ' The empty certificate object is created up front, and only filled by Import when bytes
        ' exist.
        Dim oX509Certificado_Output As New X509Certificate2
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_CERTIFICADO_X509 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader As SqlDataReader = oCmd.ExecuteReader
                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then

                        ' The column is expected to be varbinary; the late-bound conversion to
                        ' Byte() fails for any other type.
                        Dim lstByt_Certificado As Byte() = oDataReader.Item(0)
                        ' The password lookup opens a second connection while this reader is still
                        ' open, which works because the two connections are separate;
                        ' PersistKeySet keeps the imported private key in the key store instead of
                        ' removing it when the object is released.
                        oX509Certificado_Output.Import(lstByt_Certificado, SELECT_FE_PASSWORD_CERTIFICADO_X509(registro), X509KeyStorageFlags.PersistKeySet)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Using

            Return oX509Certificado_Output
        End Using

    End Function

    ''' <summary>
    ''' Reads the certificate password and wraps it in a SecureString for X509Certificate2.Import; a
    ''' NULL column or a missing row yields an empty SecureString.
    ''' </summary>
    Public Shared Function SELECT_FE_PASSWORD_CERTIFICADO_X509(registro As Int32) As SecureString
        Dim sStrong As String
        Dim sPassword As SecureString
        Dim oDataReader As SqlDataReader
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_PASSWORD_CERTIFICADO_X509 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                oDataReader = oCmd.ExecuteReader
                If oDataReader.Read Then
                    If Not oDataReader.Item(0) Is DBNull.Value Then
                        sStrong = oDataReader.Item(0).ToString
                    Else
                        sStrong = ""
                    End If
                Else
                    sStrong = ""
                End If
                oDataReader.Close()

            End Using
            sPassword = New SecureString()
            ' The string is copied into the SecureString one character at a time; an empty string
            ' leaves it with length 0.
            For Each c As Char In sStrong.ToCharArray

                sPassword.AppendChar(c)
            Next
            ' Making it read-only stops the receiving code from appending to or changing the
            ' password.
            sPassword.MakeReadOnly()

            Return sPassword

        End Using
    End Function

    ''' <summary>
    ''' Total number of rows in the table, with no filter.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS", oConn)

                Dim oResponse As Integer = oCmd.ExecuteScalar()
                Return oResponse

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts rows whose ACTIVO column is 0; rows with a NULL ACTIVO are not counted.
    ''' </summary>
    Public Shared Function SELECT_COUNT_INACTIVOS() As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE ACTIVO = 0", oConn)

                Dim oResponse As Integer = oCmd.ExecuteScalar()
                Return oResponse

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Mail address of the accounting office, with "" when nothing is stored.
    ''' </summary>
    Public Shared Function SELECT_MAIL_ESTUDIO_CONTABLE(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT MAIL_ESTUDIO_CONTABLE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_MAIL_ESTUDIO_CONTABLE = oDataReader.Item(0).ToString Else SELECT_MAIL_ESTUDIO_CONTABLE = ""
                Else
                    SELECT_MAIL_ESTUDIO_CONTABLE = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Loads every column of every row into a new DataTable; Fill leaves the already opened
    ''' connection open, and the Using block then closes it.
    ''' </summary>
    Public Shared Function DATATABLE_TABLA_CUITS() As DataTable
        Dim dtbTABLA_CUITS As New DataTable

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oDataAdapter As New SqlDataAdapter("SELECT * FROM TABLA_CUITS", oConn)

                oDataAdapter.Fill(dtbTABLA_CUITS)

            End Using
        End Using

        Return dtbTABLA_CUITS
    End Function

    ''' <summary>
    ''' Dias de vigencia de los presupuestos
    ''' </summary>
    ''' <param name="registro">Registro del Cuit</param>
    ''' <returns>Devuelve la cantidad de dias, si es 0 es indefinido</returns>
    Public Shared Function SELECT_DIAS_VIGENCIA_PRESUPUESTO(registro As Integer) As Int16
        ' Returns the stored number of days, or Int16.MinValue when the column is NULL or the row
        ' is missing, so "unset" stays distinct from the stored 0.
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT DIAS_VIGENCIA_PRESUPUESTO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                If oDataReader.Read Then
                    ' The stored value is narrowed to Int16 on assignment.
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_DIAS_VIGENCIA_PRESUPUESTO = oDataReader.Item(0) Else SELECT_DIAS_VIGENCIA_PRESUPUESTO = Int16.MinValue
                Else
                    SELECT_DIAS_VIGENCIA_PRESUPUESTO = Int16.MinValue
                End If
                oDataReader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Devuelve la Fecha Seteada para el Comprobante
    ''' </summary>
    ''' <param name="registro">El registro del Cuit</param>
    ''' <returns>La Fecha</returns>
    Public Shared Function SELECT_FE_FECHA_COMPROBANTES(registro As Integer) As Date
        ' Reads FE_FECHA_COMPROBANTES; no row or NULL gives Nothing, which is Date.MinValue for a
        ' Date result.
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_FECHA_COMPROBANTES FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_FECHA_COMPROBANTES = CDate(oDataReader.Item(0)) Else SELECT_FE_FECHA_COMPROBANTES = Nothing
                Else
                    SELECT_FE_FECHA_COMPROBANTES = Nothing
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <param name="registro">El registro del cuit</param>
    Public Shared Function SELECT_FE_FECHA_FECHA_COMPROBANTES(registro As Integer) As Date
        ' Reads the separate FE_FECHA_FECHA_COMPROBANTES column, with the same Date.MinValue
        ' fallback as SELECT_FE_FECHA_COMPROBANTES.
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT FE_FECHA_FECHA_COMPROBANTES FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_FE_FECHA_FECHA_COMPROBANTES = CDate(oDataReader.Item(0)) Else SELECT_FE_FECHA_FECHA_COMPROBANTES = Nothing
                Else
                    SELECT_FE_FECHA_FECHA_COMPROBANTES = Nothing
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' First contact legend text, with "" as the fallback.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_CONTACTO1(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LEYENDA_CONTACTO1 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_LEYENDA_CONTACTO1 = oDataReader.Item(0).ToString Else SELECT_LEYENDA_CONTACTO1 = ""
                Else
                    SELECT_LEYENDA_CONTACTO1 = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Second contact legend text, read independently of the first.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_CONTACTO2(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LEYENDA_CONTACTO2 FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(oDataReader.Item(0)) Then SELECT_LEYENDA_CONTACTO2 = oDataReader.Item(0).ToString Else SELECT_LEYENDA_CONTACTO2 = ""
                Else
                    SELECT_LEYENDA_CONTACTO2 = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the HABILITA_REGISTRO_COSTOS column; ExecuteScalar's Nothing for a missing row
    ''' converts to False.
    ''' </summary>
    Public Shared Function SELECT_HABILITAR_REGISTRO_COSTOS(ByVal registro As Integer) As Boolean
        Dim bHABILITAR_REGISTRO_COSTOS As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT HABILITA_REGISTRO_COSTOS FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                bHABILITAR_REGISTRO_COSTOS = oCmd.ExecuteScalar
            End Using

            Return bHABILITAR_REGISTRO_COSTOS

        End Using
    End Function

    ''' <summary>
    ''' Operator number as text; a missing row gives "", and a NULL column also ends as "" through
    ''' DBNull's ToString.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_OPERADOR_INYM(registro As Integer) As String

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT NUMERO_OPERADOR_INYM FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Dim oDataReader = oCmd.ExecuteReader()

                If oDataReader.Read Then
                    If Not IsDBNull(0) Then SELECT_NUMERO_OPERADOR_INYM = oDataReader.Item(0).ToString Else SELECT_NUMERO_OPERADOR_INYM = ""
                Else
                    SELECT_NUMERO_OPERADOR_INYM = ""
                End If

                oDataReader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Price-list code used for tickets; Int32.MinValue marks a NULL column, and the row must
    ''' exist, because Read is not checked.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_TIQUES(registro As Integer) As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_TIQUES FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                If Not oDataReader.Item("CODIGO_LISTA_PRECIOS_TIQUES") Is DBNull.Value Then
                    SELECT_CODIGO_LISTA_PRECIOS_TIQUES = oDataReader.Item("CODIGO_LISTA_PRECIOS_TIQUES")
                Else
                    SELECT_CODIGO_LISTA_PRECIOS_TIQUES = CInt(Int32.MinValue)
                End If
                oDataReader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Price-list code for A invoices, using the same Int32.MinValue marker and the same need for
    ''' an existing row.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_A(registro As Integer) As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_FACTURAS_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader

                oDataReader.Read()
                If Not oDataReader.Item("CODIGO_LISTA_PRECIOS_FACTURAS_A") Is DBNull.Value Then
                    SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_A = oDataReader.Item("CODIGO_LISTA_PRECIOS_FACTURAS_A")
                Else
                    SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_A = CInt(Int32.MinValue)
                End If
                oDataReader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' The scalar's ToString turns a NULL column into ""; the row must exist, since with no match
    ''' ExecuteScalar gives Nothing and the ToString call throws.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_VENTA_CUENTA_CORRIENTE(registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LEYENDA_VENTA_CUENTA_CORRIENTE FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Return oCmd.ExecuteScalar.ToString()

            End Using
        End Using
    End Function
    ''' <summary>
    ''' Price-list code for B invoices, using the same Int32.MinValue marker for NULL.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_B(registro As Integer) As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS_FACTURAS_B FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                If Not oDataReader.Item("CODIGO_LISTA_PRECIOS_FACTURAS_B") Is DBNull.Value Then
                    SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_B = oDataReader.Item("CODIGO_LISTA_PRECIOS_FACTURAS_B")
                Else
                    SELECT_CODIGO_LISTA_PRECIOS_FACTURAS_B = CInt(Int32.MinValue)
                End If
                oDataReader.Close()
            End Using
        End Using

    End Function


    ''' <summary>
    ''' Flag converted from the scalar on assignment; a missing row gives False.
    ''' </summary>
    Public Shared Function SELECT_AJUSTAR_TOTAL_FACTURAS_A(ByVal registro As Integer) As Boolean
        Dim bAJUSTAR_TOTAL_FACTURAS_A As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT AJUSTAR_TOTAL_FACTURAS_A FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                bAJUSTAR_TOTAL_FACTURAS_A = oCmd.ExecuteScalar
            End Using

            Return bAJUSTAR_TOTAL_FACTURAS_A

        End Using
    End Function

    ''' <summary>
    ''' Funcion para saber si se imprime la costancia al realizar una venta en cta cte
    ''' </summary>
    Public Shared Function SELECT_IMPRIMIR_CONSTANCIA_VENTA_CTACTE(ByVal registro_cuit As Integer) As Boolean
        ' The scalar becomes the flag on assignment, so a missing row reads as False.
        Dim bIMPRIMIR_CONSTANCIA_VENTA_CTACTE As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT IMPRIMIR_CONSTANCIA_VENTA_CTACTE FROM TABLA_CUITS WHERE REGISTRO = " & registro_cuit, oConn)
                bIMPRIMIR_CONSTANCIA_VENTA_CTACTE = oCmd.ExecuteScalar
            End Using

            Return bIMPRIMIR_CONSTANCIA_VENTA_CTACTE

        End Using
    End Function

    ''' <summary>
    ''' Account key for the cost of goods sold; a NULL column gives Int32.MinValue, and the row must
    ''' exist.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA(ByVal registro As Integer) As Integer
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                If Not oDataReader.Item("REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA") Is DBNull.Value Then
                    SELECT_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA = oDataReader.Item("REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA")
                Else
                    SELECT_REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA = Int32.MinValue
                End If
                oDataReader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' The scalar is converted to the Boolean return type; a missing row gives False.
    ''' </summary>
    Public Shared Function SELECT_VENTA_CUENTA_CORRIENTE_LIMITADA(registro_cuit As Integer) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT VENTA_CUENTA_CORRIENTE_LIMITADA FROM TABLA_CUITS WHERE REGISTRO = " & registro_cuit, oConn)
                Return oCmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returned as a Byte straight from the scalar; a missing row gives 0.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_PRECIO_VENTA_DESATENDIDO(ByVal registro As Integer) As Byte

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT DECIMALES_PRECIO_VENTA_DESATENDIDO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Return oCmd.ExecuteScalar
            End Using
        End Using

    End Function


    ''' <summary>
    ''' Reads whether item codes are numeric, using Convert.ToBoolean; the row must exist and the
    ''' column must be non-NULL.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_NUMERICO(registro As Integer) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CODIGO_ITEM_NUMERICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                SELECT_CODIGO_ITEM_NUMERICO = Convert.ToBoolean(oDataReader.Item(0))
                oDataReader.Close()
            End Using

        End Using
    End Function

    ''' <summary>
    ''' Same read-and-convert pattern as SELECT_CODIGO_ITEM_NUMERICO, applied to automatic item
    ''' codes.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_AUTOMATICO(registro As Integer) As Boolean
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT CODIGO_ITEM_AUTOMATICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                SELECT_CODIGO_ITEM_AUTOMATICO = Convert.ToBoolean(oDataReader.Item(0))
                oDataReader.Close()
            End Using

        End Using
    End Function

    ''' <summary>
    ''' Length of numeric item codes as a Byte; a missing row gives 0.
    ''' </summary>
    Public Shared Function SELECT_LONGITUD_CODIGO_ITEM_NUMERICO(ByVal registro As Integer) As Byte

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LONGITUD_CODIGO_ITEM_NUMERICO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)

                Return oCmd.ExecuteScalar

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the stored image bytes, or Nothing when the column is NULL; Read is not checked, so
    ''' the row must exist.
    ''' </summary>
    Public Shared Function SELECT_LOGOTIPO(registro As Integer) As Byte()
        Dim lstByte_Logotipo As Byte() = Nothing
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LOGOTIPO FROM TABLA_CUITS WHERE REGISTRO = " & registro, oConn)
                Dim oDataReader = oCmd.ExecuteReader
                oDataReader.Read()
                If Not oDataReader.Item("LOGOTIPO") Is DBNull.Value Then
                    lstByte_Logotipo = oDataReader.Item("LOGOTIPO")
                Else
                    lstByte_Logotipo = Nothing
                End If
                oDataReader.Close()
            End Using
        End Using

        Return lstByte_Logotipo


    End Function
    ''' <summary>
    ''' Parameterized read of a Boolean flag; a missing row gives False.
    ''' </summary>
    Public Shared Function SELECT_IVA_DECRETO_567_2019(ByVal registro As Integer) As Boolean

        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT IVA_DECRETO_567_2019 FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' IVA book format enum, converted from the scalar; a missing row gives the enum's 0 value.
    ''' </summary>
    Public Shared Function SELECT_TIPO_FORMATO_LIBRO_IVA(ByVal registro As Integer) As mTiposGeneral.TiposFormatoLibroIVAEnum
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT TIPO_FORMATO_LIBRO_IVA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' CBU number as text; a NULL column gives "", and a missing row makes the ToString call throw.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CBU(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT NUMERO_CBU FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' CBU alias as text, with the same NULL and missing-row behavior as SELECT_NUMERO_CBU.
    ''' </summary>
    Public Shared Function SELECT_ALIAS_CBU(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT ALIAS_CBU FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The date is returned as text made by the current culture's ToString, so its format depends
    ''' on the machine; a NULL column gives "".
    ''' </summary>
    Public Shared Function SELECT_FECHA_CONTABLE(ByVal registro As Integer) As String
        Dim dFECHA As Object
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT FECHA_CONTABLE FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                dFECHA = oCmd.ExecuteScalar

            End Using
        End Using
        ' A missing row leaves dFECHA as Nothing, and this ToString call then throws.
        Return dFECHA.ToString()

    End Function

    ''' <summary>
    ''' Cuantas copias se sacan en cada facturacion automatica con bascula
    ''' </summary>
    Public Shared Function SELECT_COPIAS_TIQUES_BASCULA(ByVal registro As Integer) As Byte
        ' Copy count as a Byte from the scalar; a missing row gives 0.
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT COPIAS_TIQUES_BASCULA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Item code text read through a reader, so a missing row gives "" instead of an exception.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_HOJA_VERDE(ByVal registro As Integer) As String
        Dim sCODIGO_ITEM_HOJA_VERDE As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT CODIGO_ITEM_HOJA_VERDE FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim oResponse = oCmd.ExecuteReader
                If oResponse.Read Then
                    If Not IsDBNull(0) Then sCODIGO_ITEM_HOJA_VERDE = oResponse.Item(0).ToString Else sCODIGO_ITEM_HOJA_VERDE = ""
                Else
                    sCODIGO_ITEM_HOJA_VERDE = ""
                End If
                oResponse.Close()
            End Using
        End Using

        Return sCODIGO_ITEM_HOJA_VERDE
    End Function


    ''' <summary>
    ''' Same pattern as SELECT_CODIGO_ITEM_HOJA_VERDE, applied to the CODIGO_ITEM_CANCHADA column.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ITEM_CANCHADA(ByVal registro As Integer) As String
        Dim sCODIGO_ITEM_CANCHADA As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT CODIGO_ITEM_CANCHADA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim oResponse = oCmd.ExecuteReader
                If oResponse.Read Then
                    If Not IsDBNull(0) Then sCODIGO_ITEM_CANCHADA = oResponse.Item(0).ToString Else sCODIGO_ITEM_CANCHADA = ""
                Else
                    sCODIGO_ITEM_CANCHADA = ""
                End If
                oResponse.Close()
            End Using
        End Using

        Return sCODIGO_ITEM_CANCHADA
    End Function

    ''' <summary>
    ''' Length of weighable-item barcodes as a Byte; a missing row gives 0.
    ''' </summary>
    Public Shared Function SELECT_LONGITUD_CODIGO_PESABLES(ByVal registro As Integer) As Byte
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT LONGITUD_CODIGO_PESABLES FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Barcode prefix as text; a NULL column gives "", and a missing row makes the ToString call
    ''' throw.
    ''' </summary>
    Public Shared Function SELECT_PREFIJO_CODIGO_PESABLES(ByVal registro As Integer) As String
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()

            Using oCmd As New SqlCommand("SELECT PREFIJO_CODIGO_PESABLES FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar.ToString

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads TIPO_DATO_CODIGO_PESABLES and converts it to the barcode data-type enum; a missing row
    ''' gives the enum's 0 value.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DATO_CODIGO_PESALBES(ByVal registro As Integer) As mTiposGeneral.TiposDatoCodigoBarraPesablesENUM
        Using oConn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConn.Open()
            Using oCmd As New SqlCommand("SELECT TIPO_DATO_CODIGO_PESABLES FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", oConn)
                oCmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return oCmd.ExecuteScalar
            End Using
        End Using

    End Function
#End Region

End Class
