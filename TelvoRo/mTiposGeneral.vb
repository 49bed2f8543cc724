''' <summary>
''' Collects the string tags, enumerations, one lookup function and a few withholding record
''' structures that the program's forms and classes share. The string fields are tags compared
''' elsewhere as plain text, the enums fix the numbers stored for each kind (voucher types, IVA
''' conditions, payment means, stock movements and more), and TipoComprobanteMisiones turns a
''' TiposComprobanteENUM number into a short code through a Select Case. Several enums give the same
''' idea different numbers, so values must pass between them by name, not by numeric cast. Enums
''' without explicit values count from 0 in declaration order, so inserting a member renumbers every
''' member after it.
''' </summary>
Public Module mTiposGeneral

    ''' <summary>
    ''' These are Public fields, not Const, so any code can reassign them at run time and they
    ''' cannot initialise a Const; every comparison sees the current value.
    ''' </summary>
    Public CONST_TIPO_PAPEL_PAGINA As String = "PAGINA"
    Public CONST_TIPO_PAPEL_TICKET As String = "TICKET"
    Public CONST_FUNCIONES_IMPUESTOS As String = "IMPUESTOS"

    Public CONST_FUNCIONES_IMPRESION_FACTURA_CABECERA As String = "IMPRESION_FACTURA_CABECERA"
    ''' <summary>
    ''' The value ends in DETALLES while the field name ends in DETALLE, so code has to compare
    ''' against the value itself, not a string built from the name.
    ''' </summary>
    Public CONST_FUNCIONES_IMPRESION_FACTURA_DETALLE As String = "IMPRESION_FACTURA_DETALLES"
    Public CONST_FUNCIONES_IMPRESION_FACTURA_TOTALES As String = "IMPRESION_FACTURA_TOTALES"


    ''' <summary>
    ''' Only four values exist, 0 to 3, and every later name is an alias of one of them. Otros is 0,
    ''' so an unassigned variable reads as Otros.
    ''' </summary>
    Public Enum KeyPressedENUM As Integer
        Otros = 0
        Dec = 1
        Entero = 2
        Mayusculas = 3
        ' Names the forms pass: a decimal amount is Dec, a whole number Entero, upper case
        ' Mayusculas, anything else Otros.
        Importe = Dec
        [Decimal] = Dec
        Decimales = Dec
        DECIMAL_DOS_DIGITOS = Dec
        DECIMAL_POSITIVO = Dec
        DecimalPositivo = Dec
        DecimalTrueCadena = Dec
        Flotante = Dec
        NUMEROS_CON_DECIMALES = Dec
        Cantidad = Entero
        ENT = Entero
        Digitos = Entero
        KP_SOLO_ENTEROS = Entero
        NUMEROS = Entero
        NumericoEntero = Entero
        SoloNumerosEnteros = Entero
        ''' <summary>
        ''' TEXTO_SIN_LETRAS is Entero (2), not Otros like TEXTO.
        ''' </summary>
        TEXTO_SIN_LETRAS = Entero
        SoloMayusculas = Mayusculas
        KP_MAYUSCULAS = Mayusculas
        ALFA = Otros
        Alfabetico = Otros
        Alfanumerico = Otros
        CadenaConEspacio = Otros
        ''' <summary>
        ''' The three date names share 0 with free text, so the value alone does not tell a date
        ''' field from a text field.
        ''' </summary>
        Fecha = Otros
        Fechas = Otros
        FECHA_DDMMYYYY = Otros
        KP_MAYUSCULAS_Y_MINUSCULAS = Otros
        LETRAS = Otros
        mascara = Otros
        NumerosYLetras = Otros
        PRV = Otros
        SELECCION = Otros
        SoloNumerosLetras = Otros
        TEXTO = Otros
        Texto_Con_Simbolos = Otros
    End Enum

    ''' <summary>
    ''' "No value" for a number or a date typed in a form, beside Integer.MinValue and
    ''' mCONSTANTES.FECHA_MINIMA that the classes already use.
    ''' </summary>
    Public Const NUMERO_NULO As Integer = Integer.MinValue
    ''' <summary>
    ''' A Const can only be set from another compile-time constant, so FECHA_MINIMA has to be one.
    ''' FECHA_NULO always equals it, and a test against either name matches the same dates.
    ''' </summary>
    Public Const FECHA_NULO As Date = FECHA_MINIMA

    ''' <summary>
    ''' No member is 0, so a zeroed variable matches none of the keys.
    ''' </summary>
    Public Enum TeclasFuncionPuntoVentaENUM As Byte
        PuertoNormal = 1
        Virtual = 2
        CambiarCantidad = 3
        CambiarPrecio = 4
        CerrarVenta = 5
        EnfocarEscaner = 6
        ListaPrecios = 7
        Factura = 8
    End Enum

    Public Enum TipoProductoEnum As Byte
        SM = 1
        GPI = 2
        GT = 3
        CG = 4
    End Enum

    ''' <summary>
    ''' No explicit values: Nulo 0, PorMenorYotras 1, PorMayor 2.
    ''' </summary>
    Public Enum TiposActividadENUM As Byte
        Nulo
        PorMenorYotras
        PorMayor
    End Enum


    Public Enum TiposActividadIIBBEnum As Byte
        Gravada = 1
        Exenta = 2
    End Enum

    ''' <summary>
    ''' This enum and TiposActualizacionPrecioCompraENUM have the same names and numbers but are
    ''' separate types, so passing one where the other is expected needs an explicit conversion.
    ''' </summary>
    Public Enum TiposActualizacionPrecioVentaENUM As Byte
        Interactivo = 1
        Desatendido = 2
    End Enum

    Public Enum TiposActualizacionPrecioCompraENUM As Byte
        Interactivo = 1
        Desatendido = 2
    End Enum


    ''' <summary>
    ''' Counted by position: Nulo 0, Actualizar 1, NoActualizar 2, so a zeroed value reads as Nulo.
    ''' </summary>
    Public Enum TiposActualizacionStockENUM As Byte
        Nulo
        Actualizar
        NoActualizar
    End Enum


    ''' <summary>
    ''' Integer-backed, unlike most of its neighbours, which are Byte.
    ''' </summary>
    Public Enum TiposAjusteDiferenciaImpresoraFiscalENUM As Integer
        Tique = 1
        Registro = 2
    End Enum

    Public Enum TiposAltaCierreZ As Byte 'esto no se guarda en bds solo apoya un proceso
        Automatico = 1
        Manual = 2
    End Enum

    Public Enum TiposAsientosENUM As Byte
        Ventas = 1
        ValesCompraEmitidos = 2
        IngresoFacturaVentaContado = 3
        Recibos = 4
        Compras = 5
        Pagos = 6
        TransaccionesTesoreria = 7
        Impuestos = 8
    End Enum

    ''' <summary>
    ''' No member is 0; only 1 and 2 are named.
    ''' </summary>
    Public Enum TiposBorradoENUM As Integer
        Hard = 1
        Soft = 2
    End Enum

    Public Enum TiposEstadoAsientoCostoENUM As Byte
        Activo = 1
        Anulado = 2
    End Enum

    Public Enum TiposCalculoImpuestoVentasENUM As Byte
        FormulasUsuario = 1
        PercepcionIIBBMisionesRG442018 = 2
    End Enum


    Public Enum TiposCentroCostoENUM As Byte
        Nulo
        ''' <summary>
        ''' Nulo takes 0 implicitly, one below the explicit Operacion = 1.
        ''' </summary>
        Operacion = 1
        Produccion = 2
    End Enum


    ''' <summary>
    ''' Counted by position from Noestablecido 0 to Alportado 3, so a zeroed value reads as
    ''' Noestablecido.
    ''' </summary>
    Public Enum TiposClausulaChequeENUM As Byte
        Noestablecido
        Noalaorden
        Paraacreditarencuenta
        Alportado
    End Enum

    Public Enum TiposCobranzaFacturaCreditoENUM As Byte
        Nulo = 0
        TransmisionSistemaCirculacionAbiertaSCA = 1
        TransmisionAgenteDepositoColectivoADC = 2
    End Enum

    ''' <summary>
    ''' Nulo 0, Normal 1, Pesable 2 by position.
    ''' </summary>
    Public Enum TiposCodigoBarraENUM As Byte
        Nulo
        Normal
        Pesable
    End Enum

    ''' <summary>
    ''' Integer-backed, with no member at 0.
    ''' </summary>
    Public Enum TiposComandoEntradaTextBoxEnum As Integer
        CodigoBarra = 1
        CodigoInterno = 2
        CambiaCantidad = 3
        CambiaPrecio = 4
    End Enum

    Public Enum TiposComparacionCantidadFacturaENUM As Byte
        Excluido = 1
        Incluido = 2
    End Enum

    Public Enum TiposComprobanteENUM As Short
        ''' <summary>
        ''' Nulo sits at Short.MinValue so that 0 stays with Otro. An unassigned variable of this
        ''' type therefore holds Otro, not Nulo.
        ''' </summary>
        Nulo = Short.MinValue
        Otro = 0
        FacturaC = 1
        NotaDebitoC = 2
        NotaCreditoC = 3
        ReciboC = 4
        FacturaA = 5
        FacturaB = 6
        NotaDebitoA = 7
        NotaDebitoB = 8
        NotaCreditoA = 9
        NotaCreditoB = 10
        ReciboA = 11
        ReciboB = 12
        FacturaM = 13
        NotaDebitoM = 14
        NotaCreditoM = 15
        ReciboFacturaM = 16
        FacturaE = 17
        NotaDebitoE = 18
        NotaCreditoE = 19
        NotaVentaContadoC = 20
        NotaVentaContadoA = 21
        NotaVentaContadoB = 22
        NotaVentaContadoM = 23
        TicketFacturaA = 24
        TicketNotaDebitoA = 25
        TicketNotaCreditoA = 26
        TicketFacturaB = 27
        TicketNotaDebitoB = 28
        TicketNotaCreditoB = 29
        TicketFacturaC = 30
        TicketNotaDebitoC = 31
        TicketNotaCreditoC = 32
        ''' <summary>
        ''' Tique jumps to 38, so 33 to 37 have no member.
        ''' </summary>
        Tique = 38
        ''' <summary>
        ''' 66 and 67 have no member between LiquidacionCompraM and LiquidacionCompraA.
        ''' </summary>
        LiquidacionCompraM = 65
        LiquidacionCompraA = 68
        LiquidacionCompraB = 69

        ''' <summary>
        ''' The MiPyME credit block runs 108 to 116: invoice, debit note and credit note for letter
        ''' A, then for B, then for C.
        ''' </summary>
        FacturaCreditoElectronicaFAMiPyMEA = 108
        FacturaCreditoElectronicaNDMiPyMEA = 109
        FacturaCreditoElectronicaNCMiPyMEA = 110
        FacturaCreditoElectronicaFAMiPyMEB = 111
        FacturaCreditoElectronicaNDMiPyMEB = 112
        FacturaCreditoElectronicaNCMiPyMEB = 113
        FacturaCreditoElectronicaFAMiPyMEC = 114
        FacturaCreditoElectronicaNDMiPyMEC = 115
        FacturaCreditoElectronicaNCMiPyMEC = 116

        'otro tipo de facturas pero N.1001 (con encabezado de fantasia)
        TipoN1001 = 1001

        ''' <summary>
        ''' Short holds up to 32767, so 2001 fits without changing the backing type.
        ''' </summary>
        Tipo2001Impuestos = 2001

    End Enum
    ''' <summary>
    ''' Keys of the TIPOS_COMPROBANTE catalogue that oTIPOS_COMPROBANTE.INICIALIZA seeds. A voucher
    ''' type that TiposComprobanteENUM already names keeps that value, so the catalogue row is found
    ''' under the TIPO_COMPROBANTE the sales classes store; the others take the free numbers from 120.
    ''' </summary>
    Public Enum eTipoComprobante As Short
        FACTURA_C = TiposComprobanteENUM.FacturaC
        Nota_de_Débito_C = TiposComprobanteENUM.NotaDebitoC
        Nota_de_Crédito_C = TiposComprobanteENUM.NotaCreditoC
        Recibo_C = TiposComprobanteENUM.ReciboC
        FACTURA_A = TiposComprobanteENUM.FacturaA
        FACTURA_B = TiposComprobanteENUM.FacturaB
        Nota_de_Débito_A = TiposComprobanteENUM.NotaDebitoA
        Nota_de_Débito_B = TiposComprobanteENUM.NotaDebitoB
        Nota_de_Crédito_A = TiposComprobanteENUM.NotaCreditoA
        Nota_de_Crédito_B = TiposComprobanteENUM.NotaCreditoB
        Recibo_A = TiposComprobanteENUM.ReciboA
        Recibo_B = TiposComprobanteENUM.ReciboB
        Factura_M = TiposComprobanteENUM.FacturaM
        Nota_de_Débito_M = TiposComprobanteENUM.NotaDebitoM
        Nota_de_Crédito_M = TiposComprobanteENUM.NotaCreditoM
        Recibo_M = TiposComprobanteENUM.ReciboFacturaM
        FACTURA_E = TiposComprobanteENUM.FacturaE
        Nota_de_Debito_E = TiposComprobanteENUM.NotaDebitoE
        Nota_de_Credito_E = TiposComprobanteENUM.NotaCreditoE
        Nota_de_Venta_al_contado_C = TiposComprobanteENUM.NotaVentaContadoC
        Nota_de_Venta_al_contado_A = TiposComprobanteENUM.NotaVentaContadoA
        Nota_de_Venta_al_contado_B = TiposComprobanteENUM.NotaVentaContadoB
        Nota_de_Venta_al_contado_M = TiposComprobanteENUM.NotaVentaContadoM
        TICKET_FACTURA_A = TiposComprobanteENUM.TicketFacturaA
        TICKET_DEBITO_A = TiposComprobanteENUM.TicketNotaDebitoA
        TICKET_CREDITO_A = TiposComprobanteENUM.TicketNotaCreditoA
        TICKET_FACTURA_B = TiposComprobanteENUM.TicketFacturaB
        TICKET_DEBITO_B = TiposComprobanteENUM.TicketNotaDebitoB
        TICKET_CREDITO_B = TiposComprobanteENUM.TicketNotaCreditoB
        TIQUE_FACTURA_C = TiposComprobanteENUM.TicketFacturaC
        ''' <summary>
        ''' First of the numbers from 120 that TiposComprobanteENUM leaves unnamed; they run to 175,
        ''' interleaved with members that reuse TiposComprobanteENUM values.
        ''' </summary>
        TICKET_FACTURA_M = 120
        TICKET_CREDITO_M = 121
        TICKET_DEBITO_M = 122
        LIQUIDACION_DE_SERVICIOS_PUBLICOS_CLASE_A = 123
        LIQUIDACION_DE_SERVICIOS_PUBLICOS_CLASE_B = 124
        ''' <summary>
        ''' TIQUE reuses 38 from TiposComprobanteENUM.Tique.
        ''' </summary>
        TIQUE = TiposComprobanteENUM.Tique
        CPTES_A_DE_COMPRA_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO = 125
        CPTES_A_DE_COSIGNACION_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO = 126
        LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A = 127
        OTROS_COMPROBANTES_A_QUE_CUMPLEN_CON_LA_R_G_1415 = 128
        NOTA_DEBITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A = 129
        NOTA_DE_CREDITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A = 130
        CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_A = 131
        LIQUIDACIONES_A = 132
        CPTES_B_DE_COMPRA_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO = 133
        CPTES_B_DE_CONSIGNACION_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO = 134
        LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B = 135
        COMPROBANTES_B_DEL_ANEXO_I_APARTADO_A_INC_F_RG_1415 = 136
        OTROS_COMPROBANTES_B_QUE_CUMPLAN_CON_LA_R_G_1415 = 137
        NOTA_DE_CREDITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B = 138
        NOTA_DEBITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B = 139
        CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_B = 140
        LIQUIDACIONES_B = 141
        COMPROBANTES_C_DEL_Anexo_I_Apartado_A_INC_F_R_G_1415 = 142
        OTROS_COMPROBANTES_C_QUE_CUMPLAN_CON_LA_R_G_1415 = 143
        ''' <summary>
        ''' These two reuse 32 and 31 from TiposComprobanteENUM, while TIQUE_NOTA_DE_CREDITO further
        ''' down takes 161, so the generic and the C credit tickets are different keys.
        ''' </summary>
        TIQUE_NOTA_DE_CREDITO_C = TiposComprobanteENUM.TicketNotaCreditoC
        TIQUE_NOTA_DE_DEBITO_C = TiposComprobanteENUM.TicketNotaDebitoC
        OTROS_COMPROBANTES_M_QUE_CUMPLAN_CON_LA_R_G_N_1415 = 144
        CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_M = 145
        LIQUIDACIONES_M = 146
        TIQUE_NOTA_DE_DEBITO_M = 147
        COMPROBANTES_DE_COMPRA_DE_BIENES_USADOS = 148
        COMPROBANTES_PARA_RECICLAR_MATERIALES = 149
        LIQUIDACION_PRIMARIA_DE_GRANOS = 150
        COMPROBANTES_A_DEL_APARTADO_A_INCISO_F_R_G_N_1415 = 151
        NOTAS_DE_DEBITO_O_DOCUMENTO_EQUIVALENTE_QUE_CUMPLAN_CON_LA_R_G_N_1415 = 152
        NOTAS_DE_CREDITO_O_DOCUMENTO_EQUIVALENTE_QUE_CUMPLAN_CON_LA_R_G_N_1415 = 153
        COMPROBANTES_DE_COMPRA_DE_BIENES_NO_REGISTRABLES_A_CONSUMIDORES_FINALES = 154
        RECIBO_FACTURA_A_REGIMEN_DE_FACTURA_DE_CREDITO = 155
        COMPROBANTES_M_DEL_ANEXO_I_APARTADO_A_INC_F_R_G_N_1415 = 156
        DESPACHO_DE_IMPORTACION = 157
        RECIBOS_FACTURA_RECIBOS_FACTURA_DE_CREDITOS = 158
        NOTA_DE_CREDITO_OTROS_COMP_QUE_NO_CUMPLEN_CON_LA_R_G_1415_Y_SUS_MODIF = 159
        OTROS_COMP_QUE_NO_CUMPLEN_CON_LA_R_G_1415_Y_SUS_MODIF = 160
        TIQUE_NOTA_DE_CREDITO = 161
        LIQUIDACION_SECUNDARIA_DE_GRANOS = 162
        CERTIFICACION_ELECTRONICA = 163
        CUENTA_DE_VENTA_Y_LIQUIDO_PRODUCTO_A_SERCTOR_PECUARIO = 164
        CUENTA_DE_VENTA_Y_LIQUIDO_PRODUCTO_B_SERCTOR_PECUARIO = 165
        LIQUIDACION_DE_COMPRA_A_SECTOR_PECUARIO = 166
        LIQUIDACION_DE_COMPRA_B_SECTOR_PECUARIO = 167
        LIQUIDACION_DE_COMPRA_DIRECTA_A_SERCTOR_PECUARIO = 168
        LIQUIDACION_DE_COMPRA_DIRECTA_B_SERCTOR_PECUARIO = 169
        LIQUIDACION_DE_COMPRA_DIRECTA_C_SERCTOR_PECUARIO = 170
        LIQUIDACION_DE_VENTA_DIRECTA_A_SERCTOR_PECUARIO = 171
        LIQUIDACION_DE_VENTA_DIRECTA_B_SERCTOR_PECUARIO = 172
        ''' <summary>
        ''' The MiPyME members reuse 108 to 116, which lie below the 120 to 175 run, so the two sets
        ''' never collide. Otro, Nulo, the purchase liquidations 65, 68 and 69, TipoN1001 and
        ''' Tipo2001 have no counterpart in this enum.
        ''' </summary>
        FCE_FA_MiPyME_A = TiposComprobanteENUM.FacturaCreditoElectronicaFAMiPyMEA
        FCE_ND_MiPyME_A = TiposComprobanteENUM.FacturaCreditoElectronicaNDMiPyMEA
        FCE_NC_MiPyME_A = TiposComprobanteENUM.FacturaCreditoElectronicaNCMiPyMEA
        FCE_FA_MiPyME_B = TiposComprobanteENUM.FacturaCreditoElectronicaFAMiPyMEB
        FCE_ND_MiPyME_B = TiposComprobanteENUM.FacturaCreditoElectronicaNDMiPyMEB
        FCE_NC_MiPyME_B = TiposComprobanteENUM.FacturaCreditoElectronicaNCMiPyMEB
        FCE_FA_MiPyME_C = TiposComprobanteENUM.FacturaCreditoElectronicaFAMiPyMEC
        FCE_ND_MiPyME_C = TiposComprobanteENUM.FacturaCreditoElectronicaNDMiPyMEC
        FCE_NC_MiPyME_C = TiposComprobanteENUM.FacturaCreditoElectronicaNCMiPyMEC
        ''' <summary>
        ''' REMITO, the three members after it and the ones from 120 are numbers of this catalogue
        ''' only; TiposComprobanteENUM has no member with these values.
        ''' </summary>
        REMITO = 173
        BOLETAS_DE_IMPUESTOS_Y_OTROS_SIMILARES_EXCLUIDOS_DE_SUBDIARIOS_IVA = 174
        SUELDOS = 175
    End Enum

    ''' <summary>
    ''' Byte-backed, with no member at 0.
    ''' </summary>
    Public Enum TiposComprobanteRecepcionEnum As Byte
        Factura = 1
        Remito = 2
    End Enum


    ''' <summary>
    ''' Short-backed; Otro is 99, and 8 to 98 have no member.
    ''' </summary>
    Public Enum TiposComprobanteTransaccionTesoreriaEnum As Short
        DepositoBancario = 1
        ExtraccionBancaria = 2
        PlazoFijo = 3
        ReciboSueldos = 4
        IngresosVarios = 5
        EgresosVarios = 6
        ResumenDiarioPV = 7
        Otro = 99
    End Enum

    ''' <summary>
    ''' Kind of a purchase voucher in COMPRAS_FACTURAS.TIPO_COMPROBANTE, whose letter is kept apart in
    ''' LETRA; numbered like the first series of TiposComprobanteENUM (factura 1, nota de débito 2,
    ''' nota de crédito 3). Only the credit note is asked for.
    ''' </summary>
    Public Enum TiposComprobantesCompraENUM As Short
        NotaCredito = 3
    End Enum

    ''' <summary>
    ''' NoCodificado is 99, and 3 to 98 have no member.
    ''' </summary>
    Public Enum TiposConceptoCompraENUM As Byte
        ItemVenta = 1
        ConceptoGasto = 2
        NoCodificado = 99
    End Enum

    ''' <summary>
    ''' The same names carry other numbers than in TiposConceptoCompraENUM: ConceptoGasto is 1 here
    ''' but 2 there, and ItemVenta is 3 here but 1 there.
    ''' </summary>
    Public Enum TiposConceptoCostoENUM As Byte
        ConceptoGasto = 1
        MateriaPrima = 2
        ItemVenta = 3
        Otros = 99
    End Enum

    ''' <summary>
    ''' Numbered by position: Nulo 0, Producto 1, Servicios 2, ProductoServicios 3, Otros 4.
    ''' </summary>
    Public Enum TiposConceptoFacturaVentaENUM As Byte
        Nulo
        Producto
        Servicios
        ProductoServicios
        Otros
    End Enum
    ''' <summary>
    ''' Members are numbered by position from Nulo = 0, so from 4 on the numbers differ from
    ''' TiposCondicionIvaEmpresasENUM. 4 is NoResponsable here but NoAlcanzado there, and 5 is
    ''' ConsumidorFinal here but ExentoExportacion there, so a numeric cast between the two changes
    ''' the condition.
    ''' </summary>
    Public Enum TiposCondicionIVAClientesENUM As Byte
        Nulo
        ResponsableInscripto
        Monotributo
        Exento
        NoResponsable
        ConsumidorFinal
        ExentoExportacion
        ClienteDelExterior
        PequeñoContribuyenteEventual
        PequeñoContribuyenteEventualSocial
        MonotributoSocial
        IvaLiberadoLey19640
        SujetoNoCategorizado
        ResponsableNoInscripto
    End Enum

    ''' <summary>
    ''' Explicit values, unlike the client enum, and there is no member at 0.
    ''' </summary>
    Public Enum TiposCondicionIvaEmpresasENUM As Byte
        ResponsableInscripto = 1
        Monotributo = 2
        Exento = 3
        NoAlcanzado = 4
        ExentoExportacion = 5
        PequenioContribuyebnteEventual = 6
        PequenioEventualSocial = 7
        MonotributoSocial = 8
        IvaLiberadoLey19640 = 9
        ResposableNoInscripto = 10
        NoResposable = 11
        ''' <summary>
        ''' ConsumidorFinal is 12 here and 5 in TiposCondicionIVAClientesENUM.
        ''' </summary>
        ConsumidorFinal = 12
        Otros = 99
    End Enum

    ''' <summary>
    ''' Otros is 3 here, not 99 as in most of the other enums in this module.
    ''' </summary>
    Public Enum TiposCondicionIIBBClientesEnum As Byte
        Inscripto = 1
        Exento = 2
        Otros = 3
    End Enum

    ''' <summary>
    ''' Nulo 0, Contado 1, CuentaCorriente 2 by position.
    ''' </summary>
    Public Enum TiposCondicionVentaENUM As Byte
        Nulo
        Contado
        CuentaCorriente
    End Enum

    Public Enum TiposConstanciaGastosENUM As Byte
        FacturaProveedor = 1
        Otros = 99
    End Enum

    ''' <summary>
    ''' Preguntar takes 0, so an unassigned variable reads as Preguntar.
    ''' </summary>
    Public Enum TiposControlEntregaFacturaCompraENUM As Byte
        Preguntar
        Factura
        RecepcionCompra
        Otro
    End Enum

    ''' <summary>
    ''' Same layout as the purchase enum: Preguntar 0, Factura 1, then Remito 2 where that enum has
    ''' RecepcionCompra, and Otro 3.
    ''' </summary>
    Public Enum TiposControlEntregaFacturaVentaENUM As Byte
        Preguntar
        Factura
        Remito
        Otro
    End Enum

    ''' <summary>
    ''' Preguntar 0, Controlado 1, NoControlado 2.
    ''' </summary>
    Public Enum TiposControlFacturacionRemitoENUM As Byte
        Preguntar
        Controlado
        NoControlado
    End Enum

    ''' <summary>
    ''' Only 0, 1 and 2 exist; CONTROLA_FACTURACION and SOLO_FACTURAR are 1, SIN_CONTROL and
    ''' SIN_CONTROLAR are 2.
    ''' </summary>
    Public Enum TiposControlFacturacionTiquesBasculaENUM As Byte
        Nulo
        FacturaProductor
        LiquidacionCompra
        CONTROLA_FACTURACION = FacturaProductor
        SOLO_FACTURAR = FacturaProductor
        SIN_CONTROL = LiquidacionCompra
        SIN_CONTROLAR = LiquidacionCompra
    End Enum

    Public Enum TiposConversionMonetariaENUM As Byte
        MonedaLocal = 1
        MonedaEmision = 2
    End Enum

    ''' <summary>
    ''' There is no Nulo member. CompraMonotributo is 0 and is what an unassigned value reads as.
    ''' </summary>
    Public Enum TiposCreditoFiscalENUM As Byte
        CompraMonotributo
        CompraBienesExeptoBienesUso
        Locaciones
        PrestacionServicios
        InversionBienesUso
        BienesUsadosCompradoConsumidoresFinales
        OtrosConcetos
    End Enum

    ''' <summary>
    ''' Nulo 0, Deshabilitado 1, Habilitado 2 by position.
    ''' </summary>
    Public Enum TiposCuentaCorrienteENUM As Byte
        Nulo
        Deshabilitado
        Habilitado
    End Enum

    ''' <summary>
    ''' Counted by position from Nulo 0 to RetencionesSufridas 6.
    ''' </summary>
    Public Enum TiposCuentaTesoreriaENUM As Byte
        Nulo
        Genérica
        ChequesTerceros
        ChequeraPropia
        BancoCuentaCorriente
        RetencionesPracticadas
        RetencionesSufridas

    End Enum


    Public Enum TiposDatoCodigoBarraPesablesENUM As Byte
        IndicaTotal = 1
        IndicaPeso = 2
    End Enum

    Public Enum TiposDestinatarioRemitosVentaENUM As Byte
        Cliente = 1
        Almacen = 2
        Consumo = 3
    End Enum

    Public Enum TiposDestinoProvisionInternaENUM As Byte
        Almacen = 1
        Consumo = 2
    End Enum

    ''' <summary>
    ''' 3 has no member, and Manual is 99.
    ''' </summary>
    Public Enum TiposDeterminacionImpuestoVentaENUM As Byte
        ImpuestoInterno = 1
        PercepcionesNoCategorizadosIVA = 2
        TablaImpuestosFormulaUsuario = 4
        ImputacionFactura = 5
        Manual = 99
    End Enum

    Public Enum TiposDocumentoENUM As Short
        ''' <summary>
        ''' NULO sits at Short.MinValue, so an unassigned variable of this type holds 0, which
        ''' matches no member.
        ''' </summary>
        NULO = Short.MinValue
        CUIT = 1
        CUIL = 2
        DNI = 3
        LE = 4
        LC = 5
        CI_EXTRANJERA = 6
        CI_POLICIA_FEDERAL = 7
        PASAPORTE = 8
        CERTIFICADO_DE_MIGRACION = 9
        CDI = 10
        EN_TRAMITE = 34
        ACTA_NACIMIENTO = 35
        SIN_IDENTIFICAR = 99
    End Enum

    ''' <summary>
    ''' Integer-backed, 1 to 4, with no member at 0.
    ''' </summary>
    Public Enum TiposDriverIFENUM As Integer
        HASAR = 1
        EPSON = 2
        HASAR_NT_DLL = 3
        HASAR_NT_OCX = 4
    End Enum

    Public Enum TiposEntregaChequeENUM As Integer
        EntregaCheque = 1
        DepositoCheque = 2
    End Enum

    ''' <summary>
    ''' Integer-backed, Pendiente 1 to excepcion 6, with no member at 0.
    ''' </summary>
    Public Enum TiposEstadoColaENUM As Integer
        Pendiente = 1
        Grabado = 2
        Recuperado = 3
        Rechazado = 4
        Descartado = 5
        excepcion = 6
    End Enum

    Public Enum TiposEstadoConciliacionEnum As Byte
        Conciliado = 1
        FaltaConciliar = 2
    End Enum

    ''' <summary>
    ''' Numbered by position, from Nulo 0 through InformadoAgenteDeposito 5. Inserting a member
    ''' shifts every member after it.
    ''' </summary>
    Public Enum TiposEstadoFacturasCreditoENUM As Integer
        Nulo
        Emitido 'EN CABECERA SOLO PODRA TENER ESTADO NULO O EMITIDO
        Recepcionado
        Aceptado
        Rechazado
        InformadoAgenteDeposito
    End Enum

    Public Enum TiposEstadoPuntoVentaENUM As Byte
        Reposo = 1
        ComprobanteAbierto = 2
    End Enum


    Public Enum TiposEstadoRepartoPedidosENUM As Byte
        Pendiente = 1
        Atendido = 2
    End Enum
    ''' <summary>
    ''' Numbered in tens: 10 and 11, then 20, 30 and 40, so the gaps hold no members.
    ''' </summary>
    Public Enum TiposEventosUsuarioENUM As Byte
        GuardarArchivoSemanaHASAR = 10
        MailArchivoSemanalHASAR = 11
        GuardarArchivoSemanalEPSON = 20
        MiEstudioContableMail = 30
        MiEstudioContableGuardarTodo = 40
    End Enum


    ''' <summary>
    ''' Members are numbered by position from Nulo = 0, so Factura1001 is 6, not the 1001 of
    ''' TiposComprobanteENUM.TipoN1001. Inserting a member renumbers every member after it.
    ''' </summary>
    Public Enum TiposFormaEmisionFacturaENUM As Byte
        Nulo
        Manual
        WebServiceWSFEV1
        ImpresoraFiscal_1G
        ImpresoraWindowsFormularioPreimpreso
        ImpresoraFiscal_2G
        Factura1001
    End Enum

    Public Enum TiposFormaEmisionProvisionInternaENUM As Byte
        Manual = 1
        Automatica = 2
    End Enum

    Public Enum TiposFormaEmisionProvisionRodadosENUM As Byte
        Manual = 1
        Automatica = 2
    End Enum


    Public Enum TiposFormaEmisionReciboXENUM As Byte
        Manual = 1
        ImpresoraWindowsHojaLisa = 2
    End Enum

    Public Enum TiposFormaEmisionRemitosENUM As Byte
        ''' <summary>
        ''' The members after Manual = 1 continue the count: ImpresoraFiscal is 2,
        ''' ImpresoraWindowsHojaPreimpresa is 3 and ImprimirWindowsHojaLisa is 4.
        ''' </summary>
        Manual = 1
        ImpresoraFiscal
        ImpresoraWindowsHojaPreimpresa
        ImprimirWindowsHojaLisa
    End Enum

    ''' <summary>
    ''' Nulo 0, ImpresoraFiscal 1, ImpresoraWindows 2 by position.
    ''' </summary>
    Public Enum TiposFormaEmisionTiqueVentaCuentaCorrienteENUM As Byte
        Nulo
        ImpresoraFiscal
        ImpresoraWindows
    End Enum

    Public Enum TiposFormatoImpresionEtiquetasENUM As Integer
        Columnas4 = 1
        Columnas3 = 2
        Columnas2 = 3
        Columnas4IVA0 = 4
    End Enum

    ''' <summary>
    ''' Nulo 0, HojaLisaA4 1, Tique 2 by position.
    ''' </summary>
    Public Enum TiposFormatoImpresionFEENUM As Byte
        Nulo
        HojaLisaA4
        Tique
    End Enum

    ''' <summary>
    ''' Both invoice and receipt formats start with A4NormalCrystal at 1, but they are separate
    ''' types with different members after it.
    ''' </summary>
    Public Enum TiposFormatoImpresionFacturasX As Byte
        A4NormalCrystal = 1
        A4EcoVerticalPrinterObject = 2
        A4SinMembreteCrystal = 3
        TiqueRolloConEncabezadoRolloAncho = 4
        TiqueRolloAnchoSinMebrete = 5
    End Enum

    Public Enum TiposFormatoImpresionRecibosX As Byte
        A4NormalCrystal = 1
        TiqueRollo80mm = 2
    End Enum

    ''' <summary>
    ''' Values 1 to 4, with no member at 0.
    ''' </summary>
    Public Enum TiposFormatoLibroIVAEnum As Byte
        Formato1_compacto = 1
        formato2_discrimina_por_monto_gravado = 2
        formato3_discrimina_por_monto_iva = 3
        Formato4_resume_ventas_diarias_consumidor_final = 4
    End Enum

    Public Enum TiposImpresionTiqueItemVentaENUM As Byte
        Normal = 1
        InvertirCantidadPrecio = 2
        CantidadSiempreUno = 3
    End Enum

    ''' <summary>
    ''' OTROS is 99. PERCEPCION_IVA is 1 here but Percepcion_IVA is 6 in TiposTributoAfipENUM, so
    ''' the two cannot be cast into each other.
    ''' </summary>
    Public Enum TiposImpuestosENUM As Byte
        PERCEPCION_IVA = 1
        PERCEPCION_IIBB = 2
        PERCEPCION_MUNICIPAL = 3
        IMPUESTOS_INTERNOS = 4
        TASA_FORESTAL = 5
        OTROS = 99
    End Enum

    ''' <summary>
    ''' Purchases and sales both put PercepcionesIVA at 5 and PercepcionesIIBB at 6, but most other
    ''' positions differ between the two enums.
    ''' </summary>
    Public Enum TiposImputacionContableComprasENUM As Byte
        Proveedores = 1
        Compras = 2
        Gastos = 3
        CreditoFiscalComputableIVA = 4
        PercepcionesIVA = 5
        PercepcionesIIBB = 6
        PercepcionesMunicipales = 7
        PercepcionesNacional = 8
        PagosCuentaIVA = 9
        ImpuestosInternos = 10
        OtrosTributos = 11
        IVANoComputable = 12
    End Enum

    Public Enum TiposImputacionContableImpuestosENUM As Byte
        Acreedor = 1
    End Enum

    Public Enum TiposImputacionContableOrdenesPagoENUM As Byte
        PagoProveedores = 1
        Adelantos = 2
        ImputacionAdelantos = 3
    End Enum

    Public Enum TiposImputacionContableRecibosENUM As Byte
        ImporteFacturas = 1
        ImporteAdelantos = 2
        ImputacionAdelantos = 3
        ImporteValesCompra = 4
    End Enum

    Public Enum TiposImputacionContableValesCompraENUM As Byte
        ValesCompraEmitidos = 1
    End Enum

    ''' <summary>
    ''' Fourteen values, 1 to 14, with no member at 0.
    ''' </summary>
    Public Enum TiposImputacionContableVentasENUM As Byte
        Clientes = 1
        Ventas = 2
        DescuentosOtorgados = 3
        DebitoFiscalIVA = 4
        PercepcionesIVA = 5
        PercepcionesIIBB = 6
        PercepcionesMunicipales = 7
        PercepcionesOtros = 8
        ImpuestosInternos = 9
        impuesto_itc = 10
        impuesto_th = 11
        tasa_forestal = 12
        PercepcionIVANoCategorizados = 13
        RedondeoContable = 14
    End Enum

    Public Enum TiposImputacionItemCompraENUM As Byte
        NoImputa = 1
        OrdenCompra = 2
        ComprobanteRecepcion = 3
    End Enum

    ''' <summary>
    ''' Central 1, PuntoVenta 2, Bascula 3; no member at 0.
    ''' </summary>
    Public Enum TiposInicioSistema As Byte
        Central = 1
        PuntoVenta = 2
        Bascula = 3
    End Enum

    Public Enum TiposInternoFacturaENUM As Byte
        Normal = 1
        Ficticio = 2
    End Enum

    Public Enum TiposItemRemitoVentaENUM As Byte
        ItemVenta = 1
        NoCodificado = 99
    End Enum

    Public Enum TiposItemsVentaENUM As Byte
        Producto = 1
        Servicio = 2
    End Enum

    Public Enum TiposLugarFacturaPreimpresaENUM As Byte
        Arriba = 1
        Izquierda = 2
    End Enum

    Public Enum TiposLugarTituloFacturaENUM As Byte
        Sobre = 1
        Izquierda = 2
        NoImprime = 3
    End Enum

    Public Enum TiposMedioPagoENUM As Byte
        ''' <summary>
        ''' CuentaCorriente gets 0, so a variable of this type that is never assigned reads as
        ''' CuentaCorriente.
        ''' </summary>
        CuentaCorriente
        Efectivo '1
        TarjetaDebito
        TarjetaCredito
        CobrosChequeTercero '4
        PagosChequePropio '5
        DebitosCreditosBancarios '6
        CobrosRetencionSufridaIVA '7
        CobrosRetencionSufridaIIBB '8
        CobrosRetencionSufridaGanancias '9
        CobrosRetencionSufirdaOtros '10
        CobrosRetencionSufridaMunicipal '11

        ''' <summary>
        ''' 12 to 19 have no member; the practiced withholdings start at 20.
        ''' </summary>
        PagosRetencionPracticadaIVA = 20
        PagosRetencionPracticadaIIBB = 21
        PagosRetencionPracticadaGanancias = 22
        PagosRetencionPracticadaMunicipalidad = 23
        PagosRetencionPracticadaOtros = 24
        TesoreriaChequesPropiosCobrados = 25
        TesoreriaChequesPropiosAnualdos = 26
        CobrosValesCompraPropio = 27 'Vendemos y nos pagan con ellos 19-06-2018
        PagosRetencionPracticadaSUSS = 28
        ''' <summary>
        ''' This member takes 29 because it follows PagosRetencionPracticadaSUSS = 28, and the next
        ''' two take 30 and 31. A member inserted between 28 and here shifts all three.
        ''' </summary>
        PagosChequeTercero ' 29
        PagosTransferenciasBancarias ' 30
        PagosDepositoEfectivo '31
        ''' <summary>
        ''' Set explicitly, so no member of this enum has the value 32.
        ''' </summary>
        PagosRetencionPracticadaINYM = 33

        ''' <summary>
        ''' OtrosValores is 99, and 34 to 98 have no member.
        ''' </summary>
        OtrosValores = 99
    End Enum

    Public Enum TiposModoPrecioPuntoVentaENUM As Byte
        Automatico = 1
        Manual = 2
    End Enum

    ''' <summary>
    ''' NULO 0, so an unassigned variable reads as NULO.
    ''' </summary>
    Public Enum TiposMonedaENUM As Byte
        NULO = 0
        PESOS = 1
        DOLARES_EEUU = 2
        REAL = 3
    End Enum

    Public Enum TiposMovimientosAsientosCostosConceptosENUM As Byte
        AsientoManual = 1
        FacturaGastos = 2
        RemitoDeConsumo = 3
        CostoMercaderiaVendida = 4
        ProvisionInterna = 5
        ProvisionRodados = 6
    End Enum

    Public Enum TiposMovimientosAsientosCostosDestinosENUM As Byte
        Manual = 1
        OrdenCompra = 2
        OrdenProvisionInterna = 3
        CostoMercaderiaVendida = 4
        Produccion = 5
    End Enum

    ''' <summary>
    ''' TiqueBasculaCompraAnulada is 9, the same as TiqueBasculaCompra, so a stored 9 does not tell
    ''' the two apart. Numbering then continues at 14 and 15.
    ''' </summary>
    Public Enum TiposMovimientosStockENUM As Byte
        FacturaVenta = 1
        FacturaCompra = 2
        RemitoVenta = 3
        RecepcionCompra = 4
        TransaccionStock = 5
        Tique = 6
        InformeProduccion = 7
        Libre = 8
        TiqueBasculaCompra = 9
        PesajeInterno = 10
        InformeDesperdicios = 11
        ProvisionInterna = 12
        ProvisionRodados = 13
        TiqueBasculaCompraAnulada = TiqueBasculaCompra
        TiqueOrigenMateriaPrima = 14
        TiqueDestinoMateriaPrima = 15
    End Enum

    Public Enum TiposMovimientosTesoreriaENUM As Byte
        Ventas = 1
        ReciboX = 2
        Compras = 3
        OrdenPago = 4
        Transaccion = 5
    End Enum

    ''' <summary>
    ''' OtrosNoRegulados is 99; 7 to 98 have no member.
    ''' </summary>
    Public Enum TiposOperadorINYM As Byte
        Productor = 1
        AcopiadorHojaVerde = 2
        Intermediario = 3
        PrestadorServicioCosechaFlete = 4
        Secador = 5
        MolineroFraccionador = 6
        OtrosNoRegulados = 99
    End Enum
    Public Enum TiposPersonaEnum As Byte
        Fisica = 1
        Juridica = 2
    End Enum


    ''' <summary>
    ''' These numbers differ from TiposPorcentajeIvaAFIPENUM for the same rates. P210 is 1 here
    ''' while P21 is 5 there, so a numeric cast between the two enums lands on the wrong rate.
    ''' MonotributistaOtro is 0, so an unassigned value reads as MonotributistaOtro rather than Nulo
    ''' (99).
    ''' </summary>
    Public Enum TiposPorcentajeIvaENUM As Byte
        MonotributistaOtro = 0
        P210 = 1
        P105 = 2
        P270 = 3
        P000 = 4
        Exento = 5
        No_gravado = 6
        P025 = 7
        P050 = 8
        Nulo = 99
    End Enum

    ''' <summary>
    ''' No member has the value 7.
    ''' </summary>
    Public Enum TiposPorcentajeIvaAFIPENUM As Byte
        Nulo = 0
        No_gravado = 1
        Exento = 2
        P00 = 3
        P105 = 4
        P21 = 5
        P27 = 6
        ''' <summary>
        ''' P05 is 8 and P025 is 9 here, while TiposPorcentajeIvaENUM puts P050 at 8 and P025 at 7,
        ''' so only one of these two rates keeps its number across the enums.
        ''' </summary>
        P05 = 8
        P025 = 9
    End Enum

    Public Enum TiposPrecioManualVentaENUM As Byte
        PrecioBase = 1
        PrecioFinal = 2
    End Enum

    Public Enum TiposProveedorProvisionRodadosENUM As Byte
        AlmacenInterno = 1
        ProveedorExterno = 2
    End Enum


    ''' <summary>
    ''' OTRO is 99; 6 to 98 have no member.
    ''' </summary>
    Public Enum TiposRegimenFacturacionENUM As Byte
        RECE = 1 'REGIMEN ESPECIAL DE COBRO DE EFECTIVO
        RCEL = 2 'REGIMEN CONTRIBUYENTES DE LOCACION DE BIENES INMUEBLES
        CONTROLADOR_FISCAL = 3
        AUTOIMPRESOR = 4
        FORMULARIO_PREIMPRESO = 5
        OTRO = 99
    End Enum

    Public Enum TiposRegimenIngresosBrutosENUM As Byte
        Local = 1
        ConvenioMultilateral = 2
    End Enum

    ''' <summary>
    ''' Preguntar 0, RemitoX 1, RemitoR 2 by position.
    ''' </summary>
    Public Enum TiposRemitoVentaENUM As Byte
        Preguntar
        RemitoX
        RemitoR
    End Enum

    Public Enum TiposRenglonOrdenCompraENUM As Byte
        Simple = 1
        Destindado = 2
    End Enum

    Public Enum TiposRetencionOrdenesPagoENUM As Byte
        IngresosBrutos = 1
        IVA = 2
        Ganancias = 3
    End Enum

    ''' <summary>
    ''' The SR160 enums are all Integer-backed.
    ''' </summary>
    Public Enum TiposSR160ClausulaChequeENUM As Integer
        Noalaordencruzadoespecial = 1
        Paraacreditar = 2
    End Enum

    Public Enum TiposSR160DepositoENUM As Integer
        ''' <summary>
        ''' Starts at 3, so 1 and 2 have no member. Cheque is 4 here but 2 in TiposSR160PagoENUM.
        ''' </summary>
        Efectivo = 3
        Cheque = 4
    End Enum

    Public Enum TiposSR160PagoENUM As Integer
        Deposito = 1
        Cheque = 2
        Retencion = 3
        Transferencia = 4
    End Enum

    Public Enum TiposSR160TipoChequeENUM As Integer
        Comun = 1
        Diferido = 2
    End Enum

    ''' <summary>
    ''' Six values, 1 to 6, with no member at 0.
    ''' </summary>
    Public Enum TiposSR160TipoRetencionENUM As Integer
        ImpuestoGananciasAFIP = 1
        ImpuestoIVARG18AFIP = 2
        RetencionSeguridadSocialRG1784AFIP = 3
        RetencionYerbaRG18AFIP = 4
        RetencionAcopiadoresProduccionPrimariaRG16 = 5
        RetencionOtros = 6
    End Enum

    Public Enum TiposTamanoRemitosHojaLisaENUM As Byte
        Normal = 1
        EcologicoMediaHoja = 2
    End Enum

    Public Enum TiposTecnologiaImpresoraFiscal As Byte
        Vieja = 1
        Nueva = 2
        ''' <summary>
        ''' Listed last but explicitly 0, so it is the value of an unassigned variable of this type.
        ''' </summary>
        Nulo = 0
    End Enum

    ''' <summary>
    ''' 10 to 12 have no member before PercepcionIVANoCategorizado at 13, and Otros is 99.
    ''' </summary>
    Public Enum TiposTributoAfipENUM As Byte
        ImpuestosNacionales = 1
        ImpuestosProvinciales = 2
        ImpuestosMunicipales = 3
        ImpuestosInternos = 4
        IngresosBrutos = 5
        Percepcion_IVA = 6
        Percepcion_IIBB = 7
        PercepcionPercepcion_MUNI = 8
        OtrasPercepciones = 9
        PercepcionIVANoCategorizado = 13
        Otros = 99
    End Enum

    ''' <summary>
    ''' OtrasUnidades, at 98, is the only member.
    ''' </summary>
    Public Enum TiposUnidadMedidaENUM As Short
        OtrasUnidades = 98
    End Enum

    ''' <summary>
    ''' Preguntar 0, ValidarDocumento 1, NoValidarDocumento 2 by position.
    ''' </summary>
    Public Enum TiposValidacionDOCUMENTOS_AFIP As Byte
        Preguntar
        ValidarDocumento
        NoValidarDocumento
    End Enum


    ''' <summary>
    ''' Ninguno is 0, so an unassigned variable reads as Ninguno.
    ''' </summary>
    Public Enum TiposWebServicesEnum As Byte
        Ninguno = 0
        Produccion = 1
        Homologacion = 2
    End Enum

    ''' <summary>
    ''' Maps a voucher type to its short code for Misiones, giving the printed and ticket forms of
    ''' each A, B or C invoice, credit note and debit note the same code. Any other Short yields
    ''' "OTRO". That covers receipts, M and E vouchers, MiPyME credit invoices, Tique (38), Nulo and
    ''' numbers with no enum member. For example, 27 (TicketFacturaB) gives "FA_B" and 16
    ''' (ReciboFacturaM) gives "OTRO".
    ''' </summary>
    Public Function TipoComprobanteMisiones(tipo_comprobante As Short) As String

        'LOS CODIGOS DE COMPROBANTES PARA MISIONES
        Select Case tipo_comprobante

            Case TiposComprobanteENUM.FacturaA, TiposComprobanteENUM.TicketFacturaA
                TipoComprobanteMisiones = "FA_A"
            Case TiposComprobanteENUM.FacturaB, TiposComprobanteENUM.TicketFacturaB
                TipoComprobanteMisiones = "FA_B"
            Case TiposComprobanteENUM.FacturaC, TiposComprobanteENUM.TicketFacturaC
                TipoComprobanteMisiones = "FA_C"

            ' For example, 32 (TicketNotaCreditoC) gives "NC_C", the same as 3 (NotaCreditoC).
            Case TiposComprobanteENUM.NotaCreditoA, TiposComprobanteENUM.TicketNotaCreditoA
                TipoComprobanteMisiones = "NC_A"
            Case TiposComprobanteENUM.NotaCreditoB, TiposComprobanteENUM.TicketNotaCreditoB
                TipoComprobanteMisiones = "NC_B"
            Case TiposComprobanteENUM.NotaCreditoC, TiposComprobanteENUM.TicketNotaCreditoC
                TipoComprobanteMisiones = "NC_C"

            Case TiposComprobanteENUM.NotaDebitoA, TiposComprobanteENUM.TicketNotaDebitoA
                TipoComprobanteMisiones = "ND_A"
            Case TiposComprobanteENUM.NotaDebitoB, TiposComprobanteENUM.TicketNotaDebitoB
                TipoComprobanteMisiones = "ND_B"
            Case TiposComprobanteENUM.NotaDebitoC, TiposComprobanteENUM.TicketNotaDebitoC
                TipoComprobanteMisiones = "ND_C"
            ' Every path, Case Else included, assigns the function name, so the result is never
            ' Nothing.
            Case Else
                TipoComprobanteMisiones = "OTRO"
        End Select


    End Function

    ''' <summary>
    ''' Being a Structure, assigning one to another variable copies every field, so changing the
    ''' copy leaves the original as it was. Unset Decimal fields are 0 and concepto_retencion is
    ''' Nothing.
    ''' </summary>
    Public Structure TRetencionPracticadaGanancias
        'renglones de la retencion practicada
        Public fecha As Date
        Public importe_no_imponible As Decimal
        Public importe_pagos_mes As Decimal
        Public importe_retencion_acumulada_mes As Decimal
        Public importe_neto_orden_pago As Decimal
        Public porcentaje As Decimal
        Public importe_retencion As Decimal
        Public importe_retenido As Decimal
        ''' <summary>
        ''' numero_certificado and codigo_regimen are Integer, so an unset structure holds 0 in
        ''' both.
        ''' </summary>
        Public numero_certificado As Integer
        Public codigo_regimen As Integer
        Public concepto_retencion As String
    End Structure

    ''' <summary>
    ''' periodo and cuit_retenido are kept as String, so the type does not check their format.
    ''' </summary>
    Public Structure TRetencionPracticadaINYM
        'renglones de la retencion practicada
        Public periodo As String
        Public tipo_oprador As String ' P=productor, HV=Hoja Verde
        Public cuit_retenido As String
        Public nombre_retendio As String
        ''' <summary>
        ''' kg_yerba, tarifa_x_kg and importe_retenido are independent fields; the structure has no
        ''' code that derives one from the others, so whoever fills it keeps them consistent.
        ''' </summary>
        Public kg_yerba As Decimal
        Public tarifa_x_kg As Decimal
        Public importe_retenido As Decimal
        Public certificado_exclusion As String
        Public monto_exclusion As Decimal

        Public numero_certificado As Integer
    End Structure
    ''' <summary>
    ''' Has one percentage field per rate suffix, each an independent Decimal that the structure
    ''' never totals into importe_retenido. It has no fecha field, unlike the Ganancias structure.
    ''' </summary>
    Public Structure TRetencionPracticadaIVA
        'renglones de la retencion practicada
        Public codigo_regimen As Integer
        Public descripcion_regimen As String
        Public importe_operacion As Decimal
        Public importe_iva As Decimal
        Public importe_neto As Decimal
        Public porcentaje_retenido_21 As Decimal
        Public porcentaje_retenido_105 As Decimal
        Public porcentaje_retenido_27 As Decimal
        Public porcentaje_retenido_05 As Decimal
        Public porcentaje_retenido_025 As Decimal
        Public importe_retenido As Decimal
        Public renglon_imputacion As Integer
    End Structure

    ''' <summary>
    ''' Like the other withholding structures, this one is copied on assignment, and unset amounts
    ''' are 0.
    ''' </summary>
    Public Structure TRetencionPracticadaSUSS
        'renglones de la retencion practicada
        Public codigo_regimen As Integer
        Public descripcion_regimen As String
        Public importe_operacion As Decimal
        Public importe_neto As Decimal
        Public importe_retenido As Decimal
        Public renglon_imputacion As Integer
    End Structure

    ''' <summary>
    ''' numero_certificado is a String here but an Integer in the practiced-withholding structures,
    ''' so moving a certificate number between them needs a conversion.
    ''' </summary>
    Public Structure TRetencionSufridaIVA
        'renglones de las retenciones sufridas
        Public fecha As Date
        ''' <summary>
        ''' Holds only four fields, and codigo_regimen is an Integer that reads 0 when unset.
        ''' </summary>
        Public codigo_regimen As Integer
        Public numero_certificado As String
        Public importe As Decimal
    End Structure

End Module
