' Reads single columns from one VENTAS_FACTURAS row, tests whether matching rows exist, and
' changes a row's sale condition, always filtering on the company key mDB.REGISTRO_CUIT. Most
' lookups identify a row by NUMERO_LOCAL plus REGISTRO; the others use TIPO_COMPROBANTE with
' NUMERO1 and NUMERO2, sometimes narrowed by date or year. Every function opens its own connection
' from mDB.CADENA_CONEXION_SQLSERVER, and its Using block closes it. UPDATE_CONDICION_VENTA is the
' only member that runs on a caller's transaction, and it then calls UPDATE_F_MODI on that same
' transaction. Each method handles a missing row or a NULL column in its own way, so check the
' method before reusing its result.
Partial Public Class oVENTAS_FACTURAS

#Region "SELECT"

   ''' <summary>
   ''' Returns NUMERO1 as Int16 for the row with this local and registro. The result of Read is not
   ''' checked, so when no row matches, reading dr(0) throws because there is no current row.
   ''' </summary>
   Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, _
                                         ByVal registro As Integer) As Int16

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO1 FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            dr.Read()
            ' Convert.ToInt16 throws on a NULL column and on any value outside -32768..32767.
            SELECT_NUMERO1 = Convert.ToInt16(dr(0))
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO2 as Integer by way of ExecuteScalar, which avoids opening a reader.
   ''' </summary>
   Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, _
                                         ByVal registro As Integer) As Integer

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO2 FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            ' ExecuteScalar returns Nothing when no row matches, and the implicit conversion turns
            ' that into 0. A NULL column gives DBNull, which fails the conversion to Integer.
            SELECT_NUMERO2 = cm.ExecuteScalar
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns FECHA for the row with this local and registro. It throws when no row matches, and
   ''' also when FECHA is NULL, because DBNull cannot be assigned to Date.
   ''' </summary>
   Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, _
                                       ByVal registro As Integer) As Date

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT FECHA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)

            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            dr.Read()
            SELECT_FECHA = dr(0)
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns CONDICION_VENTA as the sale-condition enum. Like the other plain reader lookups, it
   ''' needs exactly one matching row with a non-NULL value.
   ''' </summary>
   Public Shared Function SELECT_CONDICION_VENTA(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As mTiposGeneral.TiposCondicionVentaENUM

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT CONDICION_VENTA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            dr.Read()
            ' CType converts the stored number to the enum's underlying value without range
            ' checking, so a number with no defined member still comes back as that raw value.
            SELECT_CONDICION_VENTA = CType(dr(0), mTiposGeneral.TiposCondicionVentaENUM)
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Sets CONDICION_VENTA and records who modified it and when. Both statements run on the
   ''' caller's transaction, so they commit or roll back together, and committing is left to the
   ''' caller.
   ''' </summary>
   Public Shared Sub UPDATE_CONDICION_VENTA(ByVal trs As SqlClient.SqlTransaction,
                                            ByVal numero_local As Byte,
                                            ByVal registro As Integer,
                                            ByVal tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM)


      ' The filter is on REGISTRO_PRIMER_EJEMPLAR rather than REGISTRO, so every row whose first
      ' copy is this registro gets the new condition. For example, an invoice printed as three
      ' copies that all point to registro 40 has all three rows changed.
      Using cm As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET CONDICION_VENTA = @CONDICION_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

         cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cm.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
         cm.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)

         cm.ExecuteNonQuery()

      End Using

      ' The modification stamp is written for registro on the same transaction, using the current
      ' local time and mDB.USUARIO. It runs only after the update has succeeded, because an
      ' exception above skips this call.
      oVENTAS_FACTURAS.UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

   End Sub

   ''' <summary>
   ''' Returns CONDICION_IVA_EMPRESA cast to the company VAT condition enum. A missing row or a NULL
   ''' value throws.
   ''' </summary>
   Public Shared Function SELECT_CONDICION_IVA_EMPRESA(ByVal numero_local As Byte,
                                                       ByVal registro As Integer) As mTiposGeneral.TiposCondicionIvaEmpresasENUM

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT CONDICION_IVA_EMPRESA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            dr.Read()
            SELECT_CONDICION_IVA_EMPRESA = CType(dr(0), mTiposGeneral.TiposCondicionIvaEmpresasENUM)
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns CONDICION_IVA cast to the customer VAT condition enum. Like the method above, it
   ''' throws when the row is missing or the value is NULL.
   ''' </summary>
   Public Shared Function SELECT_CONDICION_IVA(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As mTiposGeneral.TiposCondicionIVAClientesENUM

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT CONDICION_IVA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            dr.Read()
            SELECT_CONDICION_IVA = CType(dr(0), mTiposGeneral.TiposCondicionIVAClientesENUM)
            dr.Close()
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns the unpaid balance of one invoice. It yields 0 instead of throwing when the row is
   ''' missing or the result is NULL.
   ''' </summary>
   Public Shared Function SELECT_SALDO(ByVal numero_local As Byte, _
                                       ByVal registro As Integer) As Decimal

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         ' The balance is computed on the server as total minus paid minus other credits. For
         ' example, 1000 - 600 - 150 gives 250. If any of the three columns is NULL, the SQL
         ' result is NULL, and the method returns 0.
         Using cm As New SqlClient.SqlCommand("SELECT IMPORTE_TOTAL - IMPORTE_PAGADO - IMPORTE_OTROS_CREDITOS AS SALDO_FACTURA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)

            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            ' When no row matches, Read returns False and the balance is 0.
            If dr.Read Then
               If Not IsDBNull(dr(0)) Then
                  SELECT_SALDO = dr(0)
               Else
                  SELECT_SALDO = 0
               End If
            Else
               SELECT_SALDO = 0
            End If

            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns IMPORTE_PAGADO, or 0 when the row is missing or the value is NULL. The SALDO_FACTURA
   ''' alias has no effect because the value is read by ordinal.
   ''' </summary>
   Public Shared Function SELECT_IMPORTE_PAGADO(ByVal numero_local As Byte, _
                                                ByVal registro As Integer) As Decimal

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT IMPORTE_PAGADO AS SALDO_FACTURA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)

            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            If dr.Read Then
               If Not IsDBNull(dr(0)) Then
                  SELECT_IMPORTE_PAGADO = dr(0)
               Else
                  SELECT_IMPORTE_PAGADO = 0
               End If
            Else
               SELECT_IMPORTE_PAGADO = 0
            End If
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO_CLIENTE, with Integer.MinValue standing in for NULL. Callers must test for
   ''' that value rather than for 0. A missing row still throws, because Read is not checked.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CLIENTE(ByVal numero_local As Byte, _
                                                ByVal registro As Integer) As Integer

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO_CLIENTE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            If Not IsDBNull(dr(0)) Then
               SELECT_NUMERO_CLIENTE = dr(0)
            Else
               SELECT_NUMERO_CLIENTE = Integer.MinValue
            End If
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NOMBRE for this local and registro. DBNull.ToString yields an empty string, so a NULL
   ''' name comes back as "". A missing row still throws.
   ''' </summary>
   Public Shared Function SELECT_NOMBRE(ByVal numero_local As Byte, _
                                        ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NOMBRE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_NOMBRE = dr(0).ToString
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' This overload differs from the one above by its parameter types (Int16, String). It finds the
   ''' name last used on an invoice for a given document type and number, and returns "" when there
   ''' is none.
   ''' </summary>
   Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As Int16, _
                                        ByVal numero_documento As String) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         ' The newest invoice wins: FECHA DESC first, then REGISTRO DESC to break ties. For
         ' example, two rows with the same FECHA and registros 10 and 12 yield the name on
         ' registro 12.
         Using cm As New SqlClient.SqlCommand("
         SELECT TOP 1 
         NOMBRE 
         FROM VENTAS_FACTURAS 
         WHERE 
         REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND 
         TIPO_DOCUMENTO = " & tipo_documento & " AND 
         NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO 
         ORDER BY 
         FECHA DESC, 
         REGISTRO DESC", cn)
            ' A Nothing document number is sent as an empty string, so it matches rows whose
            ' NUMERO_DOCUMENTO is "" and never rows where it is NULL.
            cm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))

            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            ' Having no earlier invoice for this document is normal here, so it returns "" instead
            ' of throwing.
            If dr.Read Then
               SELECT_NOMBRE = dr(0).ToString
            Else
               SELECT_NOMBRE = ""
            End If
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns CALLE as a string. A NULL column becomes "" through DBNull.ToString, and a missing
   ''' row throws.
   ''' </summary>
   Public Shared Function SELECT_CALLE(ByVal numero_local As Byte, _
                                      ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT CALLE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_CALLE = dr(0).ToString

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO_CASA as text. It follows the same rules as SELECT_CALLE: NULL gives "", and a
   ''' missing row throws.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CASA(ByVal numero_local As Byte, _
                                             ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO_CASA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_NUMERO_CASA = dr(0).ToString

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns PISO as text. NULL gives "", and a missing row throws.
   ''' </summary>
   Public Shared Function SELECT_PISO(ByVal numero_local As Byte, _
                                      ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT PISO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_PISO = dr(0).ToString

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns DPTO as text. NULL gives "", and a missing row throws.
   ''' </summary>
   Public Shared Function SELECT_DPTO(ByVal numero_local As Byte, _
                                      ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT DPTO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_DPTO = dr(0).ToString

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns LOCALIDAD as text. NULL gives "", and a missing row throws.
   ''' </summary>
   Public Shared Function SELECT_LOCALIDAD(ByVal numero_local As Byte, _
                                           ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT LOCALIDAD FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_LOCALIDAD = dr(0).ToString

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns HOJAS as Byte through ExecuteScalar.
   ''' </summary>
   Public Shared Function SELECT_HOJAS(ByVal numero_local As Byte,
                                       ByVal registro As Integer) As Byte

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT HOJAS FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            ' No row gives Nothing, which converts to 0. A NULL column cannot convert, and any
            ' value outside 0..255 overflows the Byte.
            SELECT_HOJAS = cm.ExecuteScalar
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO_DOCUMENTO as text. NULL gives "", and a missing row throws.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero_local As Byte, _
                                                  ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO_DOCUMENTO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            SELECT_NUMERO_DOCUMENTO = dr(0).ToString
            dr.Close()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns the MAIL column, or "" when it is NULL. A missing row throws.
   ''' </summary>
   Public Shared Function SELECT_FE_MAIL(ByVal numero_local As Byte, _
                                         ByVal registro As Integer) As String

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT MAIL FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cn)
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

            dr.Read()
            If Not IsDBNull(dr(0)) Then
               SELECT_FE_MAIL = dr(0).ToString
            Else
               SELECT_FE_MAIL = ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Determina si existe o no una factura
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero_local As Byte, _
                                 ByVal registro As Integer) As Boolean
      ' Only rows with BORRADO = 0 are counted, so a soft-deleted invoice reports False even
      ' though its row is still in the table.
      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("
         SELECT 
         COUNT(*) 
         FROM VENTAS_FACTURAS 
         WHERE 
         BORRADO = 0 AND 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO_LOCAL = @NUMERO_LOCAL AND 
         REGISTRO = @REGISTRO", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            ' COUNT(*) arrives as an Integer boxed in Object, and CLng unboxes it. Any count from
            ' 1 up means the invoice exists.
            If CLng(cm.ExecuteScalar) > 0 Then
               EXISTE = True
            Else
               EXISTE = False
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Checks whether a live voucher with this type and NUMERO1/NUMERO2 pair exists in the given
   ''' calendar year. The same numbers used in another year do not count as a match.
   ''' </summary>
   Public Shared Function EXISTE(ByVal tipo_comprobante As Int16,
                                 ByVal numero1 As Integer, _
                                 ByVal numero2 As Integer, _
                                 ByVal año As Integer) As Boolean

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         ' YEAR(FECHA) is computed per row, so only the year part of the stored date matters. For
         ' example, any FECHA in 2023 matches año = 2023.
         Using cm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cm.Parameters.AddWithValue("@NUMERO1", numero1)
            cm.Parameters.AddWithValue("@NUMERO2", numero2)
            cm.Parameters.AddWithValue("@AÑO", año)

            If CLng(cm.ExecuteScalar) > 0 Then
               EXISTE = True
            Else
               EXISTE = False
            End If

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Checks the same type-and-numbers key as the overload above, but across all years. Any live
   ''' row with these numbers makes it return True.
   ''' </summary>
   Public Shared Function EXISTE(ByVal tipo_comprobante As Int16,
                                 ByVal numero1 As Integer,
                                 ByVal numero2 As Integer) As Boolean

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cm.Parameters.AddWithValue("@NUMERO1", numero1)
            cm.Parameters.AddWithValue("@NUMERO2", numero2)

            If CLng(cm.ExecuteScalar) > 0 Then
               EXISTE = True
            Else
               EXISTE = False
            End If

         End Using
      End Using

   End Function

   Public Shared Function EXISTE(ByVal fecha As Date, _
                                  ByVal tipo_comprobante As Int16, _
                                  ByVal numero1 As Integer, _
                                  ByVal numero2 As Integer) As Boolean
      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND FECHA = @FECHA AND NUMERO2 = @NUMERO2", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cm.Parameters.AddWithValue("@FECHA", fecha)
            cm.Parameters.AddWithValue("@NUMERO1", numero1)
            cm.Parameters.AddWithValue("@NUMERO2", numero2)

            If CLng(cm.ExecuteScalar) > 0 Then
               EXISTE = True
            Else
               EXISTE = False
            End If

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns REGISTRO for a type-and-numbers key. Unlike EXISTE, this query does not filter on
   ''' BORRADO, so soft-deleted rows can match.
   ''' </summary>
   Public Shared Function SELECT_REGISTRO(ByVal tipo_comprobante As Int16, _
                                          ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         ' ISNULL maps a NULL REGISTRO to 0. When several rows match, ExecuteScalar takes the
         ' first one returned, and no ORDER BY decides which that is.
         Using cm As New SqlClient.SqlCommand("SELECT ISNULL(REGISTRO, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cm.Parameters.AddWithValue("@NUMERO1", numero1)
            cm.Parameters.AddWithValue("@NUMERO2", numero2)

            ' When no row matches, ExecuteScalar returns Nothing, which converts to 0. A caller
            ' therefore gets 0 both for "not found" and for a NULL registro.
            SELECT_REGISTRO = cm.ExecuteScalar

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO_LOCAL for a type-and-numbers key. It applies no BORRADO filter, so it pairs
   ''' with SELECT_REGISTRO when locating a row from its printed numbers.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_LOCAL(ByVal tipo_comprobante As Int16,
                                              ByVal numero1 As Integer,
                                              ByVal numero2 As Integer) As Byte

      Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cm.Parameters.AddWithValue("@NUMERO1", numero1)
            cm.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Nothing from an unmatched query converts to 0, and a NULL value cannot convert to
            ' Byte.
            SELECT_NUMERO_LOCAL = cm.ExecuteScalar
         End Using
      End Using

   End Function

#End Region

End Class
