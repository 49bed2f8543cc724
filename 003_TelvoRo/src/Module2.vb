Public Module Module2

#Region " DECLARACIONES "

    Public Enum TiposCosechadorENUM As Byte
        Cuadrillero = 1
        PersonalPropio = 2
    End Enum

    Public Enum TiposPrecioMateriaPrimaENUM As Byte
        PrecioEnMateriaPrima = 1
        PrecioEnProductor = 2
        ProduccionPropia = 3
        FacturaProveedor = 4
    End Enum

    Public Enum TiposTiqueBasculaFinalENUM As Byte
        Nulo = 0
        Compra = 1
        Interno = 2
    End Enum

    Public Enum TiposDestinoTiqueBasculaENUM As Byte
        Cliente = 1
        Almacen = 2
        Consumo = 3
    End Enum

    Public Enum TiposFormaEmisionFacturaCompraENUM As Byte
        FacturaProveedor = 1
        LiquidacionCompra = 2
    End Enum

    Public Enum TiposBajaMateriaPrimaENUM As Byte
        Produccion = 1
        Desperdicio = 2
    End Enum

    Public Enum TiposProcedenciaTiqueBasculaENUM As Byte
        Proveedor = 1
        Almacen = 2
        ''' <summary>
        ''' Otros is 99, not 3; stored values use 99.
        ''' </summary>
        Otros = 99
    End Enum

    Public Enum TiposLiquidacionMateriaPrimaENUM As Byte
        Nulo = 0
        LiquidacionProducto = 1
        FacturaProveedor = 2
    End Enum

    Public Enum TiposCostoCuadrilleroENUM As Byte
        PagaComprador = 1
        PagaVendedor = 2
        Otro = 3
    End Enum

    Public Enum TiposProductorMateriaPrimaENUM As Byte
        Proveedor = 1
        ProduccionPropia = 2
        ''' <summary>
        ''' Nulo is 99, not 0, so a zeroed value matches no named member.
        ''' </summary>
        Nulo = 99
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
