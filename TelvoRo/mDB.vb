' Shared database and tax helpers for the application, kept as module-level state and functions.
' The connection fields are filled once through ParametrosConexionBaseDatos, then read on every
' call to CADENA_CONEXION_SQLSERVER and SERVIDOR_SET_CONECTION_CRYSTAL. The schema helpers run DDL
' inside a transaction the caller already opened, so they commit or roll back with the caller's
' other work. The remaining functions cover rounding, CBU and CUIT check digits, and net and final
' price conversions. The IVA decree helpers also depend on REGISTRO_CUIT being set before they
' run, because they pass it to the oTABLA_CUITS lookup.
Imports System.Data.SqlClient

'*/ .|*************************************|. /*
'*/ .|Modificar siempre la misma versi๓n  |. /*
'*/ .|Sylania base de datos que la GT        |. /*
'*/ .|*************************************|. /*

Public Module mDB
    Public PATH_ARCHIVOS_DE_PROGRAMA As String
    ''' <summary>
    ''' Holds the text "NADIE" until the application assigns a real user name.
    ''' </summary>
    Public USUARIO As String = "NADIE"
    '*/ .|***************************************************************************************|. /*
    '*/ .| Secci๓n Conexiones con el Motor de Base de Datos Dynamics-Sql Server                   |. /*
    '*/ .|***************************************************************************************|. /*

    'variables de conexiones a SQL SERVER
    Public SERVIDOR_SQLSERVER As String = ""
    Public INSTANCIA_SQLSERVER As String = ""
    Public LOGIN_NAME_SQLSERVER As String = ""
    Public PASSWORD_SQLSERVER As String = ""
    Public INTEGRATED_SECURITY As Boolean = False
    Public NOMBRE_BASE_DATOS As String = ""

    ''' <summary>
    ''' Byte, so values above 255 cannot be stored.
    ''' </summary>
    Public P_NUMERO_LOCAL As Byte
    ''' <summary>
    ''' Key passed to oTABLA_CUITS.SELECT_IVA_DECRETO_567_2019 by all four decree helpers below, so
    ''' it must be set before any of them is called.
    ''' </summary>
    Public REGISTRO_CUIT As Integer

    ''' <summary>
    ''' Only overwrites the five fields; nothing is validated or opened here, and later calls to
    ''' CADENA_CONEXION_SQLSERVER pick up the new values.
    ''' </summary>
    Public Sub ParametrosConexionBaseDatos(ByVal pServidorSqlserver As String, ByVal pInstanciaSqlserver As String, ByVal pLoginNameSqlserver As String, ByVal pPasswordSqlserver As String, ByVal pNombreBaseDatos As String)
        SERVIDOR_SQLSERVER = pServidorSqlserver
        INSTANCIA_SQLSERVER = pInstanciaSqlserver
        LOGIN_NAME_SQLSERVER = pLoginNameSqlserver
        PASSWORD_SQLSERVER = pPasswordSqlserver
        NOMBRE_BASE_DATOS = pNombreBaseDatos
    End Sub

    ''' <summary>
    ''' Integer.MinValue is a sentinel meaning "no timeout given", which leaves Connection Timeout
    ''' out of the string so the provider default applies.
    ''' </summary>
    Public Function CADENA_CONEXION_SQLSERVER(Optional ByVal TimeOut As Integer = Integer.MinValue) As String
        Dim servidor As String
        ' A non-empty instance yields a named-instance source; for example server "SRV" and
        ' instance "SQL01" give "SRV\SQL01".
        If INSTANCIA_SQLSERVER <> "" Then
            servidor = SERVIDOR_SQLSERVER & "\" & INSTANCIA_SQLSERVER
        Else
            servidor = SERVIDOR_SQLSERVER
        End If
        Dim cadena As String
        If TimeOut = Integer.MinValue Then
            cadena = "Data Source=" & servidor & "; Initial Catalog = " & NOMBRE_BASE_DATOS & "; MultipleActiveResultSets=True; User ID =" & LOGIN_NAME_SQLSERVER & "; Password =" & PASSWORD_SQLSERVER
        Else
            ' For TimeOut = 30 this appends "; Connection Timeout = 30" to the same text as the
            ' branch above.
            cadena = "Data Source=" & servidor & "; Initial Catalog = " & NOMBRE_BASE_DATOS & "; MultipleActiveResultSets=True; User ID =" & LOGIN_NAME_SQLSERVER & "; Password =" & PASSWORD_SQLSERVER & "; Connection Timeout = " & TimeOut.ToString
        End If
        Return cadena
    End Function

    ''' <summary>
    ''' Builds the server text the same way as CADENA_CONEXION_SQLSERVER, so both must be changed
    ''' together to keep reports and queries on the same server.
    ''' </summary>
    Public ReadOnly Property SERVIDOR_SET_CONECTION_CRYSTAL() As String
        Get
            Dim servidor As String
            If INSTANCIA_SQLSERVER <> "" Then
                servidor = SERVIDOR_SQLSERVER & "\" & INSTANCIA_SQLSERVER
            Else
                servidor = SERVIDOR_SQLSERVER
            End If
            Return servidor
        End Get
    End Property

#Region "Operaciones con Tablas"

    ''' <summary>
    ''' Every schema helper runs on trs.Connection inside trs, so trs must be non-null with an open
    ''' connection, and the change is undone if the caller rolls back.
    ''' </summary>
    Public Sub DROP_TABLE(ByVal trs As SqlTransaction, ByVal nombre_tabla As String)
        Dim sentenciaSql As String = "DROP TABLE " & nombre_tabla
        Using comando As New SqlCommand(sentenciaSql, trs.Connection, trs)
            Call comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub DROP_COLUMN(ByVal trs As SqlTransaction, ByVal nombre_tabla As String, ByVal nombre_campo As String)
        ' Builds the same statement as ALTER_TABLE_DROP_COLUMN, differing only in whitespace.
        Dim sentenciaSql As String = "ALTER TABLE  " & nombre_tabla & " DROP COLUMN " & nombre_campo
        Using comando As New SqlCommand(sentenciaSql, trs.Connection, trs)
            Call comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ALTER_TABLE_RENAME_COLUMN(ByVal trs As SqlTransaction, ByVal nombre_tabla As String, ByVal nombre_campo As String, ByVal nuevo_nombre As String)
        ' sp_rename takes the object names as values, so they can be passed as parameters here,
        ' unlike the table and column names spliced into the other statements.
        Dim sentenciaSql As String = "EXEC sp_rename @objname, @newname, 'COLUMN'"
        Using comando As New SqlCommand(sentenciaSql, trs.Connection, trs)
            ' The object is named as "Tabla.Campo"; the 'COLUMN' argument tells sp_rename that the
            ' dotted name refers to a column.
            comando.Parameters.AddWithValue("@objname", nombre_tabla & "." & nombre_campo)
            comando.Parameters.AddWithValue("@newname", nuevo_nombre)
            Call comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ALTER_TABLE_ADD_COLUMN(ByVal trs As SqlTransaction, ByVal nombre_tabla As String, ByVal nombre_campo As String, ByVal tipo_dato As String)
        Dim sentenciaSql As String = "ALTER TABLE " & nombre_tabla & " ADD " & nombre_campo & " " & tipo_dato
        Using comando As New SqlCommand(sentenciaSql, trs.Connection, trs)
            Call comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ALTER_TABLE_DROP_COLUMN(ByVal trs As SqlTransaction, ByVal nombre_tabla As String, ByVal nombre_campo As String)
        Dim sentenciaSql As String = "ALTER TABLE " & nombre_tabla & " DROP COLUMN " & nombre_campo
        Using comando As New SqlCommand(sentenciaSql, trs.Connection, trs)
            Call comando.ExecuteNonQuery()
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Rounds half away from zero; for example -2.345 with 2 decimals gives 234.5 + 0.5 = 235,
    ''' divided by 100 is 2.35, and the sign makes it -2.35.
    ''' </summary>
    Public Function Redondeo(ByVal importe As Decimal, ByVal decimales As Integer) As Decimal
        Dim Resultado As Decimal
        '--- .|Redondeo Matem๏tico|. ---
        Resultado = (Math.Sign(importe) * (Int(Math.Abs(importe) * 10 ^ decimales + 0.5)) / (10 ^ decimales))

        Return Resultado
    End Function

    Public Function ValidaCbu(ByVal cbu As String) As Boolean
        ' Strings shorter than 22 characters fail here; longer ones are accepted, and only their
        ' first 22 characters are read.
        If cbu.Length < 22 Then
            Return False
        End If

        ' Per-position weights: Base1 for the 7 digits before the first check digit, Base2 for the
        ' 13 digits before the second.
        Dim Base1 As String = "7139713"
        Dim Base2 As String = "3971397139713"

        ' Validar CBN
        Dim Bloque1 As String = cbu.Substring(0, 3) & cbu.Substring(3, 4)
        Dim Verificador1 As String = cbu.Substring(7, 1)
        ' Weighted sum of characters 0 to 6. Any non-digit makes Int32.Parse throw FormatException
        ' instead of returning False.
        Dim bloque1_total As Integer = (((Int32.Parse(Bloque1.Substring(0, 1))) * (Int32.Parse(Base1.Substring(0, 1)))) + ((Int32.Parse(Bloque1.Substring(1, 1))) * (Int32.Parse(Base1.Substring(1, 1))))) + ((Int32.Parse(Bloque1.Substring(2, 1))) * (Int32.Parse(Base1.Substring(2, 1)))) + ((Int32.Parse(Bloque1.Substring(3, 1))) * (Int32.Parse(Base1.Substring(3, 1)))) + ((Int32.Parse(Bloque1.Substring(4, 1))) * (Int32.Parse(Base1.Substring(4, 1)))) + ((Int32.Parse(Bloque1.Substring(5, 1))) * (Int32.Parse(Base1.Substring(5, 1)))) + ((Int32.Parse(Bloque1.Substring(6, 1))) * (Int32.Parse(Base1.Substring(6, 1))))
        ' Maps the sum to the digit that brings it up to a multiple of 10; a sum of 57 gives 3,
        ' and a sum of 60 gives (10 - 0) Mod 10 = 0.
        Dim resultado_bloque1 As Integer = (10 - bloque1_total Mod 10) Mod 10

        ' Calculo verificador 2
        Dim Bloque2 As String = cbu.Substring(8, 13)
        Dim Verificador2 As String = cbu.Substring(21, 1)
        ' Weighted sum of characters 8 to 20, with the check digit at index 21.
        Dim bloque2_total As Integer = (((Int32.Parse(Bloque2.Substring(0, 1))) * (Int32.Parse(Base2.Substring(0, 1)))) + ((Int32.Parse(Bloque2.Substring(1, 1))) * (Int32.Parse(Base2.Substring(1, 1))))) + ((Int32.Parse(Bloque2.Substring(2, 1))) * (Int32.Parse(Base2.Substring(2, 1)))) + ((Int32.Parse(Bloque2.Substring(3, 1))) * (Int32.Parse(Base2.Substring(3, 1)))) + ((Int32.Parse(Bloque2.Substring(4, 1))) * (Int32.Parse(Base2.Substring(4, 1)))) + ((Int32.Parse(Bloque2.Substring(5, 1))) * (Int32.Parse(Base2.Substring(5, 1)))) + ((Int32.Parse(Bloque2.Substring(6, 1))) * (Int32.Parse(Base2.Substring(6, 1)))) + ((Int32.Parse(Bloque2.Substring(7, 1))) * (Int32.Parse(Base2.Substring(7, 1)))) + ((Int32.Parse(Bloque2.Substring(8, 1))) * (Int32.Parse(Base2.Substring(8, 1)))) + ((Int32.Parse(Bloque2.Substring(9, 1))) * (Int32.Parse(Base2.Substring(9, 1)))) + ((Int32.Parse(Bloque2.Substring(10, 1))) * (Int32.Parse(Base2.Substring(10, 1)))) + ((Int32.Parse(Bloque2.Substring(11, 1))) * (Int32.Parse(Base2.Substring(11, 1)))) + ((Int32.Parse(Bloque2.Substring(12, 1))) * (Int32.Parse(Base2.Substring(12, 1))))

        Dim resultado_bloque2 As Integer = (10 - bloque2_total Mod 10) Mod 10

        ' And does not short-circuit, so both verifiers are parsed even when the first comparison
        ' already fails.
        Return Int32.Parse(Verificador1) = resultado_bloque1 And Int32.Parse(Verificador2) = resultado_bloque2
    End Function
    Function CuitEsValido(ByVal CUIL As String) As Boolean
        ' Len of Nothing is 0, so a null input returns False here rather than throwing.
        If Len(CUIL) <> 11 Then CuitEsValido = False : Exit Function
        Dim i As Integer
        Dim Corrector As Integer
        Corrector = 5
        Dim Total As Integer
        Total = 0
        ' The weights run 5,4,3,2 and then wrap to 7,6,5,4,3,2 across the first ten digits; a
        ' non-digit makes CInt throw.
        For i = 1 To 10
            Total = Total + CInt(Mid(CUIL, i, 1)) * Corrector
            Corrector = Corrector - 1
            If Corrector < 2 Then Corrector = 7
        Next i
        Dim Digito As Integer
        ' A Total of 57 leaves remainder 2 and gives digit 9; a Total of 100 leaves remainder 1
        ' and gives 10.
        If Total Mod 11 = 0 Then
            Digito = 0
        Else
            Digito = 11 - Total Mod 11
        End If
        ' When the result is 10, the last digit itself becomes the expected value, so the
        ' comparison below then holds.
        If Digito = 10 Then Digito = CInt(Right(CUIL, 1))
        CuitEsValido = (Digito = CInt(Right(CUIL, 1)))
    End Function

    Public Function FORMATO_NUMERICO_SIMPLE(ByVal decimales As Integer) As String
        Dim formato As String
        ' 2 gives "0.00" and 0 gives "0."; a negative count makes the String constructor throw.
        formato = "0." & New String("0"c, decimales)
        Return formato
    End Function

    Public Function CALCULA_PRECIO_NETO(ByVal precio_final As Decimal, ByVal porcentaje_iva As Decimal, ByVal porcentaje_impuesto_interno As Decimal, ByVal impuesto_interno_fijo As Decimal, ByVal impuesto_iclygn As Decimal, ByVal impuesto_th As Decimal) As Decimal
        ' Inverse of CALCULA_PRECIO_FINAL: the fixed amounts are removed first, then both
        ' percentages are divided out together; a final price of 131 with 21% IVA and a fixed tax
        ' of 10 gives (131 - 10) / 1.21 = 100.
        Dim precio_neto As Decimal = (precio_final - impuesto_interno_fijo - impuesto_iclygn - impuesto_th) / (1 + (porcentaje_iva / 100) + (porcentaje_impuesto_interno / 100))
        Return precio_neto
    End Function

    Public Function CALCULA_PRECIO_FINAL(ByVal precio_neto As Decimal, ByVal porcentaje_iva As Decimal, ByVal porcentaje_impuesto_interno As Decimal, ByVal impuesto_interno_fijo As Decimal, ByVal impuesto_iclygn As Decimal, ByVal impuesto_th As Decimal) As Decimal
        ' Both percentages apply to the net price only, and the fixed amounts are added
        ' afterwards; 100 * 1.21 + 10 = 131.
        Dim precio_final As Decimal = (precio_neto * (1 + porcentaje_iva / 100 + porcentaje_impuesto_interno / 100)) + impuesto_interno_fijo + impuesto_iclygn + impuesto_th
        Return precio_final
    End Function

    Public Function CalculaImporteImpuestosInternos(ByVal cantidad As Decimal, ByVal precio_neto As Decimal, ByVal importe_bonificacion_neto As Decimal, ByVal importe_descuento_neto As Decimal, ByVal porcentaje_impuesto_interno As Decimal, ByVal impuesto_interno_fijo As Decimal) As Decimal
        ' The percentage applies to the line net of bonus and discount, and the fixed tax applies
        ' per unit; with 2 units at 50, a bonus of 10, 5% and a fixed tax of 1, this gives (100 -
        ' 10) * 5 / 100 + 2 = 6.5.
        Dim importe_impuestos_internos As Decimal = (((precio_neto * cantidad - importe_bonificacion_neto - importe_descuento_neto) * porcentaje_impuesto_interno) / 100) + (cantidad * impuesto_interno_fijo)
        Return importe_impuestos_internos
    End Function

    Public Function ReemplazoPuntoDecimalConSeparadorDecimalWindows(ByVal valor As String) As String
        Dim valor_salida As String
        Dim separator_decimal As String
        ' Uses the currency separator of the current culture, so with a comma separator "12.5"
        ' becomes "12,5"; every dot is replaced, including any used as thousands separators.
        separator_decimal = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        valor_salida = Replace(valor, ".", separator_decimal)
        Return valor_salida
    End Function

    Public Function DeterminarTipoPorcentajeIVADcto567ExeptoInscriptos(ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM, ByVal codigo As String) As mTiposGeneral.TiposPorcentajeIvaENUM
        Dim iva As mTiposGeneral.TiposPorcentajeIvaENUM
        ' When the CUIT flag is False, every customer gets the item's standard IVA type; otherwise
        ' only final consumers and both Monotributo conditions get the _CF type.
        If oTABLA_CUITS.SELECT_IVA_DECRETO_567_2019(REGISTRO_CUIT) = False Then
            iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA(codigo)
        Else
            If tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.ConsumidorFinal Or
                        tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.Monotributo Or
                        tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.MonotributoSocial Then
                iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA_CF(codigo)
            Else
                iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA(codigo)
            End If
        End If
        Return iva
    End Function

    Public Function DeterminarTipoPorcentajeIVADcto567Inscriptos(ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM,
                                                                 ByVal tipo_beneficio_dcto_567_2019 As TiposBeneficioInscriptosIVADto5672019,
                                                                 ByVal codigo As String) As mTiposGeneral.TiposPorcentajeIvaENUM

        Dim iva As mTiposGeneral.TiposPorcentajeIvaENUM
        ' Same flag check as above, but here the reduced _CF type is chosen by the benefit value
        ' SI rather than by IVA condition.
        If oTABLA_CUITS.SELECT_IVA_DECRETO_567_2019(REGISTRO_CUIT) = False Then
            iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA(codigo)
        Else
            If tipo_beneficio_dcto_567_2019 = TiposBeneficioInscriptosIVADto5672019.SI Then
                iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA_CF(codigo)
            Else
                iva = oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA(codigo)
            End If
        End If

        Return iva
    End Function

    Public Function AplicaDecreto567_2019ExeptoInscriptos(ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM, ByVal codigo As String) As Boolean
        Dim valor As Boolean
        ' Returns True only when the CUIT flag is False and the customer is a final consumer or
        ' either Monotributo condition; a True flag always gives False.
        If oTABLA_CUITS.SELECT_IVA_DECRETO_567_2019(REGISTRO_CUIT) = False Then
            If tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.ConsumidorFinal Or
                tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.Monotributo Or
                tipo_condicion_iva = mTiposGeneral.TiposCondicionIVAClientesENUM.MonotributoSocial Then
                valor = True
            Else
                valor = False
            End If
        Else
            valor = False
        End If

        Return valor
    End Function

    Public Function AplicaDecreto567_2019Inscriptos(ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM,
                                                    ByVal tipo_beneficio_dcto_567_2019 As TiposBeneficioInscriptosIVADto5672019,
                                                    ByVal codigo As String) As Boolean

        Dim valor As Boolean
        ' Returns True only when the CUIT flag is False and the benefit is SI.
        If oTABLA_CUITS.SELECT_IVA_DECRETO_567_2019(REGISTRO_CUIT) = False Then
            If tipo_beneficio_dcto_567_2019 = TiposBeneficioInscriptosIVADto5672019.SI Then
                valor = True
            Else
                valor = False
            End If
        Else
            valor = False
        End If

        Return valor
    End Function

End Module
