' Defines, seeds and queries the lookup of accounting-imputation types for VENTAS, one row per
' TiposImputacionContableVentasENUM value used in INICIALIZA. CREATE issues the DDL on the
' caller's transaction and seeds the table straight away, so both commit or roll back as one unit.
' INICIALIZA clears the table and rewrites fourteen entries through INSERT, each a short label
' plus a comment. SELECT_DESCRIPCION uses its own connection and returns one label per call.
Imports System.Data.SqlClient
Public Class oTIPOS_IMPUTACION_CONTABLE_VENTAS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_VENTAS " & _
                            "(TIPO TINYINT NOT NULL, " & _
                             "DESCRIPCION NVARCHAR(50), " & _
                             "COMENTARIOS NVARCHAR(255), " & _
                             "CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_VENTAS " & _
                                "PRIMARY KEY (TIPO))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                             ByVal tipo As mTiposGeneral.TiposImputacionContableVentasENUM, _
                             ByVal descripcion As String, _
                             ByVal comentarios As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_VENTAS " & _
                                    "(TIPO, DESCRIPCION, COMENTARIOS) " & _
                                    "VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            ' AddWithValue infers the parameter type from the enum's underlying integer. Values
            ' outside 0 to 255 cannot be stored in the TINYINT key.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            ' A duplicate TIPO breaks the primary key, and the SqlException reaches the caller.
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposImputacionContableVentasENUM) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_VENTAS WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' At most one row matches because TIPO is the key. If none matches, Read returns
                ' False and the column read raises.
                dr.Read()
                ' The reader matches column names case-sensitively first and then
                ' case-insensitively, so 'descripcion' resolves to DESCRIPCION. A NULL value comes
                ' back as an empty string.
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Emptying the table first lets INICIALIZA serve as a reset on an existing table as well
        ' as the initial seed from CREATE.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_VENTAS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The longest label, 'IMPUESTO VENTA COMBUSTIBLES (ICL)' at 33 characters, fits the
        ' 50-character DESCRIPCION column, and every comment fits within 255.
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.Clientes, _
               "CLIENTES", "Deudores por ventas")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.Ventas, _
               "VENTAS", "Cuenta para imputar el monto neto de venta")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.DescuentosOtorgados, _
               "DESCUENTOS", "Cuenta para imputar el descuento otorgado en la venta")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.DebitoFiscalIVA, _
               "DEBITO FISCAL IVA", "Imputa el IVA de la venta")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesIVA, _
               "PERCEPCION IVA", "Imputa percecpciones practicadas de IVA")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesIIBB, _
               "PERCEPCION IIBB", "Imputa percecpciones practicadas de IIBB")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesMunicipales, _
               "PERCEPCION MUNICIPAL", "Imputa percecpciones practicadas tasas de comercio")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesOtros, _
               "PERCEPCION OTROS", "Imputa otras percecpciones practicadas no incluidas en las anteriores")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.ImpuestosInternos, _
               "IMPUESTOS INTERNOS", "Imputa impuestos internos incluidos en la venta")
        ' These enum members are named in lower case; the stored labels are upper-case text
        ' independent of those names.
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.impuesto_itc, _
               "IMPUESTO VENTA COMBUSTIBLES (ICL)", "Imputa el impuesto por venta de combustibles líquidos (ITC).")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.impuesto_th, _
               "IMPUESTO VENTA COMBUSTIBLES (DC)", "Imputa el impuesto por venta de combustibles con dióxido de carbono (DC).")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.tasa_forestal, _
               "TASA FORESTAL", "Imputa la tasa forestal cobrada en venta por aserraderos y afines.")
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionIVANoCategorizados, _
               "IVA SUJETOS NO CATEGORIZADOS", "Imputa percepciones de iva practicadas a no categorizados en IVA")
        ' Insert order carries no meaning for lookups, since each entry is found by its TIPO key.
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.RedondeoContable, _
               "REDONDEO CONTABLE", "Diferencia por redondeos entre el debe y el haber de un comprobante")
    End Sub

End Class
