' Reads and writes rows of the TIQUES_BASCULA_INICIAL table through ADO.NET, scoped to the shared
' REGISTRO_CUIT value so that every statement touches only that CUIT's rows. Methods that change
' data take the caller's SqlTransaction and run on its connection, so the caller decides when
' everything commits or rolls back. Read helpers open their own short-lived connection instead and
' run outside any caller transaction. UPDATE, DELETE and UPDATE_ANULAR first look up a stock entry
' through oASIENTOS_STOCK and then delete it inside the same transaction as the ticket change. The
' shared SQL string joins each ticket to its item description, unit and scale description.
Imports System.Data.SqlClient
Imports TelvoRo.mDB

''' <summary>
''' All members are Shared, so the class is never instantiated; callers use it as a set of table
''' operations.
''' </summary>
Public Class oTIQUES_BASCULA_INICIAL


    '==============================================================================
    '
    '                                   SQL
    '
    '==============================================================================
    Public Shared SQL As String =
    "SELECT " &
        "TIQUES_BASCULA_INICIAL.*, TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_MATERIA_PRIMA, TABLA_ITEMS_VENTA.UNIDAD_MEDIDA AS UNIDAD_MEDIDA_MATERIA_PRIMA, TABLA_BASCULAS.DESCRIPCION AS DESCRIPCION_BASCULA " &
    "FROM TIQUES_BASCULA_INICIAL " &
        "LEFT JOIN TABLA_ITEMS_VENTA ON " &
            "TABLA_ITEMS_VENTA.REGISTRO_CUIT = TIQUES_BASCULA_INICIAL.REGISTRO_CUIT AND " &
            "TABLA_ITEMS_VENTA.CODIGO = TIQUES_BASCULA_INICIAL.CODIGO_MATERIA_PRIMA " &
        "LEFT JOIN TABLA_BASCULAS ON " &
            "TABLA_BASCULAS.REGISTRO_CUIT = TIQUES_BASCULA_INICIAL.REGISTRO_CUIT AND " &
            "TABLA_BASCULAS.NUMERO = TIQUES_BASCULA_INICIAL.NUMERO_BASCULA"

    '==============================================================================
    '
    '                                 CREATE
    '
    '==============================================================================
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sSql As String
        ' The primary key is (REGISTRO_CUIT, REGISTRO), so REGISTRO numbers are unique only within
        ' one CUIT. Every other column is nullable, which lets INSERT leave TIPO_TIQUE_FINAL and
        ' F_MODI empty until later calls fill them.
        sSql = "CREATE TABLE TIQUES_BASCULA_INICIAL ( " &
          "REGISTRO_CUIT INT NOT NULL, " &
          "REGISTRO INT NOT NULL, " &
          "FECHA DATETIME, " &
          "NUMERO_BASCULA SMALLINT, " &
          "CODIGO_MATERIA_PRIMA NVARCHAR(12), " &
          "PESO REAL, " &
          "FECHA_INICIAL DATETIME, " &
          "CONDUCTOR NVARCHAR(50), " &
          "DOMINIO NVARCHAR(10), " &
          "DOMINIO_ACOPLADO NVARCHAR(10), " &
          "NUMERO_REMITO NVARCHAR(15), " &
          "OBSERVACIONES NVARCHAR(128), " &
          "TIPO_TIQUE_FINAL TINYINT, " &
          "ANULADO BIT, " &
          "F_ALTA DATETIME, " &
          "F_MODI DATETIME, " &
          "USUARIO NVARCHAR(30), " &
          "CONSTRAINT PK_TIQUES_BASCULA_INICIAL PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

        ' The DDL runs inside the caller's transaction. In SQL Server a rollback of that
        ' transaction also undoes the table creation.
        Using cms As SqlCommand = New SqlCommand(sSql, trs.Connection, trs)
            cms.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Assigns the next REGISTRO for the current CUIT, inserts the ticket, and returns the new
    ''' number so the caller can link other rows to it inside the same transaction.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, fecha As Date, numero_bascula As Short, codigo_materia_primna As String, peso As Decimal, fecha_inicial As Date, conductor As String, dominio As String,
                                     dominio_acoplado As String, numero_remito As String, observaciones As String) As Integer

        Dim sSql As String
        ' Holds the REGISTRO chosen by the MAX query. It is used both as the inserted key and as
        ' the return value.
        Dim CodigoNuevoLocal As Integer

        'calcula el NUEVO CODIGO
        Using cms As SqlCommand = New SqlCommand("SELECT MAX(REGISTRO) FROM TIQUES_BASCULA_INICIAL WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            ' The UPDLOCK, HOLDLOCK hints keep a range lock on this CUIT's rows until trs ends. A
            ' second concurrent INSERT for the same CUIT then waits instead of reading the same
            ' MAX and colliding on the primary key.
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            Dim rdr As SqlDataReader = cms.ExecuteReader()
            If rdr.Read() Then
                ' MAX over zero rows still returns one row, holding NULL. A CUIT with no tickets
                ' therefore lands in the Else branch and starts at 1, while a CUIT whose highest
                ' REGISTRO is 41 gets 42.
                If Not IsDBNull(rdr(0)) Then
                    CodigoNuevoLocal = CInt(rdr(0)) + 1
                Else
                    CodigoNuevoLocal = 1
                End If
            Else
                ' Reached only when the reader yields no row at all. The result is the same as the
                ' NULL case: numbering starts at 1.
                CodigoNuevoLocal = 1
            End If
            ' The reader must be closed before the INSERT command runs on the same connection.
            ' Without multiple active result sets, an open reader makes the next command throw.
            rdr.Close()
        End Using

        ' INSERT
        sSql = "INSERT INTO TIQUES_BASCULA_INICIAL " &
            "(REGISTRO_CUIT, REGISTRO, FECHA, NUMERO_BASCULA, CODIGO_MATERIA_PRIMA, PESO, FECHA_INICIAL, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, NUMERO_REMITO, OBSERVACIONES, " &
            "TIPO_TIQUE_FINAL, ANULADO, F_ALTA, USUARIO) " &
            "VALUES " &
            "(@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO_BASCULA, @CODIGO_MATERIA_PRIMA, @PESO, @FECHA_INICIAL, @CONDUCTOR, @DOMINIO, @DOMINIO_ACOPLADO, @NUMERO_REMITO, @OBSERVACIONES, " &
            "@TIPO_TIQUE_FINAL, @ANULADO, @F_ALTA, @USUARIO)"
        Using cms As SqlCommand = New SqlCommand(sSql, trs.Connection, trs)
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", CodigoNuevoLocal)
            cms.Parameters.AddWithValue("@FECHA", fecha)
            cms.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            cms.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            cms.Parameters.AddWithValue("@PESO", peso)
            ' An unset Date (New Date, year 1) stands for "no initial date" and is stored as NULL.
            ' SQL DATETIME cannot hold year 1, so sending it through would make the insert fail.
            If fecha_inicial <> New Date Then
                cms.Parameters.AddWithValue("@FECHA_INICIAL", fecha_inicial)
            Else
                cms.Parameters.AddWithValue("@FECHA_INICIAL", DBNull.Value)
            End If
            cms.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cms.Parameters.AddWithValue("@DOMINIO", dominio)
            cms.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cms.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cms.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' A new ticket starts with no final-ticket type and not voided.
            ' UPDATE_TIPO_TIQUE_FINAL and UPDATE_ANULAR change these two columns later.
            cms.Parameters.AddWithValue("@TIPO_TIQUE_FINAL", DBNull.Value)
            cms.Parameters.AddWithValue("@ANULADO", False)
            ' F_ALTA takes the client machine's clock at insert time. F_MODI stays NULL until
            ' UPDATE sets it.
            cms.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cms.Parameters.AddWithValue("@USUARIO", USUARIO)
            cms.ExecuteNonQuery()
        End Using

        Return CodigoNuevoLocal

    End Function

    '==============================================================================
    '
    '                                 UPDATE
    '
    '==============================================================================
    Public Shared Function UPDATE(ByRef trs As SqlTransaction, registro As Integer, fecha As Date, numero_bascula As Short, codigo_materia_primna As String, peso As Decimal, fecha_inicial As Date,
                                     conductor As String, dominio As String, dominio_acoplado As String,
                                     numero_remito As String, observaciones As String) As Integer

        ' Lee si existe asiento 
        Dim llave As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueDestinoMateriaPrima, mDB.P_NUMERO_LOCAL, registro)

        ' Borra el asiento si existe
        If llave <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, llave)

        ' Actualiza le tique de báscula
        Dim sSql As String
        ' The SET list leaves REGISTRO_CUIT, REGISTRO, ANULADO, TIPO_TIQUE_FINAL and F_ALTA
        ' untouched. The stock entry was already deleted above in trs, and this method does not
        ' create a replacement.
        sSql = "UPDATE TIQUES_BASCULA_INICIAL SET " &
            "FECHA = @FECHA, " &
            "NUMERO_BASCULA = @NUMERO_BASCULA, " &
            "CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA, " &
            "PESO = @PESO, " &
            "FECHA_INICIAL = @FECHA_INICIAL, " &
            "CONDUCTOR = @CONDUCTOR, " &
            "DOMINIO = @DOMINIO, " &
            "DOMINIO_ACOPLADO = @DOMINIO_ACOPLADO, " &
            "NUMERO_REMITO = @NUMERO_REMITO, " &
            "OBSERVACIONES = @OBSERVACIONES, " &
            "F_MODI = @F_MODI, " &
            "USUARIO = @USUARIO " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "REGISTRO = @REGISTRO"
        ' The lookup of the stock key ran before this point without using trs. The delete of that
        ' entry and this UPDATE both run on trs, so they commit or roll back together.
        Using cms As SqlCommand = New SqlCommand(sSql, trs.Connection, trs)
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", registro)
            cms.Parameters.AddWithValue("@FECHA", fecha)
            cms.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            cms.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            cms.Parameters.AddWithValue("@PESO", peso)
            ' Same rule as INSERT: an unset Date becomes NULL in FECHA_INICIAL.
            If fecha_inicial <> New Date Then
                cms.Parameters.AddWithValue("@FECHA_INICIAL", fecha_inicial)
            Else
                cms.Parameters.AddWithValue("@FECHA_INICIAL", DBNull.Value)
            End If
            cms.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cms.Parameters.AddWithValue("@DOMINIO", dominio)
            cms.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cms.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cms.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' F_MODI records the client-side time of this edit. USUARIO is overwritten with the
            ' current shared user value.
            cms.Parameters.AddWithValue("@F_MODI", Date.Now)
            cms.Parameters.AddWithValue("@USUARIO", USUARIO)
            cms.ExecuteNonQuery()
        End Using

        ' Returns the key that was passed in. The affected-row count from ExecuteNonQuery is not
        ' checked, so the same value comes back even when no row matched.
        Return registro

    End Function

    '==============================================================================
    '
    '                               BUSCAR
    '
    '==============================================================================
    Public Shared Function EXISTE(numero_bascula As Short, numero_tique As Integer) As Boolean

        ' Opens its own connection rather than using a transaction, so this check runs
        ' independently of any write the caller has in progress.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' The filter combines scale number and ticket number within the current CUIT.
            Using cms As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA AND NUMERO_TIQUE = @NUMERO_TIQUE", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
                cms.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)

                ' Any count above zero counts as existing; duplicates give the same True.
                If CInt(cms.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    '==============================================================================
    '
    '                                 DELETE
    '
    '==============================================================================
    Public Shared Sub DELETE(trs As SqlTransaction, registro As Integer)

        ' Lee si existe asiento 
        Dim llave As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueDestinoMateriaPrima, mDB.P_NUMERO_LOCAL, registro)

        ' Borra el tique de báscula
        Using cms As New SqlCommand("DELETE FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            ' The stock key was read before this delete, and the entry is deleted after it.
            ' Because both deletes use trs, a rollback restores the ticket and its stock entry
            ' together.
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", registro)
            cms.ExecuteNonQuery()
        End Using

        ' Borra el asiento si existe
        If llave <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, llave)

    End Sub

    '==============================================================================
    '
    '                                 ANULAR
    '
    '==============================================================================
    Public Shared Sub UPDATE_ANULAR(trs As SqlTransaction, registro As Integer, observaciones As String)

        ' Lee si existe asiento 
        Dim llave As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueDestinoMateriaPrima, mDB.P_NUMERO_LOCAL, registro)

        ' Anula el tique de báscula
        Using cms As SqlCommand = New SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET ANULADO = 1, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            ' Voiding keeps the row and sets ANULADO to 1. The OBSERVACIONES column is replaced
            ' with the given text, not appended to. The linked stock entry is then deleted in the
            ' same transaction.
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", registro)
            cms.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cms.ExecuteNonQuery()
        End Using

        ' Borra el asiento si existe
        If llave <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, llave)

    End Sub

    '==============================================================================
    '
    '                               EJECUTAR
    '
    '==============================================================================
    Public Shared Sub UPDATE_TIPO_TIQUE_FINAL(trs As SqlTransaction, registro As Integer, tipo_tique_final As TiposTiqueBasculaFinalENUM)

        ' Records which kind of final ticket closed this initial ticket. Only that column changes.
        Using cms As SqlCommand = New SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET TIPO_TIQUE_FINAL = @TIPO_TIQUE_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", registro)
            ' Comparing an enum with Nothing tests for its zero value. An enum member whose value
            ' is 0 is therefore stored as NULL rather than 0, just like a freshly inserted ticket.
            If tipo_tique_final <> Nothing Then
                cms.Parameters.AddWithValue("@TIPO_TIQUE_FINAL", tipo_tique_final)
            Else
                cms.Parameters.AddWithValue("@TIPO_TIQUE_FINAL", DBNull.Value)
            End If
            cms.ExecuteNonQuery()
        End Using

    End Sub

    '==============================================================================
    '
    '                               REVERTIR ANULAR
    '
    '==============================================================================
    Public Shared Sub UPDATE_REVERTIR_ANULAR(trs As SqlTransaction, registro As Integer, observaciones As String)

        ' Revierte la anulación del tique de báscula
        Using cms As SqlCommand = New SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET ANULADO = 0, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            ' Clears ANULADO and replaces OBSERVACIONES. This method does not restore the stock
            ' entry that UPDATE_ANULAR deleted.
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@REGISTRO", registro)
            cms.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cms.ExecuteNonQuery()
        End Using

    End Sub

    '==============================================================================
    '
    '                        SELECT CAMPOS SEGUN REGISTRO
    '
    '==============================================================================
    Public Shared Function REGISTRO(numero_bascula As Short, numero_tique As Integer) As Integer

        ' Maps a scale number plus ticket number to the table key, using a separate connection.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT REGISTRO FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA AND NUMERO_TIQUE = @NUMERO_TIQUE", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
                cms.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                If reader.Read() Then
                    ' A missing row or a NULL value both give 0. Numbering in INSERT starts at 1,
                    ' so 0 serves as "not found".
                    If reader(0) IsNot DBNull.Value Then
                        REGISTRO = CInt(reader(0))
                    Else
                        REGISTRO = 0
                    End If
                Else
                    ' With several matching rows, only the first row the reader returns is used.
                    REGISTRO = 0
                End If
                reader.Close()
            End Using
        End Using

    End Function

    Public Shared Function SELECT_PESO(registro As Integer) As Decimal

        ' The caller must pass a REGISTRO that exists with a non-null PESO. Reading reader(0) when
        ' Read returned False, or converting a DBNull with CDec, throws.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT PESO FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                reader.Read()
                ' PESO is stored as REAL (single precision), so the Decimal returned carries the
                ' float's rounding rather than the exact value first passed to INSERT.
                SELECT_PESO = CDec(reader(0))
                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same precondition of an existing row. Rows created by INSERT always start with ANULADO =
    ''' False, so the value is not NULL for them.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(registro As Integer) As Boolean

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT ANULADO FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                reader.Read()
                SELECT_ANULADO = CBool(reader(0))
                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' NUMERO_BASCULA is a SMALLINT column, which maps directly to Short. A NULL value makes CShort
    ''' throw.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_BASCULA(registro As Integer) As Short

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT NUMERO_BASCULA FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                reader.Read()
                SELECT_NUMERO_BASCULA = CShort(reader(0))
                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' ISNULL turns the NULL from MAX over no rows into 0, so a scale with no tickets yields 0.
    ''' That lets callers add 1 to get the first number.
    ''' </summary>
    Public Shared Function ULTIMO_TIQUE(numero_bascula As Short) As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(NUMERO_TIQUE),0) FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                ' The Short is widened to Integer before being sent. SQL Server then compares the
                ' int parameter against the smallint column.
                cms.Parameters.AddWithValue("@NUMERO_BASCULA", CInt(numero_bascula))
                ULTIMO_TIQUE = CInt(cms.ExecuteScalar())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reports whether any ticket of the current CUIT still references the given item code. This is
    ''' the usage check a caller can make before altering or removing that code.
    ''' </summary>
    Public Shared Function EXISTE_MATERIA_PRIMA(codigo_materia_prima As String) As Boolean

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
                ' COUNT(*) returns an int, and CLng simply widens it. Any count above zero means
                ' the code is in use.
                If CLng(cms.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Rewrites the item code on every ticket of the current CUIT that uses codigo_viejo, inside
    ''' the caller's transaction. No rows matching is not an error. The new code must fit
    ''' NVARCHAR(12).
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(trs As SqlTransaction, codigo_viejo As String, codigo_nuevo As String)

        Using cms As SqlCommand = New SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET CODIGO_MATERIA_PRIMA = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_VIEJO", trs.Connection, trs)
            cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cms.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cms.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cms.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Requires an existing row. A NULL CODIGO_MATERIA_PRIMA comes back as an empty string, because
    ''' DBNull.ToString returns String.Empty.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_MATERIA_PRIMA(registro As Integer) As String

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT CODIGO_MATERIA_PRIMA FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                reader.Read()
                SELECT_CODIGO_MATERIA_PRIMA = reader(0).ToString()
                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same pattern as SELECT_CODIGO_MATERIA_PRIMA: the row must exist, and a NULL NUMERO_REMITO is
    ''' returned as an empty string.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_REMITO(registro As Integer) As String

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cms As SqlCommand = New SqlCommand("SELECT NUMERO_REMITO FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cms.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cms.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cms.ExecuteReader()
                reader.Read()
                SELECT_NUMERO_REMITO = reader(0).ToString()
                reader.Close()
            End Using
        End Using

    End Function

End Class
