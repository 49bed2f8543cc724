Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' Treasury jobs through TelvoRo's own classes on the SQL Server stand-in: a treasury transaction
''' with its entry, the treasury queue, a cash closing and an internal cash adjustment.
''' </summary>
Public Class TesoreriaTests

   ''' <summary>A company with the entry tables and the treasury transactions' table.</summary>
   Private Shared Sub Transacciones(nombre As String)
      ' Empresa leaves a new database with one company set in mDB. Only after that are the entry
      ' and transaction tables created, in a transaction of their own.
      Tesoreria.Empresa(nombre)
      BaseDatos.EnTransaccion(Sub(trs)
                                 Tesoreria.CrearTablasAsientos(trs)
                                 oTRANSACCIONES_TESORERIA.CREATE(trs)
                              End Sub)
   End Sub

   ''' <summary>Receipt 1-numero of 1000 from supplier 7 with these values, through oTRANSACCIONES_TESORERIA.INSERT; its registro.</summary>
   Private Shared Function Grabar(numero As Integer, descripcion As String, ds As DataSetASIENTOS_TESORERIA) As Integer
      Dim registro As Integer
      ' EnTransaccion takes a Sub, so the new registro comes out through the captured local. The
      ' 1000 total equals the sum of the dataset's imputation lines:
      ' 200+100+150+250+120+130+30+20.
      BaseDatos.EnTransaccion(Sub(trs) registro = oTRANSACCIONES_TESORERIA.INSERT(trs, #2024-03-05#, "RECIBO", "1.1", "X", 1, numero, Integer.MinValue, 7, 1, "20111111112", "PROVEEDOR UNO", descripcion, 1000D, 0D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, 1, ds))
      Return registro
   End Function

   <Fact>
   Public Sub Una_transaccion_con_todos_los_valores_se_graba_modifica_y_borra()
      Transacciones("ELVEDOR_TEST_TESORERIA")
      ' The dataset is kept and edited in place later, so the update sends the same rows with a
      ' few values changed.
      Dim ds = Tesoreria.ValoresDeUnAsiento()
      Dim registro = Grabar(15, "COBRO VARIOS", ds)

      ' The entry is looked up by movement type Transaccion, local 0 and the transaction's
      ' registro. The number returned is what the entry's own calls take below.
      Dim asiento = oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Transaccion, 0, registro)
      Assert.Equal(1000D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, asiento))
      ' The dataset leaves the cheque's NOMBRE empty, so the stored name comes from the
      ' transaction's header.
      Assert.Equal("PROVEEDOR UNO", Tesoreria.Valor("SELECT NOMBRE FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS"))
      Assert.Equal(8, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_IMPUTACIONES")))
      ' Each table gets one row, from the dataset's single row for that table. The dataset's
      ' RETENCION_SUFRIDA_IIBB row is the one counted in ASIENTOS_TESORERIA_RETENCION_IIBB.
      For Each tabla In {"TARJETAS_DEBITO", "TARJETAS_CREDITO", "CHEQUES_PROPIOS", "TRANSFERENCIAS_EGRESOS", "DEPOSITOS_EGRESOS", "RETENCION_IIBB", "RETENCION_PRACTICADA_IIBB"}
         Assert.Equal(1, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_" & tabla)))
      Next
      ' Every imputation is on the debit side with 0 credit, so the journal's debit minus credit
      ' equals the 1000 total.
      Assert.Equal(1000D, CDec(Tesoreria.Valor("SELECT SUM(IMPORTE_DEBE - IMPORTE_HABER) FROM DIARIO_TESORERIA_IMPUTACIONES")))

      ds.ASIENTOS_TESORERIA_IMPUTACIONES(0).IMPORTE_DEBE = 300D
      ds.ASIENTOS_TESORERIA_TARJETAS_CREDITO.Rows.Clear()
      BaseDatos.EnTransaccion(Sub(trs) oTRANSACCIONES_TESORERIA.UPDATE(trs, registro, #2024-03-06#, "RECIBO", "1.1", "X", 1, 15, Integer.MinValue, 7, 1, "20111111112", "PROVEEDOR DOS", "COBRO VARIOS", 1100D, 0D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, ds))
      Assert.Equal(1100D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, asiento))
      Assert.Equal("PROVEEDOR DOS", oASIENTOS_TESORERIA.SELECT_NOMBRE(0, asiento))
      ' The credit card table is empty after the update, so the stored detail rows are replaced by
      ' what the dataset holds rather than merged with it.
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_TARJETAS_CREDITO")))
      ' The card's imputation line of 150 is still in the dataset, so the journal sums to
      ' 300+100+150+250+120+130+30+20 = 1100.
      Assert.Equal(1100D, CDec(Tesoreria.Valor("SELECT SUM(IMPORTE_DEBE - IMPORTE_HABER) FROM DIARIO_TESORERIA_IMPUTACIONES")))

      ' Voided, the entry nets to zero in the journal, and a change to it keeps it so; restored, it posts what it holds.
      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_TESORERIA.UPDATE_ANULAR(trs, 0, asiento))
      ds.ASIENTOS_TESORERIA_IMPUTACIONES(0).IMPORTE_DEBE = 400D
      BaseDatos.EnTransaccion(Sub(trs) oTRANSACCIONES_TESORERIA.UPDATE(trs, registro, #2024-03-06#, "RECIBO", "1.1", "X", 1, 15, Integer.MinValue, 7, 1, "20111111112", "PROVEEDOR DOS", "COBRO VARIOS", 1200D, 0D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, ds))
      Assert.Equal(0D, CDec(Tesoreria.Valor("SELECT SUM(IMPORTE_DEBE - IMPORTE_HABER) FROM DIARIO_TESORERIA_IMPUTACIONES")))
      ' Restoring the entry posts what it now holds: 400+100+150+250+120+130+30+20 = 1200.
      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_TESORERIA.UPDATE_REVERTIR_ANULAR(trs, 0, asiento))
      Assert.Equal(1200D, CDec(Tesoreria.Valor("SELECT SUM(IMPORTE_DEBE - IMPORTE_HABER) FROM DIARIO_TESORERIA_IMPUTACIONES")))

      ' This call takes no transaction, unlike the other writes here. The checks that follow show
      ' the entry, its details and its journal lines gone.
      oTRANSACCIONES_TESORERIA.DELETE(registro)
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA")))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_IMPUTACIONES")))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS")))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS")))
      Assert.Equal(0D, CDec(Tesoreria.Valor("SELECT SUM(IMPORTE_DEBE - IMPORTE_HABER) FROM DIARIO_TESORERIA_IMPUTACIONES")))
   End Sub

   <Fact>
   Public Sub Un_asiento_en_cola_se_graba_con_sus_tarjetas_se_marca_grabado_y_se_quita()
      ' Only the queue tables are created here, and a queued entry writes to no journal.
      Tesoreria.Empresa("ELVEDOR_TEST_COLA_TESORERIA")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oCOLA_ASIENTOS_TESORERIA.CREATE(trs)
                                 oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.CREATE(trs)
                                 oCOLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO.CREATE(trs)
                                 oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.CREATE(trs)
                                 oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.CREATE(trs)
                                 oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.CREATE(trs)
                              End Sub)
      Dim registro As Integer
      ' The queue entry is keyed by movement type Ventas, local 0 and 25, the same three values
      ' SELECT_REGISTRO takes below. The last four arguments are Nothing, so only the values
      ' dataset is given.
      BaseDatos.EnTransaccion(Sub(trs) registro = oCOLA_ASIENTOS_TESORERIA.INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, 0, 25, 6, #2024-03-05#, "FACTURA", "B", 1, 25, 3, Integer.MinValue, 99, "0", "CONSUMIDOR FINAL", "VENTA CONTADO", 1000D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, 1, Integer.MinValue, Tesoreria.ValoresDeUnAsiento(), Nothing, Nothing, Nothing, Nothing))

      Assert.Equal(registro, oCOLA_ASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, 0, 25))
      Assert.Equal(8, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM COLA_ASIENTOS_TESORERIA_IMPUTACIONES")))
      ' 150 is the dataset's credit card amount, copied into the queue's own table.
      Assert.Equal(150D, CDec(Tesoreria.Valor("SELECT IMPORTE FROM COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO")))
      ' As in the transaction test, the cheque's empty name is filled from the header.
      Assert.Equal("CONSUMIDOR FINAL", Tesoreria.Valor("SELECT NOMBRE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS"))

      BaseDatos.EnTransaccion(Sub(trs) oCOLA_ASIENTOS_TESORERIA.UPDATE_TIPO_ESTADO_COLA(trs, 0, registro, mTiposGeneral.TiposEstadoColaENUM.Grabado))
      ' The state column reads back as true once the entry is marked Grabado.
      Assert.True(CBool(Tesoreria.Valor("SELECT TIPO_ESTADO_COLA FROM COLA_ASIENTOS_TESORERIA")))
      BaseDatos.EnTransaccion(Sub(trs) oCOLA_ASIENTOS_TESORERIA.DELETE(trs, 0, registro))
      ' SELECT_REGISTRO gives 0 when no queued entry matches. The delete also takes the entry's
      ' card rows.
      Assert.Equal(0, oCOLA_ASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, 0, 25))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO")))
   End Sub

   <Fact>
   Public Sub El_cierre_de_caja_numera_el_cierre_y_lo_pone_en_los_asientos_de_la_caja()
      Tesoreria.Empresa("ELVEDOR_TEST_CIERRE_CAJA")
      BaseDatos.EnTransaccion(Sub(trs)
                                 Tesoreria.CrearTablasAsientos(trs)
                                 oTRANSACCIONES_TESORERIA.CREATE(trs)
                                 oTABLA_CAJAS.CREATE(trs)
                                 oCIERRES_CAJA.CREATE(trs)
                                 ' Box 2 is created before the transaction that names it.
                                 oTABLA_CAJAS.INSERT(trs, 2, "CAJA 2", 0)
                              End Sub)
      Dim registro As Integer
      ' The argument before the dataset is the box number, 2, which the entry keeps.
      BaseDatos.EnTransaccion(Sub(trs) registro = oTRANSACCIONES_TESORERIA.INSERT(trs, #2024-03-05#, "INGRESO", "1.1", "X", 1, 1, Integer.MinValue, Integer.MinValue, 99, "0", "VARIOS", "INGRESO", 1000D, 0D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, 2, Tesoreria.ValoresDeUnAsiento()))
      Dim asiento = oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Transaccion, 0, registro)
      Assert.Equal(2S, oASIENTOS_TESORERIA.SELECT_NUMERO_CAJA(0, asiento))

      ' The counter is read before the closing is recorded. The number read goes both into the
      ' closing and onto the entry.
      Dim numero_cierre = oTABLA_CAJAS.SELECT_NUMERO_CIERRE(2)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The closing and the stamp on the entry are written in one
                                 ' transaction, so both are stored or neither.
                                 oCIERRES_CAJA.INSERT(trs, 0, 2, numero_cierre, #2024-03-05 20:00#)
                                 oASIENTOS_TESORERIA.UPDATE_NUMERO_CIERRE_CAJA(trs, 0, asiento, numero_cierre)
                              End Sub)
      Assert.Equal(2, oTABLA_CAJAS.SELECT_NUMERO_CIERRE(2))
      Assert.True(oCIERRES_CAJA.EXISTE(0, 2, numero_cierre))
      Assert.Equal(#2024-03-05 20:00#, oCIERRES_CAJA.SELECT_HORA_CIERRE(2, numero_cierre))
      ' The transaction's shift value is the closing number set on its entry.
      Assert.Equal(numero_cierre, oTRANSACCIONES_TESORERIA.SELECT_REGISTRO_TURNO(registro))
   End Sub

   <Fact>
   Public Sub Un_ajuste_interno_de_caja_se_graba_modifica_y_borra()
      Tesoreria.Empresa("ELVEDOR_TEST_AJUSTE_CAJA")
      BaseDatos.EnTransaccion(Sub(trs) oAJUSTES_CAJA_INTERNO.CREATE(trs))
      Dim registro As Integer
      ' In an empty table the first adjustment gets registro 1. The second of the two amounts
      ' after the account name is the credit, as the read of IMPORTE_HABER below shows.
      BaseDatos.EnTransaccion(Sub(trs) registro = oAJUSTES_CAJA_INTERNO.INSERT(trs, 0, #2024-03-05#, "FALTANTE", 11, "CAJA", 0D, 35D, 1D, 2, 1, "ARQUEO"))
      Assert.Equal(1, registro)
      Assert.Equal(#2024-03-05#, oAJUSTES_CAJA_INTERNO.SELECT_FECHA(0, registro))

      ' The update moves the date on by one day and the credit from 35 to 40, leaving everything
      ' else as inserted.
      BaseDatos.EnTransaccion(Sub(trs) oAJUSTES_CAJA_INTERNO.UPDATE(trs, 0, registro, #2024-03-06#, "FALTANTE", 11, "CAJA", 0D, 40D, 1D, 2, 1, "ARQUEO"))
      Assert.Equal(#2024-03-06#, oAJUSTES_CAJA_INTERNO.SELECT_FECHA(0, registro))
      Assert.Equal(40D, CDec(Tesoreria.Valor("SELECT IMPORTE_HABER FROM AJUSTES_CAJA_INTERNO")))

      BaseDatos.EnTransaccion(Sub(trs) oAJUSTES_CAJA_INTERNO.DELETE(trs, 0, registro))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM AJUSTES_CAJA_INTERNO")))
   End Sub

   <Fact>
   Public Sub Un_cheque_de_tercero_de_un_segundo_local_toma_el_numero_interno_siguiente_de_la_empresa()
      Tesoreria.Empresa("ELVEDOR_TEST_CHEQUES_LOCALES")
      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_TESORERIA_CHEQUES_TERCEROS.CREATE(trs))
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Entries 1 and 2 of local 0 get one cheque each, which takes the
                                 ' company's internal numbers up to 2.
                                 oASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, 0, 1, Tesoreria.ValoresDeUnAsiento().ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
                                 oASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, 0, 2, Tesoreria.ValoresDeUnAsiento().ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
                              End Sub)
      ' The table is kept in a variable because INSERT writes the internal number back into its
      ' row, which is read below.
      Dim cheques = Tesoreria.ValoresDeUnAsiento().ASIENTOS_TESORERIA_CHEQUES_TERCEROS
      ' Local 1 reuses entry registro 1, which local 0 already has.
      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, 1, 1, cheques))

      ' The cheque takes 3, the company's next internal number, not 1 as it would if local 1
      ' counted on its own.
      Assert.Equal(3, cheques(0).REGISTRO_INTERNO)
      ' There are three rows, so the same registro in another local did not overwrite local 0's
      ' cheque.
      Assert.Equal(3, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS")))
   End Sub

   <Fact>
   Public Sub El_numero_de_cierre_de_una_caja_sigue_despues_de_32767()
      Tesoreria.Empresa("ELVEDOR_TEST_CAJA_CIERRE_ALTO")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_CAJAS.CREATE(trs)
                                 oTABLA_CAJAS.INSERT(trs, 2, "CAJA 2", 0)
                                 ' Raw SQL forces the counter to 32767, the largest Short, so that
                                 ' the next step crosses it.
                                 Call New SqlCommand("UPDATE TABLA_CAJAS SET NUMERO_CIERRE = 32767", trs.Connection, trs).ExecuteNonQuery()
                                 oTABLA_CAJAS.UPDATE_CONTADOR_MAS_UNO(trs, 2)
                              End Sub)
      ' Moving the counter up by one must give 32768, which fits only if the counter is stored and
      ' read as a type wider than Short.
      Assert.Equal(32768, oTABLA_CAJAS.SELECT_NUMERO_CIERRE(2))
   End Sub

   ''' <summary>
   ''' An entry with own cheques 1001 and 1002, of which only 1001 gets cashed, then voided; 1002 to be
   ''' deposited in a bank whose name is longer than a code.
   ''' </summary>
   <Fact>
   Public Sub Un_cheque_propio_cobrado_o_anulado_cuenta_aunque_el_siguiente_del_asiento_no_lo_este()
      Transacciones("ELVEDOR_TEST_CHEQUES_PROPIOS")
      Dim ds = Tesoreria.ValoresDeUnAsiento()
      Dim cp = ds.ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NewASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
      cp.ItemArray = ds.ASIENTOS_TESORERIA_CHEQUES_PROPIOS(0).ItemArray
      ' Only the cheque number and the deposit bank name differ from the copied row.
      cp.NUMERO_CHEQUE = "1002" : cp.DEPOSITO_NOMBRE_BANCO = "BANCO DE LA NACION ARGENTINA"
      ds.ASIENTOS_TESORERIA_CHEQUES_PROPIOS.AddASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(cp)
      Dim registro = Grabar(16, "PAGO VARIOS", ds)
      Dim asiento = oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Transaccion, 0, registro)
      ' Neither cheque is in the cashed table yet.
      Assert.False(oASIENTOS_TESORERIA.SELECT_EXISTE_CHEQUES_PROPIOS_DEBITADOS(0, asiento))
      Assert.Equal("BANCO DE LA NACION ARGENTINA", Tesoreria.Valor("SELECT DEPOSITO_NOMBRE_BANCO FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE NUMERO_CHEQUE = '1002'"))
      For Each tabla In {"COBRADOS", "ANULADOS"}
         ' Raw rows for cheque 1001 alone go into both the cashed and the voided table, with
         ' REGISTRO 99 rather than a number read from the entry.
         BaseDatos.EnTransaccion(Sub(trs) Call New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_CHEQUES_PROPIOS_" & tabla & " (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO, NUMERO_CHEQUE, DEPOSITO_NOMBRE_BANCO) VALUES (" & mDB.REGISTRO_CUIT & ", 0, 99, 'MACRO', '1001', 'BANCO DE LA NACION ARGENTINA')", trs.Connection, trs).ExecuteNonQuery())
      Next
      ' Cheque 1001 alone is enough: the entry counts as having a cashed and a voided cheque even
      ' though 1002 is neither.
      Assert.True(oASIENTOS_TESORERIA.SELECT_EXISTE_CHEQUES_PROPIOS_DEBITADOS(0, asiento))
      Assert.True(oASIENTOS_TESORERIA.SELECT_EXISTE_CHEQUES_PROPIOS_ANULADOS(0, asiento))
   End Sub

End Class

''' <summary>
''' What the treasury and purchase tests share: a company with its settings, the entry tables and
''' an entry's values.
''' </summary>
Public Module Tesoreria

   ''' <summary>
   ''' A new database with the company's settings (GT_META_DATOS, GT_MODULOS_HABILITADOS with the
   ''' treasury module on) and one company that deletes for good.
   ''' </summary>
   Public Sub Empresa(nombre As String)
      BaseDatos.Nueva(nombre)
      ' Local and user are set before the tables exist, and mDB holds them for every later call.
      mDB.P_NUMERO_LOCAL = 0
      mDB.USUARIO = "PRUEBA"
      BaseDatos.EnTransaccion(Sub(trs)
                                 oGT_META_DATOS.CREATE(trs, 0)
                                 oGT_MODULOS_HABILITADOS.CREATE(trs)
                                 oTABLA_CUITS.CREATE(trs)
                                 ' The company's registro comes from the row just inserted and
                                 ' goes into mDB inside the transaction, so later writes use that
                                 ' company.
                                 mDB.REGISTRO_CUIT = Cuit(trs)
                              End Sub)
   End Sub

   Public Function Cuit(trs As SqlTransaction) As Integer
      ' Returns the registro that oTABLA_CUITS.INSERT gives the new company.
      Return oTABLA_CUITS.INSERT(trs, "EMPRESA", mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposRegimenIngresosBrutosENUM.Local, "30111111118", "", "", #2001-01-01#, "", "", "", "", "", "", "", "", "", "", "", "", 1, mTiposGeneral.TiposPersonaEnum.Juridica, "", "", "", "", "", "", "", "")
   End Function

   ''' <summary>
   ''' The tables of a treasury entry, its retentions and its journal posting.
   ''' </summary>
   Public Sub CrearTablasAsientos(trs As SqlTransaction)
      ' Every table is created in the caller's transaction, so the caller decides when they
      ' commit.
      oASIENTOS_TESORERIA.CREATE(trs)
      oASIENTOS_TESORERIA_IMPUTACIONES.CREATE(trs)
      oASIENTOS_TESORERIA_TARJETAS_DEBITO.CREATE(trs)
      oASIENTOS_TESORERIA_TARJETAS_CREDITO.CREATE(trs)
      oASIENTOS_TESORERIA_CHEQUES_TERCEROS.CREATE(trs)
      oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CREATE(trs)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS.CREATE(trs)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.CREATE(trs)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.CREATE(trs)
      oASIENTOS_TESORERIA_VALES_COMPRA.CREATE(trs)
      oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CREATE(trs)
      oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_IVA.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_IIBB.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA.CREATE(trs)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS.CREATE(trs)
      oDIARIO_TESORERIA.CREATE(trs)
      oDIARIO_TESORERIA_IMPUTACIONES.CREATE(trs)
   End Sub

   ''' <summary>
   ''' An entry of 1000: cash, a debit and a credit card, a third-party and an own cheque, a
   ''' transfer (also kept as a deposit), and the IIBB retentions suffered and made, one imputation
   ''' line each.
   ''' </summary>
   Public Function ValoresDeUnAsiento() As DataSetASIENTOS_TESORERIA
      Dim ds As New DataSetASIENTOS_TESORERIA
      ' The eight amounts sum to 1000. Line i+1 gets payment type and account i+1, and every line
      ' is on the debit side.
      Dim importes = {200D, 100D, 150D, 250D, 120D, 130D, 30D, 20D}
      For i = 0 To importes.Length - 1
         Dim r = ds.ASIENTOS_TESORERIA_IMPUTACIONES.NewASIENTOS_TESORERIA_IMPUTACIONESRow
         r.RENGLON = CShort(i + 1) : r.TIPO_MEDIO_PAGO = CByte(i + 1) : r.CODIGO_CUENTA = CShort(i + 1)
         r.DESCRIPCION_CUENTA = "CUENTA " & (i + 1) : r.DESCRIPCION_MEDIO_PAGO = "" : r.DETALLE = ""
         r.ESTADO_CONCILIACION = mTiposGeneral.TiposEstadoConciliacionEnum.FaltaConciliar
         r.IMPORTE_DEBE = importes(i) : r.IMPORTE_HABER = 0D : r.TIPO_MONEDA = mTiposGeneral.TiposMonedaENUM.PESOS : r.TIPO_CAMBIO = 1D
         ds.ASIENTOS_TESORERIA_IMPUTACIONES.AddASIENTOS_TESORERIA_IMPUTACIONESRow(r)
      Next
      Dim td = ds.ASIENTOS_TESORERIA_TARJETAS_DEBITO.NewASIENTOS_TESORERIA_TARJETAS_DEBITORow
      td.NOMBRE = "DEBITO" : td.NUMERO_CUPON = "11" : td.IMPORTE = 100D : td.RENGLON_IMPUTACION = 2
      ds.ASIENTOS_TESORERIA_TARJETAS_DEBITO.AddASIENTOS_TESORERIA_TARJETAS_DEBITORow(td)
      Dim tc = ds.ASIENTOS_TESORERIA_TARJETAS_CREDITO.NewASIENTOS_TESORERIA_TARJETAS_CREDITORow
      tc.NOMBRE = "CREDITO" : tc.NUMERO_CUPON = "22" : tc.IMPORTE = 150D : tc.RENGLON_IMPUTACION = 3
      ds.ASIENTOS_TESORERIA_TARJETAS_CREDITO.AddASIENTOS_TESORERIA_TARJETAS_CREDITORow(tc)
      Dim ct = ds.ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NewASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
      ' NOMBRE is left empty, and the stored name comes from the entry's header.
      ct.NOMBRE = "" : ct.BANCO = "NACION" : ct.CODIGO_BANCO = "011" : ct.CODIGO_SUCURSAL = "1" : ct.NUMERO_CUENTA = "9"
      ct.NUMERO_CHEQUE = "555" : ct.TIPO_CLAUSULA = mTiposGeneral.TiposClausulaChequeENUM.Noalaorden : ct.FECHA_EMISION = #2024-03-01# : ct.FECHA_COBRO = #2024-04-01#
      ct.IMPORTE = 250D : ct.HABILITADO_PARA_PAGO = True : ct.RENGLON_IMPUTACION = 4
      ds.ASIENTOS_TESORERIA_CHEQUES_TERCEROS.AddASIENTOS_TESORERIA_CHEQUES_TERCEROSRow(ct)
      Dim cp = ds.ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NewASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
      cp.BANCO = "MACRO" : cp.CODIGO_BANCO = "285" : cp.CODIGO_SUCURSAL = "2" : cp.NUMERO_CUENTA = "77" : cp.NUMERO_CHEQUE = "1001"
      ' The collection date is set to null rather than to a date.
      cp.TIPO_CLAUSULA = mTiposGeneral.TiposClausulaChequeENUM.Noalaorden : cp.FECHA_EMISION = #2024-03-05# : cp.SetFECHA_COBRONull() : cp.IMPORTE = 120D
      cp.TIPO_ENTREGA = mTiposGeneral.TiposEntregaChequeENUM.EntregaCheque : cp.DEPOSITO_CODIGO_BANCO = "" : cp.DEPOSITO_CODIGO_SUCURSAL = "" : cp.DEPOSITO_NOMBRE_BANCO = ""
      cp.DEPOSITO_NUMERO_CUENTA = "" : cp.RENGLON_IMPUTACION = 5
      ds.ASIENTOS_TESORERIA_CHEQUES_PROPIOS.AddASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(cp)
      Dim tr = ds.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NewASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
      tr.CODIGO_BANCO = "285" : tr.CODIGO_SUCURSAL = "2" : tr.NOMBRE_BANCO = "MACRO" : tr.NUMERO_CUENTA = "77"
      tr.IMPORTE = 130D : tr.RENGLON_IMPUTACION = 6
      ds.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.AddASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow(tr)
      Dim de = ds.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NewASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
      de.ItemArray = tr.ItemArray
      ds.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.AddASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow(de)
      Dim rs = ds.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NewASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
      rs.FECHA = #2024-03-05# : rs.CODIGO_JURISDICCION = 914 : rs.NUMERO_SUCURSAL = "1" : rs.NUMERO_CONSTANCIA = "A-1"
      rs.IMPORTE = 30D : rs.RENGLON_IMPUTACION = 7
      ds.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.AddASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow(rs)
      Dim rp = ds.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.NewASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
      ' 2 % of 1000 is the 20 retained.
      rp.CODIGO_JURISDICCION = 914 : rp.PORCENTAJE = 2 : rp.IMPORTE_NETO = 1000D : rp.IMPORTE_RETENIDO = 20D
      rp.NUMERO_CERTIFICADO = 0 : rp.DESCRIPCION = "IIBB MISIONES" : rp.CODIGO_REGIMEN = "1" : rp.RENGLON_IMPUTACION = 8
      ds.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.AddASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow(rp)
      Return ds
   End Function

   ''' <summary>
   ''' One value read on the program's connection.
   ''' </summary>
   Public Function Valor(sql As String) As Object
      ' Valor opens a connection of its own, outside any test transaction, so it reads only
      ' committed rows. ExecuteScalar gives the first column of the first row, or Nothing when
      ' there is no row.
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlCommand(sql, cnn)
            Return cmd.ExecuteScalar
         End Using
      End Using
   End Function

End Module
