Imports TelvoRo
Imports Xunit

''' <summary>
''' The database version, the constants table and the user-event log, on a database built by the
''' routine.
''' </summary>
Public Class TablasGeneralesTests

   <Fact>
   Public Sub La_version_de_la_base_de_datos_se_lee_y_se_escribe()
      BaseDatos.Completa("ELVEDOR_TEST_VERSION")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oVERSION.UPDATE_VERSION(trs, 1456, #5/1/2024#)
                                 oVERSION.INSERT_HISTORIAL_VERSION(trs, 1456, "1.4.56", #5/1/2024#, "")
                              End Sub)
      oVERSION.UPDATE_VERSION_LLAVE("ABC")
      Assert.Equal(1456, oVERSION.SELECT_VERSION())
      Assert.Equal(1456, oVERSION.SELECT_VERSION_DATA_BASE())
      Assert.Equal("ABC", oVERSION.SELECT_VERSION_LLAVE())
   End Sub

   <Fact>
   Public Sub La_tabla_de_constantes_tiene_sus_valores_iniciales_y_se_cambia_por_campo()
      BaseDatos.Completa("ELVEDOR_TEST_CONSTANTES")
      Assert.Equal(30767D, oTABLA_CONSTANTES.SELECT_IMPORTE_MAXIMO_EFECTIVO())
      BaseDatos.EnTransaccion(Sub(trs) oTABLA_CONSTANTES.UPDATE_VALOR(trs, "IMPORTE_MAXIMO_TIQUE", 5000D))
      Assert.Equal(5000D, oTABLA_CONSTANTES.SELECT_IMPORTE_MAXIMO_TIQUE())
   End Sub

   <Fact>
   Public Sub Los_eventos_de_usuario_se_numeran_por_empresa()
      BaseDatos.Completa("ELVEDOR_TEST_EVENTOS")
      Dim registros As New List(Of Integer)
      BaseDatos.EnTransaccion(Sub(trs)
                                 mDB.REGISTRO_CUIT = 1
                                 registros.Add(oEVENTOS_USUARIO.INSERT(trs, mTiposGeneral.TiposEventosUsuarioENUM.GuardarArchivoSemanaHASAR, Date.Now, "INGRESO"))
                                 registros.Add(oEVENTOS_USUARIO.INSERT(trs, mTiposGeneral.TiposEventosUsuarioENUM.GuardarArchivoSemanaHASAR, Date.Now, "SALIDA"))
                                 mDB.REGISTRO_CUIT = 2
                                 registros.Add(oEVENTOS_USUARIO.INSERT(trs, mTiposGeneral.TiposEventosUsuarioENUM.GuardarArchivoSemanaHASAR, Date.Now, "INGRESO"))
                              End Sub)
      Assert.Equal({1, 2, 1}, registros)
   End Sub

   ''' <summary>
   ''' Every credit note of the voucher types, the ticket credit note C among them, subtracts.
   ''' </summary>
   <Fact>
   Public Sub Las_notas_de_credito_restan()
      BaseDatos.Completa("ELVEDOR_TEST_TIPOS_COMPROBANTE")
      Assert.Equal(-1, oTIPOS_COMPROBANTE.SELECT_SIGNO(mTiposGeneral.eTipoComprobante.TIQUE_NOTA_DE_CREDITO_C))
      Assert.Equal(1, oTIPOS_COMPROBANTE.SELECT_SIGNO(mTiposGeneral.eTipoComprobante.FACTURA_A))
   End Sub

   ''' <summary>
   ''' The seeded AFIP codes: the ticket debit note M has its own (120, not the ticket invoice M's
   ''' 118), and VAT not taxed is 1, so code 3 leads back to 0 %.
   ''' </summary>
   <Fact>
   Public Sub Cada_codigo_de_AFIP_sembrado_lleva_a_un_solo_tipo()
      BaseDatos.Completa("ELVEDOR_TEST_CODIGOS_AFIP")
      Assert.Equal(120S, oTIPOS_COMPROBANTE.SELECT_TIPO_AFIP(mTiposGeneral.eTipoComprobante.TIQUE_NOTA_DE_DEBITO_M))
      Assert.Equal(1, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM TIPOS_COMPROBANTE WHERE TIPO_AFIP = 118")))
      Assert.Equal(1, CInt(oTIPOS_PORCENTAJE_IVA.SELECT_TIPO_AFIP(mTiposGeneral.TiposPorcentajeIvaENUM.No_gravado)))
      Assert.Equal(1, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM TIPOS_PORCENTAJE_IVA WHERE TIPO_AFIP = 3")))
   End Sub

End Class
