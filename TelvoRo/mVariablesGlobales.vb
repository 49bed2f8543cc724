Imports TelvoRo.mTiposGeneral
Imports Sylania_Mensajes_Pantalla_GT

'*/ .|*************************************|. /*
'*/ .|Modificar siempre la misma versi๓n  |. /*
'*/ .|Sylania base de datos que la GT        |. /*
'*/ .|*************************************|. /*
Public Module mVariablesGlobales

    Public PUBLIC_FLAG_COMPROBANTES_1001 As Boolean = False
    Public PUBLIC_FLAG_TIPO_INTERNO_2 As Boolean = True
    '*/ .|***************************************************************************************|. /*
    '*/ .| Secci๓n de Variables Globales para controlar los todos los formularios de la aplicaci๓n |. /*
    '*/ .|***************************************************************************************|. /*
    Public DECIMALES_CANTIDAD As Integer
    Public DECIMALES_PRECIO As Integer
    Public MONEDA_LOCAL As TiposMonedaENUM = TiposMonedaENUM.PESOS
    ''' <summary>
    ''' One builder is shared by the whole process. StringBuilder is not synchronized, so concurrent
    ''' appends need outside locking.
    ''' </summary>
    Public LOG_STRING_BUILDER_GT As New System.Text.StringBuilder

    ''' <summary>
    ''' A negative DECIMALES_CANTIDAD makes New String throw.
    ''' </summary>
    Public Function FORMATO_CANTIDAD() As String
        Dim formato As String
        formato = "0." & New String("0"c, DECIMALES_CANTIDAD)
        Return formato
    End Function

    Public Function FORMATO_PRECIO() As String
        Dim formato As String
        ' DECIMALES_PRECIO 2 gives "#,###,###,##0.00". The group and decimal separators shown come
        ' from the current culture.
        formato = "#,###,###,##0." & New String("0"c, DECIMALES_PRECIO)
        Return formato
    End Function
End Module
