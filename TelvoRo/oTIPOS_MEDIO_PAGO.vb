' Builds and reads the TIPOS_MEDIO_PAGO lookup table, which maps each TiposMedioPagoENUM value to
' a display description. CREATE runs the table DDL and then INICIALIZA inside the caller's
' transaction, so the schema and its seed rows commit or roll back together. INICIALIZA empties
' the table and re-adds the fixed list through INSERT, so it can be rerun on its own to reset the
' table. SELECT_DESCRIPCION is the only reader, and it opens its own connection instead of taking
' a transaction.
Imports System.Data.SqlClient
Public Class oTIPOS_MEDIO_PAGO

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        ' TIPO is TINYINT and the primary key, so every enum value stored here must lie in 0–255
        ' and appear at most once.
        sSQL = "CREATE TABLE TIPOS_MEDIO_PAGO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), CONSTRAINT PK_TIPOS_MEDIO_PAGO PRIMARY KEY (TIPO))"
        ' Both the connection and the transaction of trs must be bound: SqlCommand refuses to run
        ' on a connection with a pending local transaction unless that transaction is set on the
        ' command.
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        ' Seeding on the same transaction means a committed CREATE always leaves the seed rows in
        ' place.
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposMedioPagoENUM, ByVal descripcion As String)
        ' Plain insert with no existence check: a TIPO already present fails on
        ' PK_TIPOS_MEDIO_PAGO, and the exception propagates with trs still open for the caller to
        ' roll back.
        Using cmd As New SqlCommand("INSERT INTO TIPOS_MEDIO_PAGO (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposMedioPagoENUM) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_MEDIO_PAGO WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                ' The result of Read is not checked, so a tipo with no row makes the column access
                ' below throw instead of returning a default.
                rdr.Read()
                Dim descripcion As String = rdr("descripcion").ToString()
                rdr.Close()
                Return descripcion
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Clearing first makes the seeding repeatable; without the delete, a second call would hit
        ' a duplicate key on the first INSERT.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_MEDIO_PAGO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.Efectivo, "EFECTIVO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.TarjetaDebito, "TARJETA DE DEBITO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.TarjetaCredito, "TARJETA DE CREDITO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosChequeTercero, "INGRESO CHEQUE DE TERCERO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosChequePropio, "CHEQUE PROPIO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.DebitosCreditosBancarios, "DEBITOS Y CREDITOS BANCARIOS")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosRetencionSufridaIVA, "RET. IVA SUFRIDA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosRetencionSufridaIIBB, "RET. IIBB SUFRIDA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosRetencionSufridaGanancias, "RET. GANANCIAS SUFRIDA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosRetencionSufirdaOtros, "OTRAS RET. SUFRIDAS")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosRetencionSufridaMunicipal, "RET. MUNICIPAL SUFRIDA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaIVA, "RET. IVA PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaIIBB, "RET. IIBB PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaGanancias, "RET. GANANCIAS PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaMunicipalidad, "RET. MPAL PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaOtros, "OTRAS RET. PRACTICADAS")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.TesoreriaChequesPropiosCobrados, "CHEQUE PROP. COBRADO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.TesoreriaChequesPropiosAnualdos, "CHEQUE PROP. ANULADO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.CobrosValesCompraPropio, "ORDENES COMPRA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaSUSS, "RET. SUSS PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosChequeTercero, "EGRESO CHEQUE DE TERCERO")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosTransferenciasBancarias, "TRANSFERENCIA A PROVEEDOR")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosDepositoEfectivo, "DEPOSITO EFECTIVO A PROVEEDOR")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.PagosRetencionPracticadaINYM, "RET. INYM PRACTICADA")
        INSERT(trs, mTiposGeneral.TiposMedioPagoENUM.OtrosValores, "OTROS VALORES")
    End Sub
End Class
