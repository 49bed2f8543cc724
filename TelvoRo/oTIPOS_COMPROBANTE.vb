' Keeps the TIPOS_COMPROBANTE table of voucher types: its schema, a fixed seed catalogue, and
' single-column lookups by internal code (TIPO) or by AFIP code (TIPO_AFIP). The methods that
' change the schema or rows all run on the caller's SqlTransaction and its connection, so they
' commit or roll back together. CREATE must follow any DROP, and it calls INICIALIZA to refill the
' rows. Each lookup function opens its own connection from
' mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue) with no transaction. The value -32768 is shared
' by the writers and SELECT_TIPO_AFIP as the marker for a NULL TIPO_AFIP.
Imports System.Data.SqlClient
Public Class oTIPOS_COMPROBANTE
#Region "Metodos Generador"
    'ESTA CLASE ES LA QUE CARGA LOS COMPROBANTES QUE ACEPTA EL SISTEMA Y LOS DE PREIMPRESO QUE SON LOS QUE PERMITEN CARGAR EL SISTEMA EN MODO GT SIN NECESIDAD DE CONECTARSE CON AFIP. ES DE SUMA IMPORTANCIA
    'CUALQUIER MODIFICACION QUE SE REALICE AQUI DEBE COINCIDIR CON AFIP Y TENER SUMO CUIDADO DE QUE NO HALLA PROBLEMAS PARA ACTUALIZAR EL SISTEMA
    Public Shared Sub DROP(ByVal trs As SqlTransaction)
        ' Runs inside the caller's transaction, so a later rollback restores the table; SQL Server
        ' raises a SqlException here when the table does not exist.
        Using cmd As New SqlClient.SqlCommand("DROP TABLE TIPOS_COMPROBANTE", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Creates the table and seeds it on the same transaction, so the seed rows from INICIALIZA
    ''' share the outcome of the CREATE TABLE.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' TIPO is the only NOT NULL column and is the primary key, so every row needs a distinct
        ' code. TIPO_AFIP is nullable and has no unique constraint, so several rows may share one
        ' AFIP code or have none. DESCRIPCION_CORTA holds at most 15 characters and LETRA holds 1,
        ' which limits the values INSERT and UPDATE may pass.
        Dim str As String = "CREATE TABLE TIPOS_COMPROBANTE (" & _
        "TIPO SMALLINT NOT NULL, " & _
        "DESCRIPCION NVARCHAR(128) NULL, " & _
        "RIRI BIT, " & _
        "RIOT BIT, " & _
        "OTRI BIT, " & _
        "OTOT BIT, " & _
        "LEYENDA NVARCHAR(128) NULL, " & _
        "LETRA NVARCHAR(1) NULL, " & _
        "DESCRIPCION_CORTA NVARCHAR(15) NULL, " & _
        "ADMITE_CTA_CTE BIT NULL, " & _
        "SIGNO SMALLINT NULL, " & _
        "TIPO_AFIP SMALLINT NULL, " & _
         "ADMITE_CONTROLADOR_FISCAL BIT NULL, " & _
        "ADMITE_FACTURA_ELECTRONICA BIT NULL, " & _
        "ADMITE_FACTURA_PREIMPRESO BIT NULL, " & _
        "ADMITE_CONTROL_CONTADOR BIT NULL, " & _
        "DISCRIMINA_IVA BIT NULL, " & _
        "CONSTRAINT PK_TIPOS_COMPROBANTE PRIMARY KEY (TIPO))"
        ' CREATE TABLE raises a SqlException if the table already exists, and that happens before
        ' INICIALIZA is reached.
        Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Seeding must come after the CREATE and use the same transaction. The DELETE that
        ' INICIALIZA runs first removes nothing from the new, empty table.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal tipo As Short)
        ' Deletes by primary key. A code with no row deletes nothing and raises no error, because
        ' the affected-row count from ExecuteNonQuery is ignored.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts one row. The argument order follows the column order of the CREATE statement, and
    ''' INICIALIZA relies on that positional order for every seed row. admite_formulario_preimpreso
    ''' is written to ADMITE_FACTURA_PREIMPRESO, and adminte_factura_electronica is written to
    ''' ADMITE_FACTURA_ELECTRONICA.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Short, ByVal descripcion As String, ByVal RIRI As Boolean, ByVal RIOT As Boolean, ByVal OTRI As Boolean, ByVal OTOT As Boolean, ByVal leyenda As String, ByVal letra As String, ByVal descripcion_corta As String, ByVal admite_cta_cte As Boolean, ByVal signo As Short, ByVal tipo_afip As Short, ByVal admite_controlador_fiscal As Boolean, ByVal adminte_factura_electronica As Boolean, ByVal admite_formulario_preimpreso As Boolean, ByVal admite_control_contador As Boolean, ByVal discrimina_iva As Boolean)
        ' The SQL text is a multi-line string literal; its line breaks are only whitespace to SQL
        ' Server.
        Using cmd As New SqlClient.SqlCommand("
            INSERT INTO 
            TIPOS_COMPROBANTE (
            TIPO, 
            DESCRIPCION, 
            RIRI, 
            RIOT, 
            OTRI, 
            OTOT, 
            LEYENDA, 
            LETRA, 
            DESCRIPCION_CORTA, 
            ADMITE_CTA_CTE, 
            SIGNO, 
            TIPO_AFIP, 
            ADMITE_CONTROLADOR_FISCAL, 
            ADMITE_FACTURA_ELECTRONICA, 
            ADMITE_FACTURA_PREIMPRESO, 
            ADMITE_CONTROL_CONTADOR,
            DISCRIMINA_IVA
            ) 
            VALUES 
            (
            @TIPO, 
            @DESCRIPCION, 
            @RIRI, 
            @RIOT, 
            @OTRI, 
            @OTOT, 
            @LEYENDA, 
            @LETRA, 
            @DESCRIPCION_CORTA, 
            @ADMITE_CTA_CTE, 
            @SIGNO, 
            @TIPO_AFIP, 
            @ADMITE_CONTROLADOR_FISCAL, 
            @ADMITE_FACTURA_ELECTRONICA, 
            @ADMITE_FACTURA_PREIMPRESO, 
            @ADMITE_CONTROL_CONTADOR,
            @DISCRIMINA_IVA)", trs.Connection, trs)
            ' AddWithValue infers the SQL type from the .NET value: Short gives smallint, Boolean
            ' gives bit and String gives nvarchar, which match the column types above.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            ' A Nothing string leaves this parameter with no value, and SqlCommand reports that as
            ' a parameter that was not supplied. Only DBNull.Value, as used for TIPO_AFIP below,
            ' stores a NULL.
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' The four flags RIRI, RIOT, OTRI and OTOT are stored as given. The seed sets them by
            ' letter: for example, FACTURA_A passes True, False, False, False and FACTURA_C passes
            ' False, False, True, True.
            cmd.Parameters.AddWithValue("@RIRI", RIRI)
            cmd.Parameters.AddWithValue("@RIOT", RIOT)
            cmd.Parameters.AddWithValue("@OTRI", OTRI)
            cmd.Parameters.AddWithValue("@OTOT", OTOT)
            cmd.Parameters.AddWithValue("@LEYENDA", leyenda)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@DESCRIPCION_CORTA", descripcion_corta)
            cmd.Parameters.AddWithValue("@ADMITE_CTA_CTE", admite_cta_cte)
            ' SIGNO is stored as given. The seed passes -1 for credit notes and 1 for every other
            ' type.
            cmd.Parameters.AddWithValue("@SIGNO", signo)
            ' -32768 (Short.MinValue) marks "no AFIP code" and is written as NULL, not as a
            ' number. A row inserted with it therefore matches no TIPO_AFIP = @TIPO_AFIP query,
            ' and SELECT_TIPO_AFIP maps the NULL back to -32768.
            If tipo_afip <> -32768 Then
                cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
            Else
                cmd.Parameters.AddWithValue("@TIPO_AFIP", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@ADMITE_CONTROLADOR_FISCAL", admite_controlador_fiscal)
            cmd.Parameters.AddWithValue("@ADMITE_FACTURA_ELECTRONICA", adminte_factura_electronica)
            cmd.Parameters.AddWithValue("@ADMITE_FACTURA_PREIMPRESO", admite_formulario_preimpreso)
            cmd.Parameters.AddWithValue("@ADMITE_CONTROL_CONTADOR", admite_control_contador)
            cmd.Parameters.AddWithValue("@DISCRIMINA_IVA", discrimina_iva)
            ' No existence check comes before the insert; the primary key on TIPO rejects a
            ' duplicate code with a SqlException.
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Overwrites every column except the key TIPO for one row, using the same argument order and
    ''' the same NULL handling of TIPO_AFIP as INSERT. A TIPO with no row updates nothing and raises
    ''' no error. The key is never rewritten, so renumbering a type takes a DELETE followed by an
    ''' INSERT.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal tipo As Short, ByVal descripcion As String, ByVal RIRI As Boolean, ByVal RIOT As Boolean, ByVal OTRI As Boolean, ByVal OTOT As Boolean, ByVal leyenda As String, ByVal letra As String, ByVal descripcion_corta As String, ByVal admite_cta_cte As Boolean, ByVal signo As Short, ByVal tipo_afip As Short, ByVal admite_controlador_fiscal As Boolean, ByVal adminte_factura_electronica As Boolean, ByVal admite_formulario_preimpreso As Boolean, ByVal admite_control_contador As Boolean, ByVal discrimina_iva As Boolean)
        Using cmd As New SqlClient.SqlCommand("
         UPDATE 
         TIPOS_COMPROBANTE SET 
         DESCRIPCION = @DESCRIPCION, 
         RIRI = @RIRI, 
         RIOT = @RIOT, 
         OTRI = @OTRI, 
         OTOT = @OTOT, 
         LEYENDA = @LEYENDA, 
         LETRA = @LETRA, 
         DESCRIPCION_CORTA = @DESCRIPCION_CORTA, 
         ADMITE_CTA_CTE = @ADMITE_CTA_CTE, 
         SIGNO = @SIGNO, 
         TIPO_AFIP = @TIPO_AFIP, 
         ADMITE_CONTROLADOR_FISCAL = @ADMITE_CONTROLADOR_FISCAL, 
         ADMITE_FACTURA_ELECTRONICA = @ADMITE_FACTURA_ELECTRONICA, 
         ADMITE_FACTURA_PREIMPRESO = @ADMITE_FACTURA_PREIMPRESO, 
         ADMITE_CONTROL_CONTADOR = @ADMITE_CONTROL_CONTADOR,
         DISCRIMINA_IVA = @DISCRIMINA_IVA
         WHERE 
         TIPO = @TIPO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@RIRI", RIRI)
            cmd.Parameters.AddWithValue("@RIOT", RIOT)
            cmd.Parameters.AddWithValue("@OTRI", OTRI)
            cmd.Parameters.AddWithValue("@OTOT", OTOT)
            cmd.Parameters.AddWithValue("@LEYENDA", leyenda)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@DESCRIPCION_CORTA", descripcion_corta)
            cmd.Parameters.AddWithValue("@ADMITE_CTA_CTE", admite_cta_cte)
            cmd.Parameters.AddWithValue("@SIGNO", signo)
            ' Same rule as INSERT: -32768 clears TIPO_AFIP to NULL. Example: for a row without an
            ' AFIP code, SELECT_TIPO_AFIP returns -32768, and passing that value back here keeps
            ' the column NULL.
            If tipo_afip <> -32768 Then
                cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
            Else
                cmd.Parameters.AddWithValue("@TIPO_AFIP", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@ADMITE_CONTROLADOR_FISCAL", admite_controlador_fiscal)
            cmd.Parameters.AddWithValue("@ADMITE_FACTURA_ELECTRONICA", adminte_factura_electronica)
            cmd.Parameters.AddWithValue("@ADMITE_FACTURA_PREIMPRESO", admite_formulario_preimpreso)
            cmd.Parameters.AddWithValue("@ADMITE_CONTROL_CONTADOR", admite_control_contador)
            cmd.Parameters.AddWithValue("@DISCRIMINA_IVA", discrimina_iva)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region
#Region "Metodos Manuales"

    ''' <summary>
    ''' Returns LETRA through a fresh connection, outside any caller transaction, so it does not
    ''' take part in a transaction still open on another connection. A NULL LETRA comes back as an
    ''' empty string, because DBNull.ToString is empty. An unknown tipo makes ExecuteScalar return
    ''' Nothing, and the ToString call on it then raises NullReferenceException.
    ''' </summary>
    Public Shared Function SELECT_LETRA(ByVal tipo As Short) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT LETRA FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Takes an Integer, unlike SELECT_LETRA, so the parameter is sent as int and compared with the
    ''' smallint TIPO after conversion. NULL and missing rows behave as in SELECT_LETRA.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' The seeded short texts are not unique: FACTURA_A and several later rows all store FA A. This
    ''' text therefore cannot be mapped back to a single type.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION_CORTA(ByVal tipo As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT DESCRIPCION_CORTA FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Finds the internal TIPO for an AFIP code. The Object result is converted implicitly to
    ''' Short, so a code with no matching row gives Nothing, which converts to 0. When several rows
    ''' share the TIPO_AFIP, ExecuteScalar returns the first column of the first row, and without an
    ''' ORDER BY that row is not fixed. Passing -32768 finds nothing, because rows stored with it
    ''' hold NULL.
    ''' </summary>
    Public Shared Function SELECT_VENTAS_TIPO(ByVal tipo_afip As Short) As Short
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT TIPO FROM TIPOS_COMPROBANTE WHERE TIPO_AFIP = @TIPO_AFIP", cnn)
                cmm.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
                Return cmm.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' LEYENDA often differs from DESCRIPCION: the FACTURA_A row stores DESCRIPCION "FACTURA A" but
    ''' LEYENDA "FACTURA". NULL and missing rows behave as in SELECT_LETRA.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA(ByVal tipo As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT LEYENDA FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Every seeded row yields +1 or -1. A missing row gives Nothing, which converts to 0. A NULL
    ''' SIGNO gives DBNull, and its conversion to Integer raises InvalidCastException.
    ''' </summary>
    Public Shared Function SELECT_SIGNO(ByVal tipo As Integer) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT SIGNO FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads TIPO_AFIP through ISNULL, so the scalar is never DBNull, then turns 0 into -32768, the
    ''' marker INSERT and UPDATE write as NULL. Example: REMITO is seeded with -32768, stored as
    ''' NULL, read as 0 and returned as -32768, while FACTURA_A returns 1. An unknown tipo gives
    ''' Nothing, which converts to 0 and then to -32768, so it cannot be told apart from a type
    ''' without an AFIP code.
    ''' </summary>
    Public Shared Function SELECT_TIPO_AFIP(ByVal tipo As Short) As Short
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT ISNULL(TIPO_AFIP, 0) FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                ' A stored TIPO_AFIP of 0 also comes back as -32768, because this check treats it
                ' the same as a NULL.
                Dim ret As Short = cmm.ExecuteScalar
                If ret <> 0 Then
                    Return ret
                Else
                    Return -32768
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the flag through a data reader. tipo is concatenated into the SQL text instead of
    ''' being passed as a parameter, as the other lookups do; as a Short, it renders as its decimal
    ''' text.
    ''' </summary>
    Public Shared Function SELECT_ADMITE_FACTURA_ELECTRONICA(ByVal tipo As Short) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT ADMITE_FACTURA_ELECTRONICA FROM TIPOS_COMPROBANTE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlClient.SqlDataReader = cmm.ExecuteReader
                ' The Boolean returned by Read is ignored. With no matching row, the column access
                ' below raises InvalidOperationException. A NULL column gives DBNull, and its
                ' conversion to Boolean raises InvalidCastException.
                dr.Read()
                Dim ret As Boolean = dr("ADMITE_FACTURA_ELECTRONICA")
                ' The reader is closed before returning. If an exception occurs earlier, this
                ' Close is skipped and the reader ends when the Using block disposes the
                ' connection.
                dr.Close()
                Return ret
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Same reader pattern and failure cases as SELECT_ADMITE_FACTURA_ELECTRONICA, applied to
    ''' ADMITE_CONTROLADOR_FISCAL. In the seed, FACTURA_A and the ticket rows store True, while
    ''' FACTURA_C and every RECIBO row store False.
    ''' </summary>
    Public Shared Function SELECT_ADMITE_CONTROLADOR_FISCAL(ByVal tipo As Short) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT ADMITE_CONTROLADOR_FISCAL FROM TIPOS_COMPROBANTE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlClient.SqlDataReader = cmm.ExecuteReader
                dr.Read()
                Dim ret As Boolean = dr("ADMITE_CONTROLADOR_FISCAL")
                dr.Close()
                Return ret
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Counts the rows with this AFIP code; COUNT(*) returns an Integer, which CShort narrows. A
    ''' -32768 argument returns False even though REMITO, SUELDOS and the boletas row were inserted
    ''' with it, because those rows hold NULL and NULL never equals a parameter.
    ''' </summary>
    Public Shared Function EXISTE_TIPO_AFIP(ByVal tipo_afip As Short) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_COMPROBANTE WHERE TIPO_AFIP = @TIPO_AFIP", cnn)
                cmm.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
                If CShort(cmm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Same query as SELECT_VENTAS_TIPO, so the 0 result for no match and the unfixed choice among
    ''' rows sharing a TIPO_AFIP apply here too. EXISTE_TIPO_AFIP separates an absent code from a
    ''' row whose TIPO is 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO(ByVal tipo_afip As Short) As Short
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT TIPO FROM TIPOS_COMPROBANTE WHERE TIPO_AFIP = @TIPO_AFIP", cnn)
                cmm.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
                Return cmm.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' The Object result converts to Boolean, so a missing row yields Nothing and reads as False,
    ''' the same as a stored False. A NULL column raises InvalidCastException on the DBNull
    ''' conversion.
    ''' </summary>
    Public Shared Function SELECT_DISCRIMINA_IVA(ByVal tipo As Short) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT DISCRIMINA_IVA FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", cnn)
                cmm.Parameters.AddWithValue("@TIPO", tipo)
                Return cmm.ExecuteScalar
            End Using
        End Using
    End Function
#End Region
#Region "Inicialización"
    ''' <summary>
    ''' Replaces the whole catalogue inside trs: the DELETE empties the table and the calls below
    ''' refill it. After a commit the table holds exactly these rows, and any row added elsewhere is
    ''' gone. Each eTipoComprobante value used must be distinct, because TIPO is the primary key. A
    ''' repeated value makes that INSERT raise a SqlException, and no later row is written.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Deleting first lets INICIALIZA be rerun on a table that already has rows. Without this
        ' step, the first INSERT of a TIPO already present would fail on the primary key.
        Using cmm As New SqlClient.SqlCommand("DELETE FROM TIPOS_COMPROBANTE", trs.Connection, trs)
            cmm.ExecuteNonQuery()
        End Using
        ' Arguments follow INSERT's order: code, DESCRIPCION, RIRI, RIOT, OTRI, OTOT, LEYENDA,
        ' LETRA, DESCRIPCION_CORTA, ADMITE_CTA_CTE, SIGNO, TIPO_AFIP, then controlador fiscal,
        ' factura electronica, preimpreso, control contador and DISCRIMINA_IVA. This row gives
        ' FACTURA_C the flags False, False, True, True, sign 1 and AFIP code 11. Every seeded row
        ' passes True for ADMITE_CTA_CTE.
        INSERT(trs, eTipoComprobante.FACTURA_C, "FACTURA C", False, False, True, True, "FACTURA", "C", "FA C", True, 1, 11, False, True, True, True, False)
        INSERT(trs, eTipoComprobante.Nota_de_Débito_C, "NOTA DE DEBITO C", False, False, True, True, "NOTA DE DEBITO", "C", "ND C", True, 1, 12, False, True, True, True, False)
        ' Credit notes pass -1 as SIGNO, which SELECT_SIGNO later returns for them; invoices,
        ' debit notes and receipts pass 1.
        INSERT(trs, eTipoComprobante.Nota_de_Crédito_C, "NOTA DE CREDITO C", False, False, True, True, "NOTA DE CREDITO", "C", "NC C", True, -1, 13, False, True, True, True, False)
        INSERT(trs, eTipoComprobante.Recibo_C, "RECIBO C", False, False, True, True, "RECIBO", "C", "RF C", True, 1, 15, False, True, True, True, False)


        ' Worked row: FACTURA_A sets only RIRI, with letter A, short text FA A, sign 1, AFIP code
        ' 1 and all five trailing flags True. For this code, SELECT_DISCRIMINA_IVA returns True
        ' and SELECT_TIPO_AFIP returns 1.
        INSERT(trs, eTipoComprobante.FACTURA_A, "FACTURA A", True, False, False, False, "FACTURA", "A", "FA A", True, 1, 1, True, True, True, True, True)
        ' Same as the A row except that RIOT replaces RIRI, the AFIP code is 6 and DISCRIMINA_IVA
        ' is False. In this catalogue, rows with letter A or M store DISCRIMINA_IVA True, and rows
        ' with B, C or E store False.
        INSERT(trs, eTipoComprobante.FACTURA_B, "FACTURA B", False, True, False, False, "FACTURA", "B", "FA B", True, 1, 6, True, True, True, True, False)


        INSERT(trs, eTipoComprobante.Nota_de_Débito_A, "NOTA DE DEBITO A", True, False, False, False, "NOTA DE DEBITO", "A", "ND A", True, 1, 2, True, True, True, True, True)
        INSERT(trs, eTipoComprobante.Nota_de_Débito_B, "NOTA DE DEBITO B", False, True, False, False, "NOTA DE DEBITO", "B", "ND B", True, 1, 7, True, True, True, True, False)


        INSERT(trs, eTipoComprobante.Nota_de_Crédito_A, "NOTA DE CREDITO A", True, False, False, False, "NOTA DE CREDITO", "A", "NC A", True, -1, 3, True, True, True, True, True)
        INSERT(trs, eTipoComprobante.Nota_de_Crédito_B, "NOTA DE CREDITO B", False, True, False, False, "NOTA DE CREDITO", "B", "NC B", True, -1, 8, True, True, True, True, False)

        ' Receipts pass False for controlador fiscal and True for factura electronica, preimpreso
        ' and control contador.
        INSERT(trs, eTipoComprobante.Recibo_A, "RECIBO A", True, False, False, False, "RECIBO", "A", "RF A", True, 1, 4, False, True, True, True, True)
        INSERT(trs, eTipoComprobante.Recibo_B, "RECIBO B", False, True, False, False, "RECIBO", "B", "RF B", True, 1, 9, False, True, True, True, False)

        ' The M rows pass False for controlador fiscal and factura electronica, True for
        ' preimpreso, and DISCRIMINA_IVA True as the A rows do.
        INSERT(trs, eTipoComprobante.Factura_M, "FACTURA M", True, False, False, False, "FACTURA", "M", "FA M", True, 1, 51, False, False, True, False, True)
        INSERT(trs, eTipoComprobante.Nota_de_Débito_M, "NOTA DE DEBITO M", True, False, False, False, "NOTA DE DEBITO", "M", "ND M", True, 1, 52, False, False, True, False, True)
        INSERT(trs, eTipoComprobante.Nota_de_Crédito_M, "NOTA DE CREDITO M", True, False, False, False, "NOTA DE CREDITO", "M", "NC M", True, -1, 53, False, False, True, False, True)
        INSERT(trs, eTipoComprobante.Recibo_M, "RECIBO M", True, False, False, False, "RECIBO", "M", "RF M", True, 1, 54, False, False, True, False, True)

        ' The E rows set all four of RIRI, RIOT, OTRI and OTOT, and False for every trailing flag.
        INSERT(trs, eTipoComprobante.FACTURA_E, "FACTURA E", True, True, True, True, "FACTURA", "E", "FA E", True, 1, 19, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.Nota_de_Debito_E, "NOTA DE DEBITO E", True, True, True, True, "NOTA DE DEBITO", "E", "ND E", True, 1, 20, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.Nota_de_Credito_E, "NOTA DE CREDITO E", True, True, True, True, "NOTA DE CREDITO", "E", "NC E", True, -1, 21, False, False, False, False, False)

        ' These rows pass False for all four admission flags. DISCRIMINA_IVA follows the letter:
        ' True for the A and M rows, False for B and C.
        INSERT(trs, eTipoComprobante.Nota_de_Venta_al_contado_C, "NOTA DE VENTA AL CONTADO C", False, False, True, True, "NOTA DE VENTA AL CONTADO", "C", "NV C", True, 1, 16, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.Nota_de_Venta_al_contado_A, "NOTA DE VENTA AL CONTADO A", True, False, False, False, "NOTA DE VENTA AL CONTADO", "A", "NV A", True, 1, 5, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.Nota_de_Venta_al_contado_B, "NOTA DE VENTA AL CONTADO B", False, True, False, False, "NOTA DE VENTA AL CONTADO", "B", "NV B", True, 1, 10, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.Nota_de_Venta_al_contado_M, "NOTA DE VENTA AL CONTADO M", True, False, False, False, "NOTA DE VENTA AL CONTADO", "M", "NV M", True, 1, 55, False, False, False, False, True)

        ' The ticket rows set controlador fiscal True and the other three admission flags False,
        ' and their LEYENDA repeats the full name.
        INSERT(trs, eTipoComprobante.TICKET_FACTURA_A, "TICKET FACTURA A", True, False, False, False, "TICKET FACTURA A", "A", "TF A", True, 1, 81, True, False, False, False, True)
        INSERT(trs, eTipoComprobante.TICKET_DEBITO_A, "TICKET NOTA DE DEBITO A", True, False, False, False, "TICKET NOTA DE DEBITO A", "A", "TND A", True, 1, 115, True, False, False, False, True)
        INSERT(trs, eTipoComprobante.TICKET_CREDITO_A, "TICKET NOTA DE CREDITO A", True, False, False, False, "TICKET NOTA DE CREDITO A", "A", "TNC A", True, -1, 112, True, False, False, False, True)
        INSERT(trs, eTipoComprobante.TICKET_FACTURA_B, "TICKET FACTURA B", False, True, False, False, "TICKET FACTURA B", "B", "TF B", True, 1, 82, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.TICKET_DEBITO_B, "TICKET NOTA DE DEBITO B", False, True, False, False, "TICKET NOTA DE DEBITO B", "B", "TND B", True, 1, 116, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.TICKET_CREDITO_B, "TICKET NOTA DE CREDITO B", False, True, False, False, "TICKET NOTA DE CREDITO B", "B", "TNC B", True, -1, 113, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.TIQUE_FACTURA_C, "TIQUE FACTURA C", False, False, True, True, "TIQUE FACTURA C", "C", "TF C", True, 1, 111, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.TICKET_FACTURA_M, "TICKET FACTURA M", True, False, False, False, "TICKET FACTURA M", "M", "TFA M", True, 1, 118, True, False, False, False, True)
        INSERT(trs, eTipoComprobante.TICKET_CREDITO_M, "TICKET NOTA DE CREDITO M", True, False, False, False, "TICKET NOTA DE CREDITO M", "M", "TNC M", True, -1, 119, True, False, False, False, True)
        INSERT(trs, eTipoComprobante.TICKET_DEBITO_M, "TICKET NOTA DE DEBITO M", True, False, False, False, "TICKET NOTA DE DEBITO M", "M", "TND M", True, 1, 120, True, False, False, False, True)

        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_SERVICIOS_PUBLICOS_CLASE_A, "LIQUIDACION DE SERVICIOS PUBLICOS CLASE A", True, False, False, False, "LIQUIDACION DE SERVICIOS PUBLICOS CLASE A", "A", "LSP A", True, 1, 17, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_SERVICIOS_PUBLICOS_CLASE_B, "LIQUIDACION DE SERVICIOS PUBLICOS CLASE B", False, True, False, False, "LIQUIDACION DE SERVICIOS PUBLICOS CLASE B", "B", "LSP B", True, 1, 18, False, False, False, False, False)
        ' TIQUE has an empty LETRA, so SELECT_LETRA returns an empty string for it. It sets RIOT
        ' and OTOT, with controlador fiscal and preimpreso True.
        INSERT(trs, eTipoComprobante.TIQUE, "TIQUE", False, True, False, True, "TIQUE", "", "TIQUE", True, 1, 83, True, False, True, False, False)
        ' The two rows here share both LEYENDA CSP and short text CSP A, so those columns do not
        ' identify a type; only TIPO, and for lookups TIPO_AFIP, do.
        INSERT(trs, eTipoComprobante.CPTES_A_DE_COMPRA_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO, "CPTES A DE COMPRA PRIMARIA PARA EL SECTOR PESQUERO MARITIMO", True, False, False, False, "CSP", "A", "CSP A", True, 1, 23, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.CPTES_A_DE_COSIGNACION_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO, "CPTES A DE COSIGNACION PRIMARIA PARA EL SECTOR PESQUERO MARITIMO", True, False, False, False, "CSP", "A", "CSP A", True, 1, 24, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A, "LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE A", True, False, False, False, "LI", "A", "LI A", True, 1, 27, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.OTROS_COMPROBANTES_A_QUE_CUMPLEN_CON_LA_R_G_1415, "OTROS COMPROBANTES A QUE CUMPLEN CON LA R G  1415", True, False, False, False, "OTROS", "A", "OT A", True, 1, 39, False, False, False, False, True)

        INSERT(trs, eTipoComprobante.NOTA_DEBITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A, "NOTA DE DEBITO LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE A", True, False, False, False, "ND", "A", "ND A", True, 1, 45, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.NOTA_DE_CREDITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_A, "NOTA DE CREDITO LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE A", True, False, False, False, "NC", "A", "NC A", True, -1, 48, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_A, "CUENTAS DE VENTA Y LIQUIDO PRODUCTO A", True, False, False, False, "LIQ", "A", "LIQ A", True, 1, 60, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACIONES_A, "LIQUIDACIONES A", True, False, False, False, "LIQ", "A", "LIQ A", True, 1, 63, False, False, False, False, True)

        INSERT(trs, eTipoComprobante.CPTES_B_DE_COMPRA_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO, "CPTES B DE COMPRA PRIMARIA PARA EL SECTOR PESQUERO MARITIMO", False, True, False, False, "FA", "B", "FA B", True, 1, 25, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.CPTES_B_DE_CONSIGNACION_PRIMARIA_PARA_EL_SECTOR_PESQUERO_MARITIMO, "CPTES B DE CONSIGNACION PRIMARIA PARA EL SECTOR PESQUERO MARITIMO", False, True, False, False, "FA", "B", "FA B", True, 1, 26, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B, "LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE B", False, True, False, False, "FA", "B", "FA B", True, 1, 28, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.COMPROBANTES_B_DEL_ANEXO_I_APARTADO_A_INC_F_RG_1415, "COMPROBANTES B DEL ANEXO I, APARTADO A, INC. F), RG N° 1415", False, True, False, False, "FA", "B", "FA B", True, 1, 35, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.OTROS_COMPROBANTES_B_QUE_CUMPLAN_CON_LA_R_G_1415, "OTROS COMPROBANTES B QUE CUMPLAN CON LA R.G. 1415", False, True, False, False, "FA", "B", "FA B", True, 1, 40, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.NOTA_DE_CREDITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B, "NOTA DE CREDITO LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE B", False, True, False, False, "NC", "B", "NC B", True, -1, 43, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.NOTA_DEBITO_LIQUIDACION_UNICA_COMERCIAL_IMPOSITIVA_CLASE_B, "NOTA DE DEBITO LIQUIDACION UNICA COMERCIAL IMPOSITIVA CLASE B", False, True, False, False, "ND", "B", "ND B", True, 1, 46, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_B, "CUENTAS DE VENTA Y LIQUIDO PRODUCTO B", False, True, False, False, "FA", "B", "FA B", True, 1, 61, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACIONES_B, "LIQUIDACIONES B", False, True, True, False, "LIQ", "B", "LIQ B", True, 1, 64, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.COMPROBANTES_C_DEL_Anexo_I_Apartado_A_INC_F_R_G_1415, "COMPROBANTES C DEL Anexo I, Apartado A, INC.F), R.G. N° 1415", False, False, True, True, "FA", "C", "FA C", True, 1, 36, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.OTROS_COMPROBANTES_C_QUE_CUMPLAN_CON_LA_R_G_1415, "OTROS COMPROBANTES C QUE CUMPLAN CON LA R.G. 1415", False, False, True, True, "FA", "C", "FA C", True, 1, 41, False, False, False, False, False)

        ' The C tique notes store short text FA C, the same as FACTURA_C, but keep their own sign
        ' and AFIP code.
        INSERT(trs, eTipoComprobante.TIQUE_NOTA_DE_CREDITO_C, "TIQUE NOTA DE CREDITO C", False, False, True, True, "TIQUE NOTA DE CREDITO C", "C", "FA C", True, -1, 114, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.TIQUE_NOTA_DE_DEBITO_C, "TIQUE NOTA DE DEBITO C", False, False, True, True, "TIQUE NOTA DE DEBITO C", "C", "FA C", True, 1, 117, True, False, False, False, False)

        INSERT(trs, eTipoComprobante.OTROS_COMPROBANTES_M_QUE_CUMPLAN_CON_LA_R_G_N_1415, "OTROS COMPROBANTES M QUE CUMPLAN CON LA R G  N  1415", True, False, False, False, "FA", "M", "FA M", True, 1, 57, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.CUENTAS_DE_VENTA_Y_LIQUIDO_PRODUCTO_M, "CUENTAS DE VENTA Y LIQUIDO PRODUCTO M", True, False, False, False, "FA", "M", "FA M", True, 1, 58, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACIONES_M, "LIQUIDACIONES M", True, False, False, False, "LIQUIDACIONES M", "M", "FA M", True, 1, 59, False, False, False, False, True)

        INSERT(trs, eTipoComprobante.TIQUE_NOTA_DE_DEBITO_M, "TIQUE NOTA DE DEBITO M", True, False, False, False, "TIQUE NOTA DE DEBITO M", "M", "FA M", True, 1, 120, True, False, False, False, True)

        ' Many rows in this block store an empty LETRA, which SELECT_LETRA returns as an empty
        ' string rather than Nothing.
        INSERT(trs, eTipoComprobante.COMPROBANTES_DE_COMPRA_DE_BIENES_USADOS, "COMPROBANTES DE COMPRA DE BIENES USADOS", False, True, False, True, "FA", "", "CBU", True, 1, 30, False, False, True, False, False)
        INSERT(trs, eTipoComprobante.COMPROBANTES_PARA_RECICLAR_MATERIALES, "COMPROBANTES PARA RECICLAR MATERIALES", False, False, False, False, "FA", "", "CRM", True, 1, 32, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_PRIMARIA_DE_GRANOS, "LIQUIDACION PRIMARIA DE GRANOS", False, False, False, False, "FA", "", "LPG", True, 1, 33, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.COMPROBANTES_A_DEL_APARTADO_A_INCISO_F_R_G_N_1415, "COMPROBANTES A DEL APARTADO A  INCISO F  R G  N  1415", False, False, False, False, "FA", "A", "FA A", True, 1, 34, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.NOTAS_DE_DEBITO_O_DOCUMENTO_EQUIVALENTE_QUE_CUMPLAN_CON_LA_R_G_N_1415, "NOTAS DE DEBITO O DOCUMENTO EQUIVALENTE QUE CUMPLAN CON LA R.G. N° 1415", False, False, False, False, "FA", "", "ND", True, 1, 37, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.NOTAS_DE_CREDITO_O_DOCUMENTO_EQUIVALENTE_QUE_CUMPLAN_CON_LA_R_G_N_1415, "NOTAS DE CREDITO O DOCUMENTO EQUIVALENTE QUE CUMPLAN CON LA R.G. N° 1415", False, False, False, False, "FA", "", "NC", True, -1, 38, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.COMPROBANTES_DE_COMPRA_DE_BIENES_NO_REGISTRABLES_A_CONSUMIDORES_FINALES, "COMPROBANTES DE COMPRA DE BIENES NO REGISTRABLES A CONSUMIDORES FINALES", False, False, False, False, "FA", "", "CNR", True, 1, 49, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.RECIBO_FACTURA_A_REGIMEN_DE_FACTURA_DE_CREDITO, "RECIBO FACTURA A REGIMEN DE FACTURA DE CREDITO", False, False, False, False, "FA", "", "RF", True, 1, 50, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.COMPROBANTES_M_DEL_ANEXO_I_APARTADO_A_INC_F_R_G_N_1415, "COMPROBANTES M DEL ANEXO I  APARTADO A  INC F   R G  N  1415", False, False, False, False, "FA", "M", "FA M", True, 1, 56, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.DESPACHO_DE_IMPORTACION, "DESPACHO DE IMPORTACION", False, False, False, False, "FA", "", "DI", True, 1, 66, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.RECIBOS_FACTURA_RECIBOS_FACTURA_DE_CREDITOS, "RECIBOS FACTURA DE CREDITO", False, False, False, False, "FA", "", "RFC", True, 1, 71, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.NOTA_DE_CREDITO_OTROS_COMP_QUE_NO_CUMPLEN_CON_LA_R_G_1415_Y_SUS_MODIF, "NOTA DE CREDITO OTROS COMP QUE NO CUMPLEN CON LA R G 1415 Y SUS MODIF", True, True, False, False, "FA", "", "NC", True, -1, 90, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.OTROS_COMP_QUE_NO_CUMPLEN_CON_LA_R_G_1415_Y_SUS_MODIF, "OTROS COMP QUE NO CUMPLEN CON LA R G  1415 Y SUS MODIF", True, False, True, True, "FA", "A", "OT", True, 1, 99, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.TIQUE_NOTA_DE_CREDITO, "TIQUE NOTA DE CREDITO", True, True, True, True, "NC", "", "TNC", True, -1, 110, True, False, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_SECUNDARIA_DE_GRANOS, "LIQUIDACION SECUNDARIA DE GRANOS", True, False, False, False, "FA", "A", "LG", True, 1, 331, False, False, False, False, True)
        INSERT(trs, eTipoComprobante.CERTIFICACION_ELECTRONICA, "CERTIFICACION ELECTRONICA (GRANOS)", True, False, False, False, "FA", "", "CEG", True, 1, 332, False, False, False, False, False)
        ' The sector pecuario rows set factura electronica True and the other three admission
        ' flags False.
        INSERT(trs, eTipoComprobante.CUENTA_DE_VENTA_Y_LIQUIDO_PRODUCTO_A_SERCTOR_PECUARIO, "CUENTA DE VENTA Y LIQUIDO PRODUCTO A - SERCTOR PECUARIO", True, False, False, False, "FA", "A", "FA A", True, 1, 180, False, True, False, False, True)
        INSERT(trs, eTipoComprobante.CUENTA_DE_VENTA_Y_LIQUIDO_PRODUCTO_B_SERCTOR_PECUARIO, "CUENTA DE VENTA Y LIQUIDO PRODUCTO B - SERCTOR PECUARIO", False, True, False, False, "FA", "B", "FA B", True, 1, 182, False, True, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_COMPRA_A_SECTOR_PECUARIO, "LIQUIDACION DE COMPRA A - SECTOR PECUARIO", True, False, False, False, "FA", "A", "FA A", True, 1, 183, False, True, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_COMPRA_B_SECTOR_PECUARIO, "LIQUIDACION DE COMPRA B - SECTOR PECUARIO", False, True, False, False, "FA", "B", "FA B", True, 1, 185, False, True, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_COMPRA_DIRECTA_A_SERCTOR_PECUARIO, "LIQUIDACION DE COMPRA DIRECTA A - SERCTOR PECUARIO", True, False, False, False, "FA", "A", "FA A", True, 1, 186, False, True, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_COMPRA_DIRECTA_B_SERCTOR_PECUARIO, "LIQUIDACION DE COMPRA DIRECTA B - SERCTOR PECUARIO", False, True, False, False, "FA", "B", "FA B", True, 1, 188, False, True, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_COMPRA_DIRECTA_C_SERCTOR_PECUARIO, "LIQUIDACION DE COMPRA DIRECTA C - SERCTOR PECUARIO", False, False, True, True, "FA", "C", "FA C", True, 1, 189, False, True, False, False, False)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_VENTA_DIRECTA_A_SERCTOR_PECUARIO, "LIQUIDACION DE VENTA DIRECTA A - SERCTOR PECUARIO", True, False, False, False, "FA", "A", "FA A", True, 1, 190, False, True, False, False, True)
        INSERT(trs, eTipoComprobante.LIQUIDACION_DE_VENTA_DIRECTA_B_SERCTOR_PECUARIO, "LIQUIDACION DE VENTA DIRECTA B - SERCTOR PECUARIO", False, True, False, False, "FA", "B", "FA B", True, 1, 191, False, True, False, False, False)

        ' The FCE rows set factura electronica and control contador True, and controlador fiscal
        ' and preimpreso False. Their short texts, such as FA CR A, fit the 15-character column.
        INSERT(trs, eTipoComprobante.FCE_FA_MiPyME_A, "FACTURA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) A", True, False, False, False, "FCE FA MiPyME A", "A", "FA CR A", True, 1, 201, False, True, False, True, True)
        INSERT(trs, eTipoComprobante.FCE_ND_MiPyME_A, "NOTA DE DÉBITO ELECTRÓNICA MiPyME (FCE) A", True, False, False, False, "FCE ND MiPyME (FCE) A", "A", "ND CR A", True, 1, 202, False, True, False, True, True)
        INSERT(trs, eTipoComprobante.FCE_NC_MiPyME_A, "NOTA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) A", True, False, False, False, "FCE NC MiPyME (FCE) A", "A", "NC CR A", True, -1, 203, False, True, False, True, True)

        INSERT(trs, eTipoComprobante.FCE_FA_MiPyME_B, "FACTURA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) B", False, True, False, False, "FCE FA MiPyME (FCE) B", "B", "FA CR B", True, 1, 206, False, True, False, True, False)
        INSERT(trs, eTipoComprobante.FCE_ND_MiPyME_B, "NOTA DE DÉBITO ELECTRÓNICA MiPyME (FCE) B", False, True, False, False, "FCE ND MiPyME (FCE) B", "B", "ND CR B", True, 1, 207, False, True, False, True, False)
        INSERT(trs, eTipoComprobante.FCE_NC_MiPyME_B, "NOTA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) B", False, True, False, False, "FCE NC MiPyME (FCE) B", "B", "NC CR B", True, -1, 208, False, True, False, True, False)

        INSERT(trs, eTipoComprobante.FCE_FA_MiPyME_C, "FACTURA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) C", False, False, True, True, "FCE FA MiPyME (FCE) C", "C", "FA CR C", True, 1, 211, False, True, False, True, False)
        INSERT(trs, eTipoComprobante.FCE_ND_MiPyME_C, "NOTA DE DÉBITO ELECTRÓNICA MiPyME (FCE) C", False, False, True, True, "FCE ND MiPyME (FCE) C", "C", "ND CR C", True, 1, 212, False, True, False, True, False)
        INSERT(trs, eTipoComprobante.FCE_NC_MiPyME_C, "NOTA DE CRÉDITO ELECTRÓNICA MiPyME (FCE) C", False, False, True, True, "FCE NC MiPyME (FCE) C", "C", "NC CR C", True, -1, 213, False, True, False, True, False)

        'TIPOS PERMITIDOS A QUIENES NO TIENEN CONTROLADORES FISCALES
        INSERT(trs, eTipoComprobante.REMITO, "REMITO", True, True, True, True, "REMITO", "X", "REM", True, 1, -32768, False, False, False, True, False)
        ' Like REMITO above, this row and SUELDOS pass -32768 as tipo_afip and LETRA X. They are
        ' stored with TIPO_AFIP NULL, so SELECT_TIPO_AFIP returns -32768 for them, and neither a
        ' TIPO_AFIP lookup nor EXISTE_TIPO_AFIP reaches them.
        INSERT(trs, eTipoComprobante.BOLETAS_DE_IMPUESTOS_Y_OTROS_SIMILARES_EXCLUIDOS_DE_SUBDIARIOS_IVA, "BOLETAS DE IMPUESTOS Y OTROS SIMILARES (EXCLUIDOS DE SUBDIARIOS IVA)", True, True, True, True, "OT", "X", "OT", True, 1, -32768, False, False, False, False, False)
        INSERT(trs, eTipoComprobante.SUELDOS, "SUELDOS", True, True, True, True, "SS", "X", "SUELDOS", True, 1, -32768, False, False, False, False, False)
    End Sub
#End Region
End Class
