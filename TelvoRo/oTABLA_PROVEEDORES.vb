' Reads and writes supplier rows in TABLA_PROVEEDORES and computes supplier balances from
' COMPRAS_FACTURAS and ORDENES_PAGO, with the row-level statements scoped to the shared
' REGISTRO_CUIT value. CREATE, INSERT, UPDATE and DELETE run on the caller's SqlTransaction.
' INSERT (when given operator rows), UPDATE and DELETE pass that same transaction to
' oTABLA_PROVEEDORES_OPERADOR_INYM, so a supplier and its operator rows commit or roll back
' together. The read queries each open and dispose their own connection from
' CADENA_CONEXION_SQLSERVER, and most getters return a fallback such as "", 0, Integer.MinValue or
' Short.MinValue when nothing matches. Short.MinValue carries the no-province case:
' SELECT_CODIGO_PROVINCIA returns it for NULL, and INSERT and UPDATE store it back as NULL.
' SELECT_SALDO_CTACTE nets five separately queried totals, and in each of those totals a Date left
' as Nothing drops that side of the range.
Imports System.Data.SqlClient
Imports Sylania_Mensajes_Pantalla_GT.clsMensajesPantalla
Imports TelvoRo.mTiposGeneral

''' <summary>
''' Every member is Shared, so callers use the class without an instance. Apart from the SQL
''' property it keeps no state of its own, and the registry and user values it stamps on rows,
''' REGISTRO_CUIT and USUARIO, are read at call time rather than stored here.
''' </summary>
Public Class oTABLA_PROVEEDORES

    ''' <summary>
    ''' Base query for supplier lists. It returns every TABLA_PROVEEDORES column plus lookup
    ''' descriptions, and a TEXTO_BUSCAR column that joins number, document, name, province,
    ''' NUMERO_INSCIIBB, locality and group into one space-separated string. LTRIM(STR(NUMERO))
    ''' turns the number into text without STR's right-justified padding, so NUMERO 42 contributes
    ''' "42". ISNULL replaces NULL parts with '' because, under SQL Server's default setting,
    ''' concatenating with NULL gives NULL. The LEFT JOINs keep suppliers whose code has no lookup
    ''' row and leave that description NULL. The query has no WHERE clause, so it does not restrict
    ''' by REGISTRO_CUIT itself.
    ''' </summary>
    Public Shared Property SQL() As String = "SELECT TABLA_PROVEEDORES.*, LTRIM(STR(TABLA_PROVEEDORES.NUMERO)) + ' ' + ISNULL(TABLA_PROVEEDORES.NUMERO_DOCUMENTO, '') + ' ' + TABLA_PROVEEDORES.NOMBRE + ' ' + ISNULL(TIPOS_PROVINCIA.NOMBRE, '') + ' ' + ISNULL(TABLA_PROVEEDORES.NUMERO_INSCIIBB, '') + ' ' + ISNULL(TABLA_PROVEEDORES.LOCALIDAD, '') + ' ' + ISNULL(TABLA_PROVEEDORES.NOMBRE_GRUPO1, '') AS TEXTO_BUSCAR, TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, TIPOS_CONDICION_IVA_EMPRESA.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO FROM TABLA_PROVEEDORES LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = TABLA_PROVEEDORES.CONDICION_VENTA LEFT JOIN TIPOS_CONDICION_IVA_EMPRESA ON TIPOS_CONDICION_IVA_EMPRESA.TIPO = TABLA_PROVEEDORES.CONDICION_IVA LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_PROVEEDORES.CODIGO_PROVINCIA LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO =  TABLA_PROVEEDORES.TIPO_DOCUMENTO"

#Region "CREATE"

    ''' <summary>
    ''' Creates TABLA_PROVEEDORES inside the caller's transaction. The primary key is the pair
    ''' (REGISTRO_CUIT, NUMERO), so supplier numbers only need to be unique within one registry, and
    ''' inserting a duplicate pair makes INSERT fail with a SqlException. INSERT and UPDATE fill
    ''' F_ALTA and F_MODI from the client clock; nothing in this class writes F_BORR. Running this
    ''' when the table already exists raises an error from SQL Server.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim s_sql As String = "CREATE TABLE TABLA_PROVEEDORES (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO INTEGER NOT NULL, 
                           NOMBRE NVARCHAR(50), 
                           CONDICION_IVA TINYINT, 
                           TIPO_DOCUMENTO TINYINT, 
                           NUMERO_DOCUMENTO NVARCHAR(15), 
                           NUMERO_INSCIIBB NVARCHAR(15), 
                           CALLE NVARCHAR(50), 
                           NUMERO_CASA NVARCHAR(6), 
                           PISO NVARCHAR(5), 
                           DPTO NVARCHAR(5), 
                           LOCALIDAD NVARCHAR(50), 
                           CP NVARCHAR(6), 
                           CODIGO_PROVINCIA SMALLINT, 
                           PAIS NVARCHAR(50), 
                           CONDICION_VENTA TINYINT, 
                           TE NVARCHAR(50), 
                           MAIL NVARCHAR(255), 
                           NUMERO_INYM NVARCHAR(10), 
                           CODIGO_IMPUTACION NVARCHAR(14), 
                           INSCRIPTO_CONVENIO_MULTILATERAL BIT, 
                           NOMBRE_GRUPO1 NVARCHAR(50), 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           F_BORR DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_TABLA_PROVEEDORES PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

        ' The command is bound to both trs.Connection and trs. SqlClient rejects a command on a
        ' connection with a pending local transaction unless that transaction is assigned to the
        ' command, so dropping the trs argument would make ExecuteNonQuery throw.
        Using cmd As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "INSERT"

    ''' <summary>
    ''' Adds one supplier under the current REGISTRO_CUIT and, when given, its operator rows, all
    ''' within trs, so a rollback by the caller removes both. The caller chooses numero. This method
    ''' does not call SELECT_ULTIMO_NUMERO or EXISTE, so a number already in use surfaces as a
    ''' primary key violation from ExecuteNonQuery. F_MODI and F_BORR are left NULL on a new row.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal condicion_iva As TiposCondicionIvaEmpresasENUM, ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_documento As String, ByVal numero_insciibb As String, ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String, ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Object, ByVal pais As String, ByVal condicion_venta As TiposCondicionVentaENUM, ByVal te As String, ByVal mail As String, ByVal codigo_imputacion As String, ByVal inscripto_convenio_multilateral As Boolean, ByVal nombre_grupo1 As String, ByVal dtNUMERO_OPERADOR As DataTable)

        Using cmd As New SqlCommand("
                                 INSERT INTO TABLA_PROVEEDORES 
                                 (
                                 REGISTRO_CUIT, 
                                 NUMERO, 
                                 NOMBRE, 
                                 CONDICION_IVA, 
                                 TIPO_DOCUMENTO, 
                                 NUMERO_DOCUMENTO, 
                                 NUMERO_INSCIIBB, 
                                 CALLE, 
                                 NUMERO_CASA, 
                                 PISO, 
                                 DPTO, 
                                 LOCALIDAD, 
                                 CP, 
                                 CODIGO_PROVINCIA, 
                                 PAIS, 
                                 CONDICION_VENTA, 
                                 TE, 
                                 MAIL, 
                                 CODIGO_IMPUTACION, 
                                 INSCRIPTO_CONVENIO_MULTILATERAL, 
                                 NOMBRE_GRUPO1,
                                 F_ALTA, 
                                 USUARIO
                                 ) 
                                 VALUES 
                                 (
                                 @REGISTRO_CUIT, 
                                 @NUMERO, 
                                 @NOMBRE, 
                                 @CONDICION_IVA, 
                                 @TIPO_DOCUMENTO, 
                                 @NUMERO_DOCUMENTO, 
                                 @NUMERO_INSCIIBB, 
                                 @CALLE, 
                                 @NUMERO_CASA, 
                                 @PISO, 
                                 @DPTO, 
                                 @LOCALIDAD, 
                                 @CP, 
                                 @CODIGO_PROVINCIA, 
                                 @PAIS, 
                                 @CONDICION_VENTA, 
                                 @TE, 
                                 @MAIL, 
                                 @CODIGO_IMPUTACION, 
                                 @INSCRIPTO_CONVENIO_MULTILATERAL, 
                                 @NOMBRE_GRUPO1,
                                 @F_ALTA, 
                                 @USUARIO)", trs.Connection, trs)

            ' REGISTRO_CUIT is not a parameter of this method. The value current at call time
            ' becomes half of the key, so the same numero can exist once per registry.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NUMERO_INSCIIBB", numero_insciibb)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' codigo_provincia is typed Object so a caller can pass either DBNull.Value or a
            ' number. Both DBNull.Value and Short.MinValue are stored as NULL, which matches what
            ' SELECT_CODIGO_PROVINCIA returns for a supplier without a province. Any other value
            ' is passed through unchanged.
            If codigo_provincia Is DBNull.Value Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            Else
                ' The CType to Short only drives the comparison. A value that cannot become a
                ' Short, such as text that is not a number or a number outside the Short range,
                ' throws here before anything is written.
                If CType(codigo_provincia, Short) = Short.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
                End If
            End If
            cmd.Parameters.AddWithValue("@PAIS", pais)
            cmd.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)
            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@INSCRIPTO_CONVENIO_MULTILATERAL", inscripto_convenio_multilateral)
            cmd.Parameters.AddWithValue("@NOMBRE_GRUPO1", nombre_grupo1)
            ' F_ALTA is taken from the client machine's clock at execution time, not from the
            ' database server.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' Operator rows are written only when a table is supplied; passing Nothing inserts the
        ' supplier alone. The call shares trs, so a failure in it can be rolled back together with
        ' the supplier insert.
        If Not dtNUMERO_OPERADOR Is Nothing Then
            oTABLA_PROVEEDORES_OPERADOR_INYM.UPDATE(trs, numero, dtNUMERO_OPERADOR)
        End If

    End Sub

#End Region

#Region "UPDATE"

    ''' <summary>
    ''' Rewrites every editable column of the supplier identified by REGISTRO_CUIT and numero, and
    ''' stamps F_MODI and USUARIO; the key columns and F_ALTA keep their values. A numero with no
    ''' matching row updates nothing and raises no error here. Unlike INSERT, codigo_provincia
    ''' arrives as a Short, so the only way to clear it is to pass Short.MinValue.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal condicion_iva As Byte, ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_documento As String, ByVal numero_insciibb As String, ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String, ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Short, ByVal pais As String, ByVal condicion_venta As TiposCondicionVentaENUM, ByVal te As String, ByVal mail As String, ByVal codigo_imputacion As String, ByVal inscripto_convenio_multilateral As Boolean, ByVal nombre_grupo1 As String, ByVal dtNUMERO_OPERADOR As DataTable)

        Using cmd As New SqlCommand("UPDATE TABLA_PROVEEDORES SET NOMBRE = @NOMBRE, CONDICION_IVA = @CONDICION_IVA, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NUMERO_INSCIIBB = @NUMERO_INSCIIBB, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, PAIS = @PAIS, CONDICION_VENTA = @CONDICION_VENTA, TE = @TE, MAIL = @MAIL, CODIGO_IMPUTACION = @CODIGO_IMPUTACION, INSCRIPTO_CONVENIO_MULTILATERAL = @INSCRIPTO_CONVENIO_MULTILATERAL, NOMBRE_GRUPO1 = @NOMBRE_GRUPO1, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NUMERO_INSCIIBB", numero_insciibb)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Short.MinValue round-trips the no-province case. SELECT_CODIGO_PROVINCIA returns it
            ' for a NULL column, and writing it back here stores NULL again instead of the number
            ' -32768.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@PAIS", pais)
            cmd.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)
            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@INSCRIPTO_CONVENIO_MULTILATERAL", inscripto_convenio_multilateral)
            cmd.Parameters.AddWithValue("@NOMBRE_GRUPO1", nombre_grupo1)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' Unlike INSERT, the operator update runs on every call, inside the same transaction, with
        ' whatever dtNUMERO_OPERADOR holds, including Nothing.
        oTABLA_PROVEEDORES_OPERADOR_INYM.UPDATE(trs, numero, dtNUMERO_OPERADOR)

    End Sub

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Removes the supplier row for the current REGISTRO_CUIT and numero, then its operator rows,
    ''' in that order and both on trs. A numero that does not exist deletes nothing and raises no
    ''' error here. No invoice or payment order rows are touched.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero As Integer)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.ExecuteNonQuery()
        End Using

        ' Proveedor operador inym
        oTABLA_PROVEEDORES_OPERADOR_INYM.DELETE(trs, numero)

    End Sub

#End Region

#Region "EXISTE"

    ''' <summary>
    ''' Reports whether a supplier numero is already used in the current registry. It opens its own
    ''' connection instead of taking a transaction, so it runs outside any transaction a caller may
    ''' have open.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Integer) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' COUNT(*) comes back as an Integer inside an Object, and CLng converts it for the
                ' comparison. A count of 0 means the key is free; any higher count gives True.
                If CLng(cmd.ExecuteScalar) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reports whether any supplier of the current registry already has this document type and
    ''' number. Several matching rows still just give True.
    ''' </summary>
    Public Shared Function EXISTE_DOCUMENTO(ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_documento As String) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The registry and document type are written into the SQL text, while the document
            ' number goes as a parameter.
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO_DOCUMENTO = " & tipo_documento & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cnn)
                ' A Nothing document number is sent as an empty string. It therefore matches
                ' suppliers stored with '' but never those whose NUMERO_DOCUMENTO is NULL, because
                ' NULL = '' is not true in SQL.
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                If CInt(cmd.ExecuteScalar) > 0 Then
                    EXISTE_DOCUMENTO = True
                Else
                    EXISTE_DOCUMENTO = False
                End If
            End Using
        End Using

    End Function

#End Region

#Region "SELECT"

    ''' <summary>
    ''' Looks up a supplier number by document type and number within the current registry, and
    ''' returns Integer.MinValue when none matches. There is no ORDER BY, so if several suppliers
    ''' share the same document, the one returned is whichever row the server reads first.
    ''' </summary>
    Public Shared Function SELECT_NUMERO(ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_documento As String) As Integer

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO_DOCUMENTO = " & tipo_documento & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cnn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    ' The reader resolves the column name case-insensitively, so "numero" finds
                    ' NUMERO. The Object is converted to Integer on return.
                    Return data("numero")
                Else
                    Return Integer.MinValue
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the highest supplier number in the current registry, or 0 when the registry has
    ''' none. For example, with numbers 3, 7 and 12 stored it returns 12.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_NUMERO() As Integer

        Dim data As SqlDataReader

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT MAX(NUMERO) FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnn)
                data = cmd.ExecuteReader
                If data.Read Then
                    ' MAX over zero rows still yields one row holding NULL, so this IsDBNull
                    ' check, not data.Read, is what handles an empty registry. The outer Else is
                    ' reached only if no row comes back at all.
                    If Not IsDBNull(data.Item(0)) Then
                        SELECT_ULTIMO_NUMERO = data.Item(0)
                    Else
                        SELECT_ULTIMO_NUMERO = 0
                    End If
                Else
                    SELECT_ULTIMO_NUMERO = 0
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the supplier's name, or an empty string when the numero does not exist in the
    ''' current registry.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT NOMBRE FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    ' ToString on a DBNull value yields an empty string, so a NULL NOMBRE and a
                    ' missing supplier both come back as "" and callers cannot tell them apart.
                    ' The other reader-based text getters below follow this same pattern.
                    SELECT_NOMBRE = data(0).ToString
                Else
                    SELECT_NOMBRE = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the stored CONDICION_IVA converted to TiposCondicionIvaEmpresasENUM, or the value 0
    ''' when the supplier does not exist. A 0 result therefore does not prove that the supplier
    ''' exists.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_IVA(ByVal numero As Integer) As TiposCondicionIvaEmpresasENUM

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_CONDICION_IVA = data("condicion_iva")
                Else
                    SELECT_CONDICION_IVA = 0
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the province code, or Short.MinValue both when the column is NULL and when there is
    ''' no such supplier. INSERT and UPDATE recognise that value and turn it back into NULL, so a
    ''' value read here can be written back unchanged.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_PROVINCIA(ByVal numero As Integer) As Short

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    If Not IsDBNull(data.Item(0)) Then
                        SELECT_CODIGO_PROVINCIA = data(0)
                    Else
                        SELECT_CODIGO_PROVINCIA = Short.MinValue
                    End If
                Else
                    SELECT_CODIGO_PROVINCIA = Short.MinValue
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the NUMERO_INSCIIBB text; a NULL column and a missing supplier both give "".
    ''' </summary>
    Public Shared Function SELECT_NUMERO_INSCIIBB(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_INSCIIBB FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_NUMERO_INSCIIBB = data(0).ToString
                Else
                    SELECT_NUMERO_INSCIIBB = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the INSCRIPTO_CONVENIO_MULTILATERAL bit through ExecuteScalar. When no supplier
    ''' matches, ExecuteScalar returns Nothing, which VB converts to False. A NULL bit comes back as
    ''' DBNull, which VB cannot convert to Boolean, so the conversion throws.
    ''' </summary>
    Public Shared Function SELECT_INSCRIPTO_CONVENIO_MULTILATERAL(ByVal numero As Integer) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT INSCRIPTO_CONVENIO_MULTILATERAL FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the raw CONDICION_VENTA code as a Byte, the value that INSERT and UPDATE store from
    ''' TiposCondicionVentaENUM, or 0 when the supplier is missing.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_VENTA(ByVal numero As Integer) As Byte

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CONDICION_VENTA FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    Return data("condicion_venta")
                Else
                    Return 0
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns CALLE as text; a NULL street and an unknown numero both give "".
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CALLE FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_CALLE = data(0).ToString
                Else
                    SELECT_CALLE = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns NUMERO_CASA, held as NVARCHAR(6) text rather than a number; a NULL value and a
    ''' missing supplier both give "".
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_CASA FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_NUMERO_CASA = data(0).ToString
                Else
                    SELECT_NUMERO_CASA = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns PISO as text, following the same "" rule for NULL or a missing supplier.
    ''' </summary>
    Public Shared Function SELECT_PISO(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT PISO FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_PISO = data(0).ToString
                Else
                    SELECT_PISO = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns DPTO as text, following the same "" rule for NULL or a missing supplier.
    ''' </summary>
    Public Shared Function SELECT_DPTO(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT DPTO FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_DPTO = data(0).ToString
                Else
                    SELECT_DPTO = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns CP as text, so any leading zeros stored in the NVARCHAR column are kept; NULL or a
    ''' missing supplier gives "".
    ''' </summary>
    Public Shared Function SELECT_CP(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CP FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_CP = data(0).ToString
                Else
                    SELECT_CP = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns NUMERO_DOCUMENTO through ExecuteScalar rather than a reader, so a missing supplier
    ''' gives Nothing instead of the "" that the reader-based getters return.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns TIPO_DOCUMENTO converted to TiposDocumentoENUM. When no supplier matches,
    ''' ExecuteScalar's Nothing becomes the value 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero As Integer) As TiposDocumentoENUM

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_DOCUMENTO FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns LOCALIDAD as text, with "" for NULL or for a numero not found in the current
    ''' registry.
    ''' </summary>
    Public Shared Function SELECT_LOCALIDAD(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT LOCALIDAD FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_LOCALIDAD = data(0).ToString
                Else
                    SELECT_LOCALIDAD = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns MAIL as text, with "" for NULL or for a numero not found in the current registry.
    ''' </summary>
    Public Shared Function SELECT_MAIL(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT MAIL FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_MAIL = data(0).ToString
                Else
                    SELECT_MAIL = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Computes a supplier's current-account balance for a date range. It adds the invoice total
    ''' and the IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA sum, then subtracts payments applied to
    ''' invoices, the IMPORTE_PAGO_A_CUENTA sum and the IMPORTE_OTROS_CREDITOS sum. For example,
    ''' 1000 + 200 - 600 - 300 - 50 = 250. Passing Nothing for a date removes that bound in every
    ''' term.
    ''' </summary>
    Public Shared Function SELECT_SALDO_CTACTE(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        ' Each of the five terms opens its own connection and runs its own query, so the result is
        ' not read from a single snapshot. Rows written between the calls can be counted by one
        ' term and not by another.
        Return SELECT_TOTAL_COMPRAS_FACTURAS_CTACTE_IMPORTE_TOTAL(numero, fecha_desde, fecha_hasta) + SELECT_TOTAL_ORDENES_PAGO_IMPORTE_IMPUTACIONES_ADELANTOS(numero, fecha_desde, fecha_hasta) - SELECT_TOTAL_ORDENES_PAGO_IMPORTE_FACTURAS(numero, fecha_desde, fecha_hasta) - SELECT_TOTAL_ORDENES_PAGO_IMPORTE_ADELANTOS(numero, fecha_desde, fecha_hasta) - SELECT_TOTAL_COMPRAS_FACTURAS_IMPORTE_OTROS_CREDITOS(numero, fecha_desde, fecha_hasta)

    End Function

    ''' <summary>
    ''' Sums IMPORTE_TOTAL of the supplier's non-annulled invoices in the current registry,
    ''' optionally limited by FECHA_CONTABLE. ISNULL turns the NULL that SUM yields over no rows
    ''' into 0, so ExecuteScalar returns a number that converts to Decimal.
    ''' </summary>
    Public Shared Function SELECT_TOTAL_COMPRAS_FACTURAS_CTACTE_IMPORTE_TOTAL(ByVal numero_proveedor As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim i_total As Decimal
        ' Seeding the fragment with "1 = 1" lets each optional date condition begin with AND. It
        ' also keeps the query valid when no date is given, because the main text always ends in
        ' "AND " before this fragment.
        Dim s_sql_where As String = "1 = 1"

        ' For a Date, Nothing means Date.MinValue, so a caller passing Nothing or an unset Date
        ' gets no lower bound. In that case the parameter is not added either, which matches the
        ' SQL text.
        If fecha_desde <> Nothing Then
            ' CAST to DATE drops the time of FECHA_CONTABLE. An invoice booked at any hour of the
            ' last day therefore still satisfies <= @FECHA_HASTA when that parameter is at
            ' midnight.
            s_sql_where = s_sql_where & " AND CAST(COMPRAS_FACTURAS.FECHA_CONTABLE AS DATE) >= @FECHA_DESDE"
        End If

        If fecha_hasta <> Nothing Then
            s_sql_where = s_sql_where & " AND CAST(COMPRAS_FACTURAS.FECHA_CONTABLE AS DATE) <= @FECHA_HASTA"
        End If

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            ' The TIPO_COMPROBANTE test keeps type 1001 invoices only when
            ' PUBLIC_FLAG_COMPROBANTES_1001 is True. The flag is written into the text as 1 or 0,
            ' so the second half reads "1 = 1" (always true) or "0 = 1" (always false). Invoices
            ' with TIPO_INTERNO 2 are always left out of this total.
            Using cmd As New SqlCommand("SELECT ISNULL(SUM(IMPORTE_TOTAL), 0) FROM COMPRAS_FACTURAS WHERE (COMPRAS_FACTURAS.TIPO_COMPROBANTE <> " & 1001 & " OR " & IIf(PUBLIC_FLAG_COMPROBANTES_1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO <> " & 2 & " AND REGISTRO_CUIT = @REGISTRO_CUIT AND ANULADO = 0 AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND " & s_sql_where, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                If fecha_desde <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                End If
                If fecha_hasta <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                End If
                ' The scalar is an Object holding a SQL decimal, and it is converted to Decimal on
                ' assignment.
                i_total = cmd.ExecuteScalar
            End Using

        End Using

        Return i_total

    End Function

    ''' <summary>
    ''' Sums IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA over the supplier's non-annulled payment orders,
    ''' optionally bounded by ORDENES_PAGO.FECHA. Apart from the invoice total, it is the only term
    ''' that SELECT_SALDO_CTACTE adds rather than subtracts.
    ''' </summary>
    Public Shared Function SELECT_TOTAL_ORDENES_PAGO_IMPORTE_IMPUTACIONES_ADELANTOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal
        Dim s_sql_where As String = "1 = 1"

        If fecha_desde <> Nothing Then
            ' Unlike the invoice queries, FECHA is compared as stored, with no CAST to DATE, so
            ' any time part it holds takes part in the comparison.
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA >= @FECHA_DESDE"
        End If

        If fecha_hasta <> Nothing Then
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA <= @FECHA_HASTA"
        End If

        ' Like every other query in the class, this total uses CADENA_CONEXION_SQLSERVER, so in
        ' SELECT_SALDO_CTACTE it is read from the same connection string as the terms it is
        ' netted against.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Dim sql As String
            sql = "SELECT ISNULL(SUM(IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA), 0) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND ANULADO = 0 AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND " & s_sql_where
            Using cmd As New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero)
                If fecha_desde <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                End If
                If fecha_hasta <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                End If
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Sums IMPORTE_PAGO_A_CUENTA of the supplier's non-annulled payment orders in the range, and
    ''' SELECT_SALDO_CTACTE subtracts it. Unlike SELECT_TOTAL_ORDENES_PAGO_IMPORTE_FACTURAS, this
    ''' query does not filter on TIPO_FORMA_EMISION.
    ''' </summary>
    Public Shared Function SELECT_TOTAL_ORDENES_PAGO_IMPORTE_ADELANTOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal
        Dim s_sql_where As String = "1 = 1"

        If fecha_desde <> Nothing Then
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA >= @FECHA_DESDE"
        End If

        If fecha_hasta <> Nothing Then
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA <= @FECHA_HASTA"
        End If

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Dim sql As String
            sql = "SELECT ISNULL(SUM(IMPORTE_PAGO_A_CUENTA), 0) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND ANULADO = 0 AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND " & s_sql_where
            Using cmd As New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero)
                If fecha_desde <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                End If
                If fecha_hasta <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                End If
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Sums the amounts that payment orders applied to invoices, ORDENES_PAGO_FACTURAS.IMPORTE, for
    ''' the supplier's non-annulled orders of form PagoProveedores in the range.
    ''' </summary>
    Public Shared Function SELECT_TOTAL_ORDENES_PAGO_IMPORTE_FACTURAS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal
        Dim s_sql_where As String = "1 = 1"

        If fecha_desde <> Nothing Then
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA >= @FECHA_DESDE"
        End If

        If fecha_hasta <> Nothing Then
            s_sql_where = s_sql_where & " AND ORDENES_PAGO.FECHA <= @FECHA_HASTA"
        End If

        Dim sql As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            ' Each invoice line is joined to its order by (REGISTRO_CUIT, REGISTRO) and to the
            ' invoice it pays by REGISTRO_FACTURA. The date, annulment and form filters therefore
            ' come from the order, while the 1001 test comes from the invoice, using the same flag
            ' rule as the invoice total.
            sql = "SELECT ISNULL(SUM(ORDENES_PAGO_FACTURAS.IMPORTE), 0) FROM ORDENES_PAGO_FACTURAS " & _
            "INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO " & _
            "INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA " & _
            "WHERE (COMPRAS_FACTURAS.TIPO_COMPROBANTE <> " & 1001 & " OR " & IIf(PUBLIC_FLAG_COMPROBANTES_1001, 1, 0).ToString & " = 1) AND " & _
            "ORDENES_PAGO.REGISTRO_CUIT = @REGISTRO_CUIT AND ORDENES_PAGO.ANULADO = 0 AND ORDENES_PAGO.TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION AND ORDENES_PAGO.NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND " & s_sql_where
            Using cmd As New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero)
                ' Only orders of form PagoProveedores count here, so payments issued under other
                ' forms, such as PagoTiquesCuadrilleros, are left out of this term.
                cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", TiposFormaEmisionOrdenPagoENUM.PagoProveedores)
                If fecha_desde <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", New Date(1753, 1, 1))
                End If
                If fecha_hasta <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", New Date(9999, 12, 31))
                End If
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Sums IMPORTE_OTROS_CREDITOS of the supplier's non-annulled invoices in the range. It uses
    ''' the same 1001 and TIPO_INTERNO filters as the invoice total, so the credits subtracted in
    ''' SELECT_SALDO_CTACTE come from the same set of invoices that were added.
    ''' </summary>
    Public Shared Function SELECT_TOTAL_COMPRAS_FACTURAS_IMPORTE_OTROS_CREDITOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal
        Dim sql_where As String = "1 = 1"

        If fecha_desde <> Nothing Then
            ' Here the bounds are written into the SQL as quoted yyyyMMdd literals instead of
            ' parameters. SQL Server reads that unseparated form the same way under any language
            ' or date-format setting.
            sql_where = sql_where & " AND CAST(COMPRAS_FACTURAS.FECHA_CONTABLE AS DATE) >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        End If

        If fecha_hasta <> Nothing Then
            sql_where = sql_where & " AND CAST(COMPRAS_FACTURAS.FECHA_CONTABLE AS DATE) <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"
        End If

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Dim sql As String
            cnn.Open()
            ' The registry and supplier number are concatenated into the text, so this command
            ' carries no parameters at all.
            sql = "SELECT ISNULL(SUM(IMPORTE_OTROS_CREDITOS), 0) FROM COMPRAS_FACTURAS WHERE (COMPRAS_FACTURAS.TIPO_COMPROBANTE <> " & 1001 & " OR " & IIf(PUBLIC_FLAG_COMPROBANTES_1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO <> " & 2 & " AND REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_PROVEEDOR = " & numero & " AND ANULADO = 0 AND " & sql_where
            Using cmd As New SqlCommand(sql, cnn)
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Returns the part of the supplier's payments on account not yet applied. It sums
    ''' IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO over non-annulled PagoProveedores
    ''' orders, with no date limit. For example, an order with 500 on account and 320 applied adds
    ''' 180.
    ''' </summary>
    Public Shared Function SELECT_SALDO_ADELANTO_TIPO_PROVEEDORES(ByVal numero As Integer) As Decimal

        Dim total As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Dim sql As String

            sql = "SELECT 
                              ISNULL(SUM(IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO), 0) 
                              FROM ORDENES_PAGO 
                              WHERE 
                              ORDENES_PAGO.REGISTRO_CUIT = @REGISTRO_CUIT AND 
                              ORDENES_PAGO.ANULADO = 0 AND 
                              ORDENES_PAGO.TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION AND 
                              ORDENES_PAGO.NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"
            Using cmd As New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", TiposFormaEmisionOrdenPagoENUM.PagoProveedores)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero)
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Does the same computation as SELECT_SALDO_ADELANTO_TIPO_PROVEEDORES, but over orders of form
    ''' PagoTiquesCuadrilleros, so the two balances come from disjoint sets of orders.
    ''' </summary>
    Public Shared Function SELECT_SALDO_ADELANTO_TIPO_CUADRILLERO(ByVal numero As Integer) As Decimal

        Dim total As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Dim sql As String
            sql = "SELECT 
                              ISNULL(SUM(IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO), 0) 
                              FROM ORDENES_PAGO 
                              WHERE 
                              REGISTRO_CUIT = " & REGISTRO_CUIT & " AND 
                              TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION AND 
                              ANULADO = 0 AND 
                              NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"
            Using cmd As New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", TiposFormaEmisionOrdenPagoENUM.PagoTiquesCuadrilleros)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero)
                total = cmd.ExecuteScalar
                Dim data As SqlDataReader = cmd.ExecuteReader
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Sums IMPORTE_TOTAL of the supplier's non-annulled invoices with CONDICION_VENTA 2 that still
    ''' have a nonzero IMPORTE_TOTAL - IMPORTE_PAGADO and whose FECHA_VENCE falls between the two
    ''' dates inclusive. The dates are always applied; unlike the SELECT_TOTAL methods, Nothing is
    ''' not treated as an open bound.
    ''' </summary>
    Public Shared Function CALCULA_IMPORTE_TOTAL_CUENTA_CORRIENTE(ByVal numero_proveedor As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim subtotal As Decimal

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            ' Fully paid invoices drop out through the <> 0 test. An invoice of 1000 with 1000
            ' paid adds nothing, while one with 400 paid adds its full 1000.
            Dim sql As String = "SELECT ISNULL(SUM(IMPORTE_TOTAL),0) FROM COMPRAS_FACTURAS WHERE COMPRAS_FACTURAS.ANULADO = 0 And COMPRAS_FACTURAS.REGISTRO_CUIT = " & REGISTRO_CUIT & " And COMPRAS_FACTURAS.NUMERO_PROVEEDOR = " & numero_proveedor & " And COMPRAS_FACTURAS.CONDICION_VENTA = " & 2 & " And COMPRAS_FACTURAS.IMPORTE_TOTAL - COMPRAS_FACTURAS.IMPORTE_PAGADO <> 0 And COMPRAS_FACTURAS.FECHA_VENCE >= '" & Format(fecha_desde, "yyyyMMdd") & "'" & " AND COMPRAS_FACTURAS.FECHA_VENCE <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                subtotal = cmd.ExecuteScalar
            End Using

        End Using

        Return subtotal

    End Function

    ''' <summary>
    ''' Sums IMPORTE_PAGADO over exactly the same invoice set as
    ''' CALCULA_IMPORTE_TOTAL_CUENTA_CORRIENTE, so subtracting this from that total gives what is
    ''' still owed on those invoices. For the invoice of 1000 with 400 paid, 1000 - 400 = 600.
    ''' </summary>
    Public Shared Function CALCULA_IMPORTE_PAGADO_CUENTA_CORRIENTE(ByVal numero_proveedor As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim importe_pagado As Decimal

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Dim sql As String = "SELECT ISNULL(SUM(IMPORTE_PAGADO),0) FROM COMPRAS_FACTURAS WHERE COMPRAS_FACTURAS.ANULADO = 0 AND COMPRAS_FACTURAS.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND COMPRAS_FACTURAS.NUMERO_PROVEEDOR = " & numero_proveedor & " AND COMPRAS_FACTURAS.CONDICION_VENTA = " & 2 & " AND COMPRAS_FACTURAS.IMPORTE_TOTAL - COMPRAS_FACTURAS.IMPORTE_PAGADO <> 0 AND COMPRAS_FACTURAS.FECHA_VENCE >= '" & Format(fecha_desde, "yyyyMMdd") & "'" & " AND COMPRAS_FACTURAS.FECHA_VENCE <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                importe_pagado = cmd.ExecuteScalar
            End Using

        End Using

        Return importe_pagado

    End Function

    ''' <summary>
    ''' Returns CODIGO_IMPUTACION as text, or "" when the column is NULL or the supplier is absent
    ''' from the current registry.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION(ByVal numero As Integer) As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_IMPUTACION FROM TABLA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim data As SqlDataReader = cmd.ExecuteReader

                If data.Read Then
                    SELECT_CODIGO_IMPUTACION = data(0).ToString
                Else
                    SELECT_CODIGO_IMPUTACION = ""
                End If
                data.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the unpaid remainder, IMPORTE_TOTAL - IMPORTE_PAGADO, summed over the supplier's
    ''' non-annulled invoices and optionally limited by FECHA_CONTABLE. Unlike
    ''' SELECT_TOTAL_COMPRAS_FACTURAS_CTACTE_IMPORTE_TOTAL, the bounds compare FECHA_CONTABLE
    ''' directly, without a CAST.
    ''' </summary>
    Public Shared Function SELECT_SALDO_DEUDA_COMPRAS_FACTURAS(ByVal numero_proveedor As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal

        Dim sql_where As String = "1 = 1"
        If fecha_desde <> Nothing Then
            sql_where = sql_where & " AND FECHA_CONTABLE >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        End If
        If fecha_hasta <> Nothing Then
            sql_where = sql_where & " AND FECHA_CONTABLE <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"
        End If

        ' Only invoices with TIPO_INTERNO 1 are counted here, a narrower test than the
        ' TIPO_INTERNO <> 2 used in the current-account totals. The 1001 test works as in those
        ' queries.
        Dim sql As String = "SELECT ISNULL(SUM(IMPORTE_TOTAL - IMPORTE_PAGADO), 0) FROM COMPRAS_FACTURAS " & _
                            "WHERE (TIPO_COMPROBANTE <> " & 1001 & " OR " & IIf(PUBLIC_FLAG_COMPROBANTES_1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO = " & 1 & " AND REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                            "NUMERO_PROVEEDOR = " & numero_proveedor & " AND ANULADO = 0 AND " & sql_where

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand(sql, cnn)
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

    ''' <summary>
    ''' Returns the unapplied part of payments on account, IMPORTE_PAGO_A_CUENTA -
    ''' IMPORTE_PAGO_A_CUENTA_IMPUTADO, over the supplier's non-annulled orders dated within the
    ''' optional bounds.
    ''' </summary>
    Public Shared Function SELECT_SALDO_DEUDA_ORDENES_PAGO(ByVal numero_proveedor As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim total As Decimal

        Dim sql_where As String = "1 = 1"
        If fecha_desde <> Nothing Then
            sql_where = sql_where & " AND FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        End If
        If fecha_hasta <> Nothing Then
            sql_where = sql_where & " AND FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"
        End If

        ' No TIPO_FORMA_EMISION filter is applied, so orders of every emission form are included.
        ' With no dates given, this equals SELECT_SALDO_ADELANTO_TIPO_PROVEEDORES plus
        ' SELECT_SALDO_ADELANTO_TIPO_CUADRILLERO only if those are the only forms present.
        Dim sql As String = "SELECT ISNULL(SUM(IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO), 0) " & _
                             "FROM ORDENES_PAGO " & _
                             "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_PROVEEDOR = " & numero_proveedor & " AND ANULADO = 0 AND " & sql_where

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()
            Using cmd As New SqlCommand(sql, cnn)
                total = cmd.ExecuteScalar
            End Using

        End Using

        Return total

    End Function

#End Region

End Class
