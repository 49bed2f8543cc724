''' <summary>
''' Declares the Byte-backed enumerations that code elsewhere uses to classify harvesters,
''' raw-material prices, weighbridge tickets, purchase settlements and related choices; nothing here
''' runs, so the only rules are the numbers each member carries. Many members are aliases: a later
''' name assigned to an earlier member takes its number, so storing or comparing either name gives
''' the same value. Converting such a value back with ToString may return any of the names that
''' share it, so code should compare values, not names.
''' </summary>
Public Module Module2

#Region " DECLARACIONES "

    ''' <summary>
    ''' Only the values 1 and 2 exist. Cuadrilla equals Cuadrillero (1), and Propio,
    ''' TRABAJADOR_PROVEEDOR and TRANSPORTE all equal PersonalPropio (2). No member is 0, so an
    ''' unassigned variable holds a value outside every name.
    ''' </summary>
    Public Enum TiposCosechadorENUM As Byte
        Cuadrillero = 1
        PersonalPropio = 2
        Cuadrilla = Cuadrillero
        Propio = PersonalPropio
        TRABAJADOR_PROVEEDOR = PersonalPropio
        TRANSPORTE = PersonalPropio
    End Enum

    ''' <summary>
    ''' Ten distinct values, 1 to 10; every name after PRECIO_PORCENTAJE is an alias, for example
    ''' PRECIO_FIJO is 1 and SIN_PRECIO is 6. A zeroed variable matches no member.
    ''' </summary>
    Public Enum TiposPrecioMateriaPrimaENUM As Byte
        PrecioEnMateriaPrima = 1
        PrecioEnProductor = 2
        ProduccionPropia = 3
        FacturaProveedor = 4
        RINDE_SEGUN_VENTA_DE_PRODUCTOS_PROPIOS = 5
        NO_APLICA = 6
        INGRESADO_AL_SCR = 7
        PRECIO_A_FIJAR = 8
        PUESTO_EN_SECADERO = 9
        PRECIO_PORCENTAJE = 10
        PRECIO_DE_COMPRA = PrecioEnMateriaPrima
        PRECIO_FIJO = PrecioEnMateriaPrima
        PRECIO_PREDETERMINADO_MANUAL = PrecioEnMateriaPrima
        PRECIO_DE_COMPRA_POR_PROVEEDOR = PrecioEnProductor
        PRECIO_PREDETERMINADO_ULTIMO = PrecioEnProductor
        PRECIO_DE_COMPRA_POR_PROVEEDOR_GENERICO = ProduccionPropia
        NO_MANEJADO_POR_EL_SISTEMA = NO_APLICA
        SIN_PRECIO = NO_APLICA
    End Enum

    Public Enum TiposTiqueBasculaFinalENUM As Byte
        Nulo = 0
        Compra = 1
        Interno = 2
    End Enum

    ''' <summary>
    ''' Every name from DEVOLUCION_A_PROVEEDOR down is 3, so a stored 3 cannot tell those
    ''' destinations apart from Consumo.
    ''' </summary>
    Public Enum TiposDestinoTiqueBasculaENUM As Byte
        Cliente = 1
        Almacen = 2
        Consumo = 3
        DEVOLUCION_A_PROVEEDOR = Consumo
        MATERIA_PRIMA_INGRESADA_AL_CORRAL_DE_FAENA = Consumo
        OTROS = Consumo
        OTRO_DESTINO = Consumo
    End Enum

    Public Enum TiposFormaEmisionFacturaCompraENUM As Byte
        FacturaProveedor = 1
        LiquidacionCompra = 2
    End Enum

    Public Enum TiposBajaMateriaPrimaENUM As Byte
        Produccion = 1
        Desperdicio = 2
    End Enum

    ''' <summary>
    ''' No member has 0 or 3; NO_DEFINIDO, OTRAS_PROCEDENCIAS and PROCEDENCIA_SIN_INFORMACION all
    ''' read back as 99.
    ''' </summary>
    Public Enum TiposProcedenciaTiqueBasculaENUM As Byte
        Proveedor = 1
        Almacen = 2
        ''' <summary>
        ''' Otros is 99, not 3; stored values use 99.
        ''' </summary>
        Otros = 99
        NO_DEFINIDO = Otros
        OTRAS_PROCEDENCIAS = Otros
        PROCEDENCIA_SIN_INFORMACION = Otros
    End Enum

    ''' <summary>
    ''' Nulo is 0, so an unassigned variable reads as Nulo, and NORMAL is 1, the same value as
    ''' LiquidacionProducto.
    ''' </summary>
    Public Enum TiposLiquidacionMateriaPrimaENUM As Byte
        Nulo = 0
        LiquidacionProducto = 1
        FacturaProveedor = 2
        RINDE_SEGUN_VENTA = 3
        NORMAL = LiquidacionProducto
    End Enum

    ''' <summary>
    ''' The six names after CLIENTE_CUADRILLERO_NO_CARGADO fold onto 1, 2 and 3; only 4 has a single
    ''' name.
    ''' </summary>
    Public Enum TiposCostoCuadrilleroENUM As Byte
        PagaComprador = 1
        PagaVendedor = 2
        Otro = 3
        CLIENTE_CUADRILLERO_NO_CARGADO = 4
        CALCULADO = PagaComprador
        Costo = PagaComprador
        ITEM_CUADRILLERO = PagaComprador
        INCLUIDO_EN_LA_LIQUIDACION_DE_COMPRAS = PagaVendedor
        NO_MANEJADO_POR_EL_SISTEMA = Otro
        ITEM_NO_MANTIENE = Otro
    End Enum

    Public Enum TiposProductorMateriaPrimaENUM As Byte
        Proveedor = 1
        ProduccionPropia = 2
        ''' <summary>
        ''' Nulo is 99, not 0, so a zeroed value matches no named member.
        ''' </summary>
        Nulo = 99
        PROVEEDOR_MATERIA_PRIMA = Proveedor
        Productor_con_CUIT = Proveedor
        MATERIA_PRIMA_PEDIDO = Proveedor
        CHACRA = ProduccionPropia
        Productor_sin_CUIT = ProduccionPropia
        PRODUCTOR_GENERICO = ProduccionPropia
    End Enum

    Public Enum TiposModalidadCompraENUM As Byte
        PuestaEnSecadero = 1
        PuestaEnPlanta = 2
        ''' <summary>
        ''' SinEstablecer is 0, so a variable of this type that was never assigned reads as
        ''' SinEstablecer.
        ''' </summary>
        SinEstablecer = 0
    End Enum

    Public Enum TiposFormaEmisionOrdenPagoENUM As Byte
        PagoProveedores = 1
        PagoTiquesCuadrilleros = 2
    End Enum

    ''' <summary>
    ''' Unlike the other enums here, this one has no As Byte, so its underlying type is Integer.
    ''' </summary>
    Public Enum TiposBeneficioInscriptosIVADto5672019
        Nulo = 0
        NO = 1
        SI = 2
    End Enum

#End Region

End Module
