' Reads single columns, counts and maxima of delivery-note rows in VENTAS_REMITOS and its item
' table VENTAS_REMITOS_ITEMS from the central SQL Server database, always filtered by the
' REGISTRO_CUIT value in scope. Every method is Shared and opens its own connection from
' oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL, runs one query and disposes the connection, so
' nothing is kept between calls and they may be made in any order. Most lookups find a note by the
' pair NUMERO_LOCAL plus REGISTRO. A few find it by LETRA, NUMERO1 and NUMERO2 instead, and
' SELECT_NUMERO_LOCAL and SELECT_REGISTRO turn that printed number back into the pair. The SQL
' property only supplies a joined listing query text, and no method here runs it.
Imports System.Data.SqlClient

Public Class oSERVIDOR_CENTRAL_VENTAS_REMITOS
 
    ''' <summary>
    ''' Builds a listing of notes with readable lookup descriptions. Every join is a LEFT JOIN, so a
    ''' note whose transport, seller, warehouse or type codes have no matching row still appears,
    ''' with NULL in those columns. There is no WHERE or ORDER BY, so the text covers all
    ''' REGISTRO_CUIT values unless a caller appends a filter. CLAVE_UNICA pads NUMERO_LOCAL to
    ''' three digits and appends REGISTRO: NUMERO_LOCAL 7 and REGISTRO 1234 give '007' + '1234' =
    ''' '0071234'. CARACTER_ANULADO is a check mark when ANULADO is 1 and empty otherwise.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            ' SELECT * already returns every column of every joined table, so names such as
            ' DESCRIPCION and NOMBRE appear more than once; the explicit aliases give each
            ' description its own name. TABLA_ESTABLECIMIENTOS is matched on NUMERO alone, while
            ' the transport, seller and warehouse tables are matched on REGISTRO_CUIT as well.
            Return "SELECT *, RIGHT('000' + LTRIM(STR(VENTAS_REMITOS.NUMERO_LOCAL)), 3) + LTRIM(STR(VENTAS_REMITOS.REGISTRO)) AS CLAVE_UNICA, TABLA_ALMACENES.DESCRIPCION AS DESCRIPCION_ALMACEN, TABLA_ESTABLECIMIENTOS.DESCRIPCION AS DESCRIPCION_ESTABLECIMIENTO, VENTAS_REMITOS.LETRA AS LETRA, CASE WHEN VENTAS_REMITOS.ANULADO = 1 THEN '√' ELSE '' END AS CARACTER_ANULADO, VENTAS_REMITOS.DESCRIPCION AS DESCRIPCION, TABLA_TRANSPORTISTAS.NOMBRE AS NOMBRE_TRANSPORTISTA, TIPOS_DESTINATARIO_REMITO.DESCRIPCION AS DESCRIPCION_TIPO_DESTINATARIO, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, TIPOS_FORMA_EMISION_REMITOS.DESCRIPCION AS DESCRIPCION_TIPO_FORMA_EMISION, TIPOS_CONTROL_FACTURACION_REMITO.DESCRIPCION AS DESCRIPCION_TIPO_CONTROL_FACTURACION, TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR FROM VENTAS_REMITOS LEFT JOIN TABLA_TRANSPORTISTAS ON TABLA_TRANSPORTISTAS.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND TABLA_TRANSPORTISTAS.NUMERO = VENTAS_REMITOS.NUMERO_TRANSPORTISTA LEFT JOIN TIPOS_DESTINATARIO_REMITO ON TIPOS_DESTINATARIO_REMITO.TIPO = VENTAS_REMITOS.TIPO_DESTINATARIO LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = VENTAS_REMITOS.TIPO_DOCUMENTO LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = VENTAS_REMITOS.CONDICION_IVA LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = VENTAS_REMITOS.CONDICION_VENTA LEFT JOIN TIPOS_FORMA_EMISION_REMITOS ON TIPOS_FORMA_EMISION_REMITOS.TIPO = VENTAS_REMITOS.TIPO_FORMA_EMISION LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_REMITOS.CODIGO_PROVINCIA LEFT JOIN TIPOS_CONTROL_FACTURACION_REMITO ON TIPOS_CONTROL_FACTURACION_REMITO.TIPO = VENTAS_REMITOS.TIPO_CONTROL_FACTURACION LEFT JOIN TABLA_VENDEDORES ON TABLA_VENDEDORES.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND TABLA_VENDEDORES.NUMERO = VENTAS_REMITOS.NUMERO_VENDEDOR LEFT JOIN TABLA_ALMACENES ON TABLA_ALMACENES.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND TABLA_ALMACENES.NUMERO = VENTAS_REMITOS.NUMERO_ALMACEN LEFT JOIN TABLA_ESTABLECIMIENTOS ON TABLA_ESTABLECIMIENTOS.NUMERO = VENTAS_REMITOS.NUMERO_ESTABLECIMIENTO"

        End Get
    End Property

    ''' <summary>
    ''' Returns TIPO_DOCUMENTO of the note identified by numero_local and registro under
    ''' REGISTRO_CUIT. The three key values are written into the SQL text as numbers, and only the
    ''' first returned row is read.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TIPO_DOCUMENTO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                ' The result of Read is not checked, so when no note matches, LECTOR(0) throws
                ' InvalidOperationException, and a NULL TIPO_DOCUMENTO makes the conversion to
                ' Int16 throw InvalidCastException. The other single-column lookups below that
                ' call Read without an If behave the same way on a missing note.
                LECTOR.Read()

                Dim TIPO_DOCUMENTO As Int16 = LECTOR(0)

                LECTOR.Close()

                Return TIPO_DOCUMENTO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns TIPO_DESTINATARIO, converted implicitly from the stored number to
    ''' TiposDestinatarioRemitosVentaENUM. A number with no named member still converts and comes
    ''' back as an unnamed enum value.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DESTINATARIO(ByVal numero_local As Byte, ByVal registro As Integer) As TiposDestinatarioRemitosVentaENUM

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TIPO_DESTINATARIO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim TIPO_DESTINATARIO As TiposDestinatarioRemitosVentaENUM = LECTOR(0)

                LECTOR.Close()

                Return TIPO_DESTINATARIO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Same lookup shape as SELECT_TIPO_DESTINATARIO, returning TIPO_CONTROL_FACTURACION as
    ''' TiposControlFacturacionRemitoENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION(ByVal numero_local As Byte, ByVal registro As Integer) As TiposControlFacturacionRemitoENUM

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TIPO_CONTROL_FACTURACION FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim TIPO_CONTROL_FACTURACION As TiposControlFacturacionRemitoENUM = LECTOR(0)

                LECTOR.Close()

                Return TIPO_CONTROL_FACTURACION

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Takes registro first and numero_local second, the reverse of the other lookups, so
    ''' positional calls must follow this order. Builds the printed note number from NUMERO1 padded
    ''' to four digits and NUMERO2 padded to eight: NUMERO1 3 and NUMERO2 1527 give "0003-00001527".
    ''' </summary>
    Public Shared Function SELECT_NUMERO(ByVal registro As Integer, ByVal numero_local As Byte) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO1, NUMERO2 FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO1 As String

                ' The columns are read by name, and SqlDataReader falls back to a case-insensitive
                ' match, so the lowercase names still find NUMERO1 and NUMERO2. Values wider than
                ' the pattern are not cut: NUMERO1 12345 gives "12345-" followed by the padded
                ' NUMERO2.
                NUMERO1 = Format(LECTOR("numero1"), "0000") & "-" & Format(LECTOR("numero2"), "00000000")

                LECTOR.Close()

                Return NUMERO1

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns TIPO_FORMA_EMISION as TiposFormaEmisionRemitosENUM, by the same implicit conversion
    ''' the other enum lookups use.
    ''' </summary>
    Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal numero_local As Byte, ByVal registro As Integer) As TiposFormaEmisionRemitosENUM

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TIPO_FORMA_EMISION FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim TIPO_FORMA_EMISION As TiposFormaEmisionRemitosENUM = LECTOR(0)

                LECTOR.Close()

                Return TIPO_FORMA_EMISION

            End Using

        End Using


    End Function
    ''' <summary>
    ''' Returns TIPO_REMITO as TiposRemitoVentaENUM; this is the column SELECT_MAX_NUMERO2 filters
    ''' on through its tipo_comprobante argument.
    ''' </summary>
    Public Shared Function SELECT_TIPO_REMITO(ByVal numero_local As Byte, ByVal registro As Integer) As TiposRemitoVentaENUM

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TIPO_REMITO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim tipo_remito As TiposRemitoVentaENUM = LECTOR(0)

                LECTOR.Close()

                Return tipo_remito

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Same lookup as the others, but all three key values are passed as SQL parameters instead of
    ''' being written into the text. ANULADO is read as Boolean, so a bit value of 1 gives True; a
    ''' missing row or a NULL value throws, as in SELECT_TIPO_DOCUMENTO.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CONEXION)

                COMANDO.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                COMANDO.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                COMANDO.Parameters.AddWithValue("@REGISTRO", registro)


                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim ANULADO As Boolean = LECTOR(0)

                LECTOR.Close()

                Return ANULADO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns FLAG_ARCHIVAR of the note as Boolean; a NULL value cannot convert and throws.
    ''' </summary>
    Public Shared Function SELECT_FLAG_ARCHIVAR(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT FLAG_ARCHIVAR FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim FLAG_ARCHIVAR As Boolean = LECTOR(0)

                LECTOR.Close()

                Return FLAG_ARCHIVAR

            End Using

        End Using


    End Function

    ''' <summary>
    ''' String lookups such as this one call ToString on the value, so a NULL DESCRIPCION comes back
    ''' as an empty string instead of throwing; a missing row still throws.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim DESCRIPCION As String = LECTOR(0).ToString

                LECTOR.Close()

                Return DESCRIPCION

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns IMPORTE_TOTAL as Decimal; a NULL total throws InvalidCastException on conversion.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim IMPORTE_TOTAL As Decimal = LECTOR(0)

                LECTOR.Close()

                Return IMPORTE_TOTAL

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns LETRA as text, empty when the column is NULL.
    ''' </summary>
    Public Shared Function SELECT_LETRA(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT LETRA FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim LETRA As String = LECTOR(0).ToString

                LECTOR.Close()

                Return LETRA

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Convert.ToInt16 throws OverflowException when NUMERO1 exceeds 32767 and InvalidCastException
    ''' when it is NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO1 FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO1 As Int16

                NUMERO1 = Convert.ToInt16(LECTOR(0))

                LECTOR.Close()

                Return NUMERO1

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns NUMERO2 through Convert.ToInt32, which accepts narrower integer column types and
    ''' throws OverflowException above Int32.MaxValue.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO2 FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO2 As Integer

                NUMERO2 = Convert.ToInt32(LECTOR(0))

                LECTOR.Close()

                Return NUMERO2

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns FECHA as Date; a NULL date cannot convert and throws.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, ByVal registro As Integer) As Date

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT FECHA FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim FECHA As Date = LECTOR(0)

                LECTOR.Close()

                Return FECHA

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns CONDICION_VENTA as TiposCondicionVentaENUM, the same code the SQL listing resolves
    ''' through TIPOS_CONDICION_VENTA.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_VENTA(ByVal numero_local As Byte, ByVal registro As Integer) As TiposCondicionVentaENUM

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT CONDICION_VENTA FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim CONDICION_VENTA As TiposCondicionVentaENUM = LECTOR(0)

                LECTOR.Close()

                Return CONDICION_VENTA

            End Using

        End Using


    End Function
#Region "Metodos agregados por herramienta de sincronizacion"
    ''' <summary>
    ''' Returns the highest REGISTRO for REGISTRO_CUIT within the local given by P_NUMERO_LOCAL, not
    ''' by an argument. MAX over no rows still yields one row holding NULL, so the IsDBNull branch
    ''' is what gives 0 for a local without notes; the outer Else only covers a result with no row
    ''' at all.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", CONEXION)

                COMANDO.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                COMANDO.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader

                Dim MAX_REGISTRO As Integer

                If LECTOR.Read Then
                    If IsDBNull(LECTOR(0)) = False Then
                        MAX_REGISTRO = LECTOR(0)
                    Else
                        MAX_REGISTRO = 0
                    End If
                Else
                    MAX_REGISTRO = 0
                End If

                LECTOR.Close()

                Return MAX_REGISTRO

            End Using

        End Using

    End Function
    ''' <summary>
    ''' Returns the highest NUMERO2 for this point of sale, letter and TIPO_REMITO across every
    ''' local of REGISTRO_CUIT. There is no NUMERO_LOCAL filter. Returns 0 when no such note exists.
    ''' </summary>
    Public Shared Function SELECT_MAX_NUMERO2(ByVal punto_venta As Integer, ByVal letra As String, ByVal tipo_comprobante As Int16) As Long

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT MAX(NUMERO2) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & punto_venta &
                                      " AND LETRA = @LETRA" &
                                      " AND TIPO_REMITO = " & tipo_comprobante, CONEXION)

                ' A Nothing letra is sent as an empty string, which matches only rows whose LETRA
                ' is '' and never rows where LETRA is NULL. punto_venta and tipo_comprobante go
                ' into the text as numbers, and only the letter is a parameter.
                COMANDO.Parameters.AddWithValue("@LETRA", If(letra, ""))

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader

                If LECTOR.Read Then
                    If IsDBNull(LECTOR(0)) = False Then
                        ' Assigning to the function name sets the return value; the reader's value
                        ' is widened implicitly to Long.
                        SELECT_MAX_NUMERO2 = LECTOR(0)
                    Else
                        SELECT_MAX_NUMERO2 = 0
                    End If
                Else
                    SELECT_MAX_NUMERO2 = 0
                End If

            End Using

        End Using

    End Function
#End Region

    ''' <summary>
    ''' Returns NUMERO_CLIENTE, or Int32.MinValue when the column is NULL, so callers can tell a
    ''' note without a customer from customer 0; a missing row still throws.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CLIENTE(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO_CLIENTE FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO_CLIENTE As Integer

                If IsDBNull(LECTOR(0)) Then
                    NUMERO_CLIENTE = Int32.MinValue
                Else
                    NUMERO_CLIENTE = LECTOR(0)
                End If

                Return NUMERO_CLIENTE

            End Using

        End Using


    End Function
    ''' <summary>
    ''' Returns the NOMBRE stored on this one note, empty when NULL; the overload below looks the
    ''' name up by identity document instead.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NOMBRE FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NOMBRE As String = LECTOR(0).ToString

                Return NOMBRE

            End Using

        End Using


    End Function
    ''' <summary>
    ''' Searches every local under REGISTRO_CUIT, orders by FECHA and then REGISTRO, both
    ''' descending, and keeps the first row, so the name from the latest note wins and same-day ties
    ''' go to the higher REGISTRO. Returns "" when no note carries that document, and also when the
    ''' NOMBRE found is NULL.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As Int16, ByVal numero_documento As String) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT TOP 1 NOMBRE FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO_DOCUMENTO = @TIPO_DOCUMENTO AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO ORDER BY FECHA DESC , REGISTRO DESC", CONEXION)

                COMANDO.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
                ' A Nothing numero_documento is sent as an empty string, so it matches only notes
                ' stored with an empty NUMERO_DOCUMENTO.
                COMANDO.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                If LECTOR.Read Then
                    SELECT_NOMBRE = LECTOR(0).ToString

                Else

                    SELECT_NOMBRE = ""
                End If

                LECTOR.Close()

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns CALLE as text, empty when NULL. NUMERO_CASA, PISO, DPTO, NUMERO_DOCUMENTO and
    ''' LOCALIDAD below work the same way, each opening its own connection, so reading a whole
    ''' address costs one query per field.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT CALLE FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim CALLE As String = LECTOR(0).ToString

                Return CALLE

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns NUMERO_CASA through ToString, so the caller always gets text whatever the column
    ''' type, and "" for NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO_CASA FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO_CASA As String = LECTOR(0).ToString

                Return NUMERO_CASA

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns PISO as text, empty when NULL.
    ''' </summary>
    Public Shared Function SELECT_PISO(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT PISO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim PISO As String = LECTOR(0).ToString

                Return PISO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns DPTO as text, empty when NULL.
    ''' </summary>
    Public Shared Function SELECT_DPTO(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT DPTO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim DPTO As String = LECTOR(0).ToString

                Return DPTO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns NUMERO_DOCUMENTO as text; together with SELECT_TIPO_DOCUMENTO it gives the pair that
    ''' the document-based SELECT_NOMBRE overload searches by.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim NUMERO_DOCUMENTO As String = LECTOR(0).ToString

                Return NUMERO_DOCUMENTO

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Counts all notes of REGISTRO_CUIT across every local. COUNT(*) always yields one row, so an
    ''' empty table gives 0 rather than Nothing, and the int from SQL Server widens to Int64.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Int64

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, CONEXION)

                SELECT_COUNT = COMANDO.ExecuteScalar

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Returns HOJAS through ExecuteScalar narrowed to Byte. When no note matches, ExecuteScalar
    ''' gives Nothing, which converts to 0; a NULL gives DBNull, which throws InvalidCastException,
    ''' and values above 255 throw OverflowException.
    ''' </summary>
    Public Shared Function SELECT_HOJAS(ByVal numero_local As Byte, ByVal registro As Integer) As Byte

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT HOJAS FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Return COMANDO.ExecuteScalar

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Finds which local holds the note printed with letra, numero1 and numero2 under
    ''' REGISTRO_CUIT, searching all locals. Only the first row read is used, and 0 is returned both
    ''' when nothing matches and when NUMERO_LOCAL is NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Byte

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO_LOCAL FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND LETRA = @LETRA AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", CONEXION)

                COMANDO.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                COMANDO.Parameters.AddWithValue("@LETRA", letra)
                COMANDO.Parameters.AddWithValue("@NUMERO1", numero1)
                COMANDO.Parameters.AddWithValue("@NUMERO2", numero2)


                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader

                If LECTOR.Read Then

                    If LECTOR(0) Is DBNull.Value = False Then
                        SELECT_NUMERO_LOCAL = LECTOR(0)
                    Else
                        SELECT_NUMERO_LOCAL = 0
                    End If

                Else
                    SELECT_NUMERO_LOCAL = 0


                End If

                LECTOR.Close()

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Uses the same filter as SELECT_NUMERO_LOCAL but returns REGISTRO, so calling both gives the
    ''' NUMERO_LOCAL and REGISTRO pair the other lookups take. Returns 0 when no note matches or
    ''' REGISTRO is NULL.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT REGISTRO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND LETRA = @LETRA AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", CONEXION)

                COMANDO.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                COMANDO.Parameters.AddWithValue("@LETRA", letra)
                COMANDO.Parameters.AddWithValue("@NUMERO1", numero1)
                COMANDO.Parameters.AddWithValue("@NUMERO2", numero2)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader

                If LECTOR.Read Then

                    If LECTOR(0) Is DBNull.Value = False Then
                        SELECT_REGISTRO = LECTOR(0)
                    Else
                        SELECT_REGISTRO = 0
                    End If

                Else
                    SELECT_REGISTRO = 0


                End If

                LECTOR.Close()

            End Using

        End Using


    End Function

    ''' <summary>
    ''' True when at least one note of REGISTRO_CUIT, in any local, has this letter and number pair.
    ''' Only the letter is a parameter, and a Nothing letter is compared as ''.
    ''' </summary>
    Public Shared Function EXISTE_VENTAS_REMITOS(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND  LETRA = @LETRA AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2, CONEXION)

                COMANDO.Parameters.AddWithValue("@LETRA", If(letra, ""))

                If CLng(COMANDO.ExecuteScalar) > 0 Then
                    EXISTE_VENTAS_REMITOS = True
                Else
                    EXISTE_VENTAS_REMITOS = False
                End If

            End Using

        End Using

    End Function
    ''' <summary>
    ''' True when any note of REGISTRO_CUIT references numero_cliente, in any local and whether
    ''' annulled or not, since ANULADO is not filtered.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND  NUMERO_CLIENTE = " & numero_cliente, CONEXION)

                If CLng(COMANDO.ExecuteScalar) > 0 Then
                    EXISTE_CLIENTE = True
                Else
                    EXISTE_CLIENTE = False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads CANTIDAD of one item line, picked by numero_local, registro and renglon from
    ''' VENTAS_REMITOS_ITEMS. ExecuteScalar returns Nothing for a missing line, which converts to 0,
    ''' while a NULL value throws InvalidCastException on conversion to Decimal.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT CANTIDAD FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, CONEXION)

                SELECT_ITEMS_CANTIDAD = COMANDO.ExecuteScalar

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads CANTIDAD_FACTURADO for the same item key, with the same 0-on-missing and throw-on-NULL
    ''' behaviour as SELECT_ITEMS_CANTIDAD.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD_FACTURADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT CANTIDAD_FACTURADO FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, CONEXION)

                SELECT_ITEMS_CANTIDAD_FACTURADO = COMANDO.ExecuteScalar

            End Using

        End Using

    End Function
    ''' <summary>
    ''' Reads CANTIDAD_RECHAZADO for the same item key, with the same conversions as
    ''' SELECT_ITEMS_CANTIDAD.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD_RECHAZADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT CANTIDAD_RECHAZADO FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, CONEXION)

                SELECT_ITEMS_CANTIDAD_RECHAZADO = COMANDO.ExecuteScalar

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns NUMERO_ALMACEN, or Int16.MinValue both when the note is missing and when the column
    ''' is NULL, so -32768 means no warehouse. The function name holds the value across the inner
    ''' Using, and the Return comes after that block.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ALMACEN(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT NUMERO_ALMACEN FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                If LECTOR.Read Then

                    If LECTOR(0) Is DBNull.Value = False Then
                        SELECT_NUMERO_ALMACEN = LECTOR(0)
                    Else
                        SELECT_NUMERO_ALMACEN = Int16.MinValue
                    End If
                Else
                    SELECT_NUMERO_ALMACEN = Int16.MinValue
                End If

                LECTOR.Close()

            End Using

            Return SELECT_NUMERO_ALMACEN

        End Using


    End Function

    ''' <summary>
    ''' Returns NUMERO_VENDEDOR, read by column name, or Int32.MinValue when it is NULL. Unlike
    ''' SELECT_NUMERO_ALMACEN, a missing note makes the read throw instead of giving the sentinel.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_VENDEDOR(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Dim NUMERO_VENDEDOR As Integer

            Using COMANDO As New SqlCommand("SELECT NUMERO_VENDEDOR FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                If Not LECTOR("NUMERO_VENDEDOR") Is DBNull.Value Then
                    NUMERO_VENDEDOR = LECTOR("NUMERO_VENDEDOR")
                Else
                    NUMERO_VENDEDOR = Int32.MinValue
                End If

                LECTOR.Close()

            End Using

            Return NUMERO_VENDEDOR

        End Using


    End Function

    ''' <summary>
    ''' Returns LOCALIDAD as text, empty when NULL.
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD(ByVal numero_local As Byte, ByVal registro As Integer) As String

        Using CONEXION As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            CONEXION.Open()

            Using COMANDO As New SqlCommand("SELECT LOCALIDAD FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, CONEXION)

                Dim LECTOR As SqlDataReader = COMANDO.ExecuteReader
                LECTOR.Read()

                Dim LOCALIDAD As String = LECTOR(0).ToString

                Return LOCALIDAD

            End Using

        End Using


    End Function

End Class
