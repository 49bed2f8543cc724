''' <summary>
''' Builds and seeds a fixed lookup table of purchase accounting imputation types, keyed by values
''' of mTiposGeneral.TiposImputacionContableComprasENUM. CREATE makes the table inside the caller's
''' transaction and then calls INICIALIZA. INICIALIZA empties the table and writes twelve fixed rows
''' through INSERT on that same transaction, so the table and its contents commit or roll back
''' together. SELECT_DESCRIPCION reads a description back on its own connection, outside any
''' transaction.
''' </summary>
Public Class oTIPOS_IMPUTACION_CONTABLE_COMPRAS

  ''' <summary>
  ''' TINYINT holds 0 to 255, so every enum value stored here must fall in that range. The seeding
  ''' call at the end relies on the table just created being visible on the same transaction.
  ''' </summary>
  Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
    'tipo único con tinyint
    Dim sSQL As String = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_COMPRAS (TIPO TINYINT NOT NULL, " &
                                                                        "DESCRIPCION NVARCHAR(50), " &
                                                                        "COMENTARIOS NVARCHAR(255), " &
                                                                        "CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_COMPRAS PRIMARY KEY (TIPO))"
    Using Cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
      Cmd.ExecuteNonQuery()
    End Using
    INICIALIZA(trs)
  End Sub

  ''' <summary>
  ''' Each TIPO can be inserted only once, because a second row with the same value breaks the
  ''' primary key and throws.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposImputacionContableComprasENUM, ByVal descripcion As String, ByVal comentarios As String)
    Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_COMPRAS (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@TIPO", tipo)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Opens its own connection. A NULL DESCRIPCION yields "" through DBNull.ToString.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(tipo As mTiposGeneral.TiposImputacionContableComprasENUM) As String
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_COMPRAS WHERE TIPO = @TIPO", cnn)
        cmd.Parameters.AddWithValue("@TIPO", tipo)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        rs.Read()
        SELECT_DESCRIPCION = rs.Item("DESCRIPCION").ToString
        rs.Close()
      End Using
    End Using
  End Function

  ''' <summary>
  ''' The DELETE runs first so the inserts cannot collide with rows already present. Calling this
  ''' again restores exactly the fixed set and discards any edited descriptions or extra rows. For
  ''' example, running it twice still leaves twelve rows, not twenty-four.
  ''' </summary>
  Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
    Using Cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_COMPRAS", trs.Connection, trs)
      Cmd.ExecuteNonQuery()
    End Using

    ' Each enum value here becomes a primary key, so all twelve must be distinct and fit in
    ' TINYINT.
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Proveedores, "PROVEEDORES", "Proveedores de bienes y servicios")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Compras, "COMPRAS", "Cuenta para imputar el monto neto de compra")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Gastos, "GASTOS", "Cuenta para imputar el monto neto de gastos")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.CreditoFiscalComputableIVA, "CREDITO FISCAL IVA", "Imputa el IVA de la compra")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesIVA, "PERCEPCION IVA", "Imputa percecpciones sufridas de IVA")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesIIBB, "PERCEPCION IIBB", "Imputa percecpciones sufridas de IIBB")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesMunicipales, "PERCEPCION MUNICIPAL", "Imputa percecpciones sufridas tasas de comercio")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesNacional, "PERCEPCION NACIONAL", "Imputa percecpciones nacionales")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PagosCuentaIVA, "PAGO A CUENTA DE IVA", "Imputa el pago a cuenta de IVA")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.ImpuestosInternos, "IMPUESTOS INTERNOS", "Imputa impuestos internos incluidos en la compra")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.OtrosTributos, "OTROS TRIBUTOS", "Imputa otros tributos")
    INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.IVANoComputable, "IVA NO COMPUTABLE", "Iva no computable para el crédito fiscal.")
  End Sub

End Class
