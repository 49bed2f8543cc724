''' <summary>
''' Creates and seeds a SQL Server catalog of expression tokens grouped by module. Each row holds a
''' module name, a token such as GRIVA or GRIVA(ExpN), and a Spanish description. CREATE runs the
''' table DDL and then calls INICIALIZA on the same caller-supplied transaction, and INICIALIZA
''' passes every row through INSERT. As a result, the table and its seed rows commit or roll back
''' together with whatever else the caller does in that transaction. The caller owns the transaction
''' and its connection; nothing here commits, rolls back or closes them.
''' </summary>
Public Class oMANUAL_FUNCIONES

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        ' MODULO and FUNCION together form the declared key. The same token, for example LETRA,
        ' may appear under different modules but only once within one module.
        Const CREAT_IMPRESION_FUNCION As String = "CREATE TABLE MANUAL_FUNCIONES (MODULO NVARCHAR(30) NOT NULL, FUNCION NVARCHAR(50) NOT NULL, DESCRIPCION NVARCHAR(MAX)" &
                  "CONSTRAINT PK_MANUAL_FUNCIONES PRIMARY KEY (MODULO, FUNCION))"
        ' The command is bound to both the transaction's connection and the transaction itself.
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless that transaction is set on the command.
        Using cmd As New SqlClient.SqlCommand(CREAT_IMPRESION_FUNCION, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding runs only after the DDL and inside the same transaction. If any seed insert
        ' fails, the exception propagates out of CREATE and the caller must roll back the table
        ' creation as well.
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts one catalog row using parameters, so descriptions containing quotes, accents or ñ
    ''' are sent as data rather than spliced into the SQL text.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, modulo As String, funcion As String, descripcion As String)
        Using cmd As New SqlClient.SqlCommand(
            "INSERT INTO MANUAL_FUNCIONES (MODULO, FUNCION, DESCRIPCION) VALUES (@MODULO, @FUNCION, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@MODULO", modulo)
            cmd.Parameters.AddWithValue("@FUNCION", funcion)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Seeds the fixed catalog: 17 IMPUESTOS entries, 19 IMPRESION_FACTURA_CABECERA, 8
    ''' IMPRESION_FACTURA_DETALLES and 10 IMPRESION_FACTURA_TOTALES. Unlike the other catalogs'
    ''' INICIALIZA, it does not delete existing rows first. Running it against a table that already
    ''' holds any of these MODULO/FUNCION pairs collides with the key and throws on the first
    ''' duplicate.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        INSERT(trs, "IMPUESTOS", "BASE", "Campo BASE del impuesto.")
        INSERT(trs, "IMPUESTOS", "ALIC", "Campo ALIC del impuesto.")
        INSERT(trs, "IMPUESTOS", "IMPORTE", "Campo IMPORTE del impuesto.")
        ' The argument form is a separate FUNCION value from the bare form, so GRIVA and
        ' GRIVA(ExpN) become two distinct rows with their own descriptions.
        INSERT(trs, "IMPUESTOS", "BASEIMPU(ExpN)", "Obtiene la suma de los subtotales de renglónes de factura que están asociados con el impuesto cuyo código se pasa en ExpN.")
        INSERT(trs, "IMPUESTOS", "GRIVA", "Obtiene la suma de los subtotales de renglónes de factura que están gravados en el IVA.")
        INSERT(trs, "IMPUESTOS", "GRIVA(ExpN)", "Obtiene la suma de los subtotales de renglónes de factura que están gravados en el IVA a una alícuota indicada por ExpN.")
        INSERT(trs, "IMPUESTOS", "NGIVA", "Obtiene la suma de los subtotales de renglónes de factura que no están gravados en el IVA.")
        INSERT(trs, "IMPUESTOS", "NETO", "Total del renglón antes de impeustos.")
        INSERT(trs, "IMPUESTOS", "EXIVA", "Obtiene la suma de los subtotales de renglónes de factura que están exentos en el IVA.")
        INSERT(trs, "IMPUESTOS", "IVA", "Obtiene el total IVA liquidado en el comprobante.")
        INSERT(trs, "IMPUESTOS", "IVA(ExpN)", "Obtiene el IVA liquidado en el comprobante a la alícuota indicada en ExpN.")
        INSERT(trs, "IMPUESTOS", "IMPIN", "Obtiene el monto de Impuesto Interno.")
        INSERT(trs, "IMPUESTOS", "SUBTOTAL", "Obtiene la suma de los subtotales de cada renglón del comprobante.")
        ' SI and NO are listed as logical constants alongside the functions. SSI, the last
        ' IMPUESTOS entry, takes such a logical value as its first argument.
        INSERT(trs, "IMPUESTOS", "SI", "Valor lógico SI (Verdadero).")
        INSERT(trs, "IMPUESTOS", "NO", "Valor lógico NO (Falso).")
        INSERT(trs, "IMPUESTOS", "LETRA", "Letra del comprobante.")
        INSERT(trs, "IMPUESTOS", "SSI(ExpL, Exp1, Exp2)", "Retorna Exp1 si ExpL es SI en caso contrario retorna Exp2.")

        ' These are the header tokens. LETRA repeats here from IMPUESTOS, which the two-column key
        ' allows because the module differs.
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NUCO", "Obtiene el número del comprobante en el formato 0000-00000000.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "LETRA", "Obtiene la letra del comprobante (A, B o C).")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NUMERO1", "Obtiene el número de punto de venta.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NUMERO2", "Obtiene el número correlativo de comprobante. Sin letra ni punto de venta.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "TICO", "Obtiene el tipo de comprobante (Factura, NC o ND.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "FECO", "Obtiene la fecha del comprobante.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NUCLI", "Obtiene el número del cliente.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NOCLI", "Obtiene el nombre del cliente.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "TDOC", "Obtiene el tipo de documento (DNI, CUIT, etc).")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "NUDOC", "Obtiene el número de documento.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "TIVA", "Obtiene la condición en IVA (Responsable Inscripto, Monotributo, etc).")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "CALLE", "Obtiene la calle.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "CASA", "Obtiene número de casa.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "PISO", "Obtiene número de piso.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "DPTO", "Obtiene número de departamento.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "LOCA", "Obtiene la localidad.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "PROV", "Obtiene la provincia.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "COVE", "Obtiene la condición de venta y puede ser CONTADO o CUENTA CORRIENTE.")
        INSERT(trs, "IMPRESION_FACTURA_CABECERA", "DESCRIP", "Campo descripción del comprobante.")

        ' All eight detail tokens end in D. For example, the per-item IMPIND stays textually
        ' distinct from the header and totals token IMPIN.
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "CODID", "Obtiene el código del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "DESCD", "Obtiene la descripción del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "CANTD", "Obtiene la cantidad del ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "PRECD", "Obtiene el precio del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "PBOND", "Obtiene el porcentaje de bonificación del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "IMPIND", "Obtiene el importe de impuesto interno del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "PIVAD", "Obtiene el porcentaje de IVA del Ítem vendido.")
        INSERT(trs, "IMPRESION_FACTURA_DETALLES", "TOITD", "Obtiene el total del Ítem vendido.")

        ' Several IMPUESTOS tokens reappear here (GRIVA, GRIVA(ExpN), EXIVA, NGIVA, IMPIN, IVA,
        ' IVA(ExpN), SUBTOTAL). Each is stored as its own row under this module with its own
        ' wording.
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "GRIVA", "Obtiene el total gravado en IVA.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "GRIVA(ExpN)", "Obtiene el total gravado en IVA a la alícuota ExpN.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "EXIVA", "Obtiene el total exento en IVA.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "NGIVA", "Obtiene el total no gravado en IVA.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "IMPIN", "Obtiene el total liquidado de Impuesto Interno.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "IVA", "Obtiene el total liquidado de IVA.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "IVA(ExpN)", "Obtiene el total liquidado de IVA a la alúcuota ExpN.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "IMPU(ExpN)", "Obtiene el total del impuesto identificado por su código en ExpN.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "SUBTOTAL", "Obtiene el subtotal sumando los montos facturados por cada Ítem.")
        INSERT(trs, "IMPRESION_FACTURA_TOTALES", "IVANC", "Obtiene el importe de la percepción de IVA a sujetos no catgegorizados.")

    End Sub

End Class
