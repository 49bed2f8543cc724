''' <summary>
''' Manages stock transaction headers in TRANSACCIONES_STOCK and keeps each one paired with a stock
''' ledger entry written through oASIENTOS_STOCK. INSERT assigns the next REGISTRO for the current
''' REGISTRO_CUIT, writes the header and posts the matching entry; UPDATE removes the old entry,
''' rewrites the header and posts a fresh entry; DELETE removes the entry, the header and the
''' oTRANSACCIONES_STOCK_AJUSTES rows for the same REGISTRO. These, plus CREATE and UPDATE_F_MODI,
''' run on the caller's SqlTransaction so a header and its related rows commit or roll back
''' together. Optional numeric fields use Integer.MinValue to mean no value and are stored as NULL.
''' The read helpers open their own connections.
''' </summary>
Public Class oTRANSACCIONES_STOCK

     ''' <summary>
     ''' Creates the table keyed by REGISTRO_CUIT and REGISTRO, so REGISTRO numbers are unique only
     ''' within one REGISTRO_CUIT; it raises a SqlException if the table already exists.
     ''' </summary>
     Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String

        sSQL = "CREATE TABLE TRANSACCIONES_STOCK (" &
               "REGISTRO_CUIT INTEGER NOT NULL, " &
               "REGISTRO INTEGER NOT NULL, " &
               "FECHA DATETIME, " &
               "NOMBRE_COMPROBANTE NVARCHAR(30), " &
               "COMPROBANTE_LETRA NVARCHAR(1), " &
               "COMPROBANTE_NUMERO1 INT, " &
               "COMPROBANTE_NUMERO2 INT, " &
               "NUMERO_CLIENTE INT, " &
               "NUMERO_PROVEEDOR INT, " &
               "TIPO_DOCUMENTO SMALLINT, " &
               "NUMERO_DOCUMENTO NVARCHAR(15), " &
               "NOMBRE NVARCHAR(50), " &
               "DESCRIPCION NVARCHAR(255), " &
               "ANULADO BIT, " &
               "F_ALTA DATETIME, " &
               "F_MODI DATETIME, " &
               "USUARIO NVARCHAR(30), " &
               "FLAG_ARCHIVAR BIT, " &
               "CONSTRAINT PK_TRANSACCIONES_STOCK PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Writes a new transaction header and its ledger entry in trs and returns the REGISTRO it
    ''' assigned, so callers can attach further rows to it. ANULADO starts False and FLAG_ARCHIVAR
    ''' True, while F_MODI stays NULL.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal nombre_comprobante As String, ByVal fecha As Date, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Integer, _
                                  ByVal comprobante_numero2 As Integer, ByVal numero_cliente As Integer, ByVal numero_proveedor As Integer, _
                                  ByVal tipo_documento As Int16, ByVal numero_documento As String, ByVal nombre As String, _
                                  ByVal descripcion As String, ByVal dsASIENTOS_STOCK As DataSetASIENTOS_STOCK) As Integer

        ' The new number follows the company's highest REGISTRO. A company with no rows yields 0,
        ' so its first record is 1; if the highest is 41, the new one is 42. The lookup runs
        ' through trs and keeps the company's rows locked until the caller commits.
        Dim registro As Integer
        Using cmdMax As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM TRANSACCIONES_STOCK WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmdMax.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            registro = CInt(cmdMax.ExecuteScalar()) + 1
        End Using

       Using cmd As New SqlClient.SqlCommand("INSERT INTO TRANSACCIONES_STOCK " & _
                                              "(REGISTRO_CUIT, REGISTRO, NOMBRE_COMPROBANTE, FECHA, COMPROBANTE_LETRA, " & _
                                              "COMPROBANTE_NUMERO1, COMPROBANTE_NUMERO2, NUMERO_CLIENTE, NUMERO_PROVEEDOR, " & _
                                              "TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, DESCRIPCION, ANULADO, F_ALTA, USUARIO, FLAG_ARCHIVAR ) VALUES " & _
                                              "(@REGISTRO_CUIT, @REGISTRO, @NOMBRE_COMPROBANTE, @FECHA, @COMPROBANTE_LETRA, " & _
                                              "@COMPROBANTE_NUMERO1, @COMPROBANTE_NUMERO2, @NUMERO_CLIENTE, @NUMERO_PROVEEDOR, " & _
                                              "@TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @DESCRIPCION, @ANULADO, @F_ALTA, " & _
                                              "@USUARIO, @FLAG_ARCHIVAR )", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

            ' Integer.MinValue is the sentinel for an absent number and is stored as NULL; any
            ' other value, including 0, is stored as given, so passing 0 stores 0 rather than
            ' NULL.
            If comprobante_numero1 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If

            If comprobante_numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If

            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If

            ' TIPO_DOCUMENTO, NUMERO_DOCUMENTO and the text fields have no sentinel check and are
            ' stored exactly as passed.
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)

            cmd.ExecuteNonQuery()

            ' Posts the ledger entry with movement type TransaccionStock and registro as its
            ' reference, passing the raw sentinels on so oASIENTOS_STOCK receives the same
            ' absent-value markers. It follows ExecuteNonQuery so the header exists first, and it
            ' runs in trs, so a failure here lets the caller roll back the header too.
            oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, registro, fecha, nombre_comprobante, comprobante_letra, comprobante_numero1, comprobante_numero2, numero_cliente, numero_proveedor, tipo_documento, numero_documento, nombre, Integer.MinValue, descripcion, Int16.MinValue, Integer.MinValue, dsASIENTOS_STOCK)

        End Using

        Return registro

    End Function

    ''' <summary>
    ''' Rewrites an existing header and replaces, rather than edits, its ledger entry, so the entry
    ''' is rebuilt from the new field values. ANULADO and F_ALTA keep their stored values, and
    ''' FLAG_ARCHIVAR is set back to True.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal nombre_comprobante As String, ByVal fecha As Date, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Integer, _
                             ByVal comprobante_numero2 As Integer, ByVal numero_cliente As Integer, ByVal numero_proveedor As Integer, _
                             ByVal tipo_documento As Int16, ByVal numero_documento As String, ByVal nombre As String, ByVal descripcion As String, _
                             ByVal dsASIENTOS_STOCK As DataSetASIENTOS_STOCK)

        Dim r As Integer

        ' Finds the ledger entry tied to this transaction by movement type, P_NUMERO_LOCAL and
        ' registro; this lookup is not given trs.
        r = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, P_NUMERO_LOCAL, registro)

        ' Comparing an Integer with Nothing compares it with 0, so r = 0 counts as no linked entry
        ' and the delete is skipped.
        If r <> Nothing Then
            oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, r)
        End If

        Using cmd As New SqlClient.SqlCommand("UPDATE TRANSACCIONES_STOCK SET FECHA = @FECHA, NOMBRE_COMPROBANTE = @NOMBRE_COMPROBANTE, " & _
                                              "COMPROBANTE_LETRA = @COMPROBANTE_LETRA, COMPROBANTE_NUMERO1 = @COMPROBANTE_NUMERO1, " & _
                                              "COMPROBANTE_NUMERO2 = @COMPROBANTE_NUMERO2, NUMERO_CLIENTE = @NUMERO_CLIENTE, " & _
                                              "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
                                              "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NOMBRE = @NOMBRE, DESCRIPCION = @DESCRIPCION, F_MODI = @F_MODI, " & _
                                              "USUARIO = @USUARIO, FLAG_ARCHIVAR = @FLAG_ARCHIVAR " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

            If comprobante_numero1 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If

            If comprobante_numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If

            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)


            cmd.ExecuteNonQuery()

        End Using

        ' Posts the replacement entry after the header update, with the same arguments INSERT
        ' uses, so an edited transaction ends with one entry built from the new values.
        oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, registro, fecha, nombre_comprobante, comprobante_letra, comprobante_numero1, comprobante_numero2, numero_cliente, numero_proveedor, tipo_documento, numero_documento, nombre, Integer.MinValue, descripcion, Int16.MinValue, Integer.MinValue, dsASIENTOS_STOCK)

    End Sub

    ''' <summary>
    ''' Removes a transaction in three steps inside trs: its ledger entry, the header row, then its
    ''' adjustment rows. Unlike UPDATE, the entry delete is called whatever SELECT_REGISTRO returns,
    ''' including 0.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        Dim r As Integer

        r = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, P_NUMERO_LOCAL, registro)

        oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, r)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TRANSACCIONES_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()

        End Using

        ' Adjustments are removed last with the same registro; because all three steps share trs,
        ' the caller can roll back the whole removal if any step fails.
        oTRANSACCIONES_STOCK_AJUSTES.DELETE(trs, registro)

    End Sub

    ''' <summary>
    ''' Reports whether any transaction under the current REGISTRO_CUIT references numero_cliente by
    ''' counting matching rows on its own connection; one match is enough for True.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)

            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM " & _
                                                  "TRANSACCIONES_STOCK WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                                  " NUMERO_CLIENTE = " & numero_cliente, cnn)

                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the highest REGISTRO for the current REGISTRO_CUIT, or 0 when there are none: MAX
    ''' over no rows still returns one row holding NULL, and Nothing assigned to an Integer is 0.
    ''' This read uses a separate connection and takes no locks, unlike the lookup inside INSERT, so
    ''' its value can already be stale when used.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)

            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM TRANSACCIONES_STOCK WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnn)

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

                If dr.Read Then
                    If IsDBNull(dr(0)) = False Then
                        SELECT_MAX_REGISTRO = CInt(dr.Item(0))
                    Else
                        SELECT_MAX_REGISTRO = Nothing
                    End If
                Else
                    SELECT_MAX_REGISTRO = Nothing
                End If

                dr.Close()

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Stamps F_MODI and USUARIO with the values the caller passes instead of the clock and the
    ''' shared user, touching no other column; a registro with no row changes nothing.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal f_modi As Date,
                               ByVal usuario As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE TRANSACCIONES_STOCK SET F_MODI = @F_MODI, " &
                                              "USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            cmd.Parameters.AddWithValue("@USUARIO", usuario)
            cmd.ExecuteNonQuery()

        End Using

    End Sub


End Class
