' Stores and reads cost-allocation destination rows in the ASIENTOS_COSTOS_DESTINOS table, and can
' create that table with its key and indexes. Every statement filters or stamps rows with the
' shared mDB.REGISTRO_CUIT, so each call works only within whatever value that setting holds at
' the time. CREATE, INSERT, UPDATE and DELETE run on a transaction the caller supplies and never
' commit it. The EXISTE and SELECT functions open their own connection from
' mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue), so they run outside any caller transaction. A
' row is identified by (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO), and Integer.MinValue or an empty
' Date stand for NULL when data is written and when it is read.
Imports System.Data.SqlClient

Public Class oASIENTOS_COSTOS_DESTINOS

#Region "Atributos"

    ''' <summary>
    ''' Shared listing query. CLAVE_UNICA pads NUMERO_LOCAL to three digits and appends REGISTRO
    ''' unpadded: NUMERO_LOCAL 7 and REGISTRO 42 give RIGHT('000'+'7',3)+'42' = '00742'. The INNER
    ''' JOIN drops destinations whose concept row is missing. The LEFT JOINs keep rows that have no
    ''' movement type or cost center, and for those rows the description columns come back NULL.
    ''' </summary>
    Public Shared SQL As String = "SELECT ASIENTOS_COSTOS_DESTINOS.*, " & _
                                         "RIGHT('000' + LTRIM(STR(ASIENTOS_COSTOS_DESTINOS.NUMERO_LOCAL)), 3) + LTRIM(STR(ASIENTOS_COSTOS_DESTINOS.REGISTRO)) AS CLAVE_UNICA, " & _
                                         "TABLA_CENTROS_COSTO.CODIGO AS CODIGO_CENTRO_COSTO, TABLA_CENTROS_COSTO.DESCRIPCION AS DESCRIPCION_CENTRO_COSTO, " & _
                                         "TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, ASIENTOS_COSTOS_CONCEPTOS.UNIDAD_MEDIDA " & _
                                  "FROM ASIENTOS_COSTOS_DESTINOS " & _
                                  "INNER JOIN ASIENTOS_COSTOS_CONCEPTOS ON ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CUIT AND ASIENTOS_COSTOS_CONCEPTOS.NUMERO_LOCAL = ASIENTOS_COSTOS_DESTINOS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND ASIENTOS_COSTOS_CONCEPTOS.REGISTRO = ASIENTOS_COSTOS_DESTINOS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS " & _
                                  "LEFT JOIN TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS ON TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.TIPO = ASIENTOS_COSTOS_DESTINOS.TIPO_MOVIMIENTO " & _
                                  "LEFT JOIN TABLA_CENTROS_COSTO ON TABLA_CENTROS_COSTO.REGISTRO_CUIT = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CUIT AND TABLA_CENTROS_COSTO.REGISTRO = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CENTRO_COSTO"

#End Region

#Region "CREATE"

    ''' <summary>
    ''' Builds the table first and then its two indexes, all inside trs, because the indexes refer
    ''' to the table. It fails if the table already exists, and the caller's rollback undoes the
    ''' whole set.
    ''' </summary>
    Public Overloads Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' NUMERO_LOCAL columns are TINYINT to match the Byte parameters used throughout (0 to
        ' 255). CANTIDAD is REAL, a single-precision float, so Decimal quantities are stored with
        ' float rounding. F_MODI starts out NULL and is filled only by UPDATE.
        Dim consulta As String = "CREATE TABLE ASIENTOS_COSTOS_DESTINOS " & _
                            "(REGISTRO_CUIT INTEGER NOT NULL, " & _
                            "NUMERO_LOCAL TINYINT NOT NULL, " & _
                            "REGISTRO INTEGER NOT NULL, " & _
                            "NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS TINYINT, " & _
                            "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS INT, " & _
                            "TIPO_MOVIMIENTO TINYINT, " & _
                            "FECHA DATE, " & _
                            "NUMERO1_COMPROBANTE INT, " & _
                            "NUMERO2_COMPROBANTE INT, " & _
                            "DESCRIPCION_COMPROBANTE NVARCHAR(50), " & _
                            "REGISTRO_CENTRO_COSTO INT, " & _
                            "CANTIDAD REAL, " & _
                            "IMPORTE MONEY, " & _
                            "F_ALTA DATETIME, " & _
                            "F_MODI DATETIME, " & _
                            "USUARIO NVARCHAR(30), " & _
                            "FLAG_ARCHIVAR BIT, " & _
                            "NUMERO_TRANSMISION INT, " & _
                            "CONSTRAINT PK_ASIENTOS_COSTOS_DESTINOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

        Using cmd As New SqlCommand(consulta, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Both indexes lead with REGISTRO_CUIT because every lookup is scoped to it. They serve
        ' searches by cost center and by date within that scope.
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_COSTOS_DESTINOS_REGISTRO_CUIT_REGISTRO_CENTRO_COSTO ON ASIENTOS_COSTOS_DESTINOS (REGISTRO_CUIT ASC, REGISTRO_CENTRO_COSTO ASC)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_COSTOS_DESTINOS_REGISTRO_CUIT_FECHA ON ASIENTOS_COSTOS_DESTINOS (REGISTRO_CUIT ASC, FECHA ASC)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#Region "INSERT"

    ''' <summary>
    ''' Adds a row under the current mDB.REGISTRO_CUIT and mDB.P_NUMERO_LOCAL and returns its new
    ''' REGISTRO. The caller needs that number, together with the local, for a later UPDATE or
    ''' DELETE. Pass Nothing for fecha, or Integer.MinValue for a comprobante number, to store NULL.
    ''' The caller must commit trs.
    ''' </summary>
    Public Overloads Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction, _
                                            numero_local_asientos_costos_conceptos As Byte, _
                                            registro_asientos_costos_conceptos As Integer, _
                                            tipo_movimiento As mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM, _
                                            fecha As Date, _
                                            numero1_comprobante As Integer, _
                                            numero2_comprobante As Integer, _
                                            descripcion_comprobante As String, _
                                            registro_centro_costo As Integer, _
                                            cantidad As Decimal, _
                                            importe As Decimal _
                                            ) As Integer

        ' REGISTRO is numbered separately for each (REGISTRO_CUIT, NUMERO_LOCAL): it is the
        ' highest existing value plus one, so a max of 41 gives 42. UPDLOCK with HOLDLOCK keeps
        ' that key range locked until trs ends, so a concurrent insert for the same local waits
        ' instead of reading the same max and colliding on the primary key.
        Dim registro As Integer

        'Busco el numero de registro
        Using cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM ASIENTOS_COSTOS_DESTINOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)

            Dim reader As SqlDataReader = cmd.ExecuteReader
            ' A MAX aggregate returns one row even when nothing matches, with a NULL value in that
            ' case. So the first row in a local gets REGISTRO 1 through the DBNull branch.
            If reader.Read Then
                If Not IsDBNull(reader(0)) Then
                    registro = CInt(reader(0)) + 1
                Else
                    registro = 1
                End If
            Else
                registro = 1
            End If
            ' The reader must be closed before the INSERT below runs on the same connection,
            ' because a connection allows only one open reader unless multiple active result sets
            ' are enabled.
            reader.Close()
        End Using

        ' F_ALTA takes the client clock (Now) and F_MODI is left out, so it stays NULL. USUARIO
        ' comes from the shared mDB.USUARIO, and FLAG_ARCHIVAR always starts as True.
        Using cmd As New SqlCommand("INSERT INTO ASIENTOS_COSTOS_DESTINOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, TIPO_MOVIMIENTO, FECHA, NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE, DESCRIPCION_COMPROBANTE, REGISTRO_CENTRO_COSTO, CANTIDAD, IMPORTE, F_ALTA, USUARIO, FLAG_ARCHIVAR, NUMERO_TRANSMISION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, @TIPO_MOVIMIENTO, @FECHA, @NUMERO1_COMPROBANTE, @NUMERO2_COMPROBANTE, @DESCRIPCION_COMPROBANTE, @REGISTRO_CENTRO_COSTO, @CANTIDAD, @IMPORTE, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local_asientos_costos_conceptos)
            cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            ' Comparing with Nothing tests for the default Date value (midnight, 1 January of year
            ' 1). Only that exact value is written as NULL.
            If fecha <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA", fecha)
            Else
                cmd.Parameters.AddWithValue("@FECHA", DBNull.Value)
            End If
            ' Integer.MinValue is the marker for a missing comprobante number.
            ' SELECT_NUMERO1_COMPROBANTE and SELECT_NUMERO2_COMPROBANTE return the same marker for
            ' NULL, so the value round-trips.
            If numero1_comprobante <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", numero1_comprobante)
            Else
                cmd.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", DBNull.Value)
            End If
            If numero2_comprobante <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", numero2_comprobante)
            Else
                cmd.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION_COMPROBANTE", descripcion_comprobante)
            cmd.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", registro_centro_costo)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.Parameters.AddWithValue("@IMPORTE", importe)
            cmd.Parameters.AddWithValue("@F_ALTA", Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission counter is read through the same trs, so the counter read takes
            ' part in this transaction and rolls back with it.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            cmd.ExecuteNonQuery()
        End Using

        Return registro

    End Function

#End Region

#Region "UPDATE"

    ''' <summary>
    ''' Unlike INSERT, the local is passed in explicitly, so rows of any local under the current
    ''' REGISTRO_CUIT can be edited. The key columns are never changed. A key that matches no row
    ''' changes nothing and raises no error, because the affected-row count is not checked.
    ''' </summary>
    Public Overloads Shared Sub UPDATE(ByRef trs As SqlClient.SqlTransaction, _
                                       numero_local As Byte, _
                                       registro As Integer, _
                                       numero_local_asientos_costos_conceptos As Byte, _
                                       registro_asientos_costos_conceptos As Integer, _
                                       tipo_movimiento As mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM, _
                                       numero_referencia_movimiento As Integer, _
                                       fecha_comprobante As Date, _
                                       numero1_comprobante As Integer, _
                                       numero2_comprobante As Integer, _
                                       descripcion_comprobante As String, _
                                       registro_centro_costo As Integer, _
                                       cantidad As Decimal, _
                                       importe As Decimal _
                                       )

        ' Only the listed columns change. F_MODI is restamped with Now and USUARIO is overwritten,
        ' while F_ALTA, FLAG_ARCHIVAR and NUMERO_TRANSMISION keep the values INSERT gave them.
        Using cmd As New SqlCommand("UPDATE ASIENTOS_COSTOS_DESTINOS SET NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO, FECHA = @FECHA, NUMERO1_COMPROBANTE = @NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE = @NUMERO2_COMPROBANTE, DESCRIPCION_COMPROBANTE = @DESCRIPCION_COMPROBANTE, REGISTRO_CENTRO_COSTO = @REGISTRO_CENTRO_COSTO, CANTIDAD = @CANTIDAD, IMPORTE = @IMPORTE, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local_asientos_costos_conceptos)
            cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            ' Same NULL markers as INSERT: a default Date, and Integer.MinValue for either
            ' comprobante number.
            If fecha_comprobante <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA", fecha_comprobante)
            Else
                cmd.Parameters.AddWithValue("@FECHA", DBNull.Value)
            End If
            If numero1_comprobante <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", numero1_comprobante)
            Else
                cmd.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", DBNull.Value)
            End If
            If numero2_comprobante <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", numero2_comprobante)
            Else
                cmd.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION_COMPROBANTE", descripcion_comprobante)
            cmd.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", registro_centro_costo)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.Parameters.AddWithValue("@IMPORTE", importe)
            cmd.Parameters.AddWithValue("@F_MODI", Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Removes one row by its full key inside trs. No related rows are checked, and a key with no
    ''' match deletes nothing without error.
    ''' </summary>
    Public Overloads Shared Sub DELETE(trs As SqlTransaction, _
                                       numero_local As Byte, _
                                       registro As Integer _
                                       )

        ' This local SQL hides the shared SQL field only inside this method. The listing query is
        ' left unchanged.
        Dim SQL As String = "DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()

        End Using
    End Sub

#End Region

#Region "EXISTE"

    ''' <summary>
    ''' Reports whether any destination row with the Manual movement type points at the given
    ''' concept. NUMERO_LOCAL is not filtered, so rows from every local under the current
    ''' REGISTRO_CUIT count. CByte turns the enum into the TINYINT value stored in TIPO_MOVIMIENTO.
    ''' </summary>
    Public Overloads Shared Function EXISTE_TIPO_MOVIMIENTO_MANUAL(numero_local_asientos_costos_conceptos As Byte, registro_asientos_costos_conceptos As Integer _
                                                                   ) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT COUNT(*) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local_asientos_costos_conceptos)
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
                cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", CByte(mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual))
                ' COUNT(*) always returns exactly one integer, so ExecuteScalar is never Nothing
                ' here. Any count of 1 or more gives True.
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    Return True 	'Existe
                Else
                    Return False 	'NO existe!
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same test as EXISTE_TIPO_MOVIMIENTO_MANUAL but for any movement type. It is True as soon as
    ''' a single destination row from any local refers to the concept.
    ''' </summary>
    Public Overloads Shared Function EXISTE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(numero_local_asientos_costos_conceptos As Byte, registro_asientos_costos_conceptos As Integer _
                                                                               ) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT COUNT(*) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local_asientos_costos_conceptos)
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    Return True 	'Existe
                Else
                    Return False 	'NO existe!
                End If
            End Using
        End Using

    End Function

#End Region

#Region "SELECT"

    ''' <summary>
    ''' Returns NUMERO1_COMPROBANTE for one row, turning NULL into Integer.MinValue, the marker
    ''' INSERT and UPDATE treat as NULL. The result of Read is not checked: if no row matches,
    ''' reading Item(0) throws instead of returning the marker.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO1_COMPROBANTE(numero_local As Byte, registro As Integer) As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT NUMERO1_COMPROBANTE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                reader.Read()
                Dim numero1_comprobante As Integer
                ' The IsNot test works because DBNull.Value is the single DBNull instance, so a
                ' reference comparison is enough to detect NULL.
                If reader.Item(0) IsNot DBNull.Value Then
                    numero1_comprobante = CInt(reader.Item(0))
                Else
                    numero1_comprobante = Integer.MinValue
                End If
                reader.Close()
                Return numero1_comprobante
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Mirror of SELECT_NUMERO1_COMPROBANTE for the second number: it returns Integer.MinValue for
    ''' NULL and throws when the key has no row.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO2_COMPROBANTE(numero_local As Byte, registro As Integer) As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO2_COMPROBANTE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                reader.Read()
                Dim numero2_comprobante As Integer
                If reader.Item(0) IsNot DBNull.Value Then
                    numero2_comprobante = CInt(reader.Item(0))
                Else
                    numero2_comprobante = Integer.MinValue
                End If
                reader.Close()
                Return numero2_comprobante
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Builds a display number: NUMERO1 padded to five digits plus " - ", then NUMERO2 padded to
    ''' eight digits. For example, 3 and 1234 give "00003 - 00001234". If only NUMERO2 is set the
    ''' result is "00001234", if only NUMERO1 it is "00003 - " with the separator kept, and with
    ''' both NULL it is "".
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO_COMPROBANTE(numero_local As Byte, registro As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE FROM ASIENTOS_COSTOS_DESTINOS " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                reader.Read()
                Dim numero_comprobante As String
                ' The columns are read by name here rather than by position, so the order of the
                ' SELECT list does not matter for this function.
                If reader("NUMERO1_COMPROBANTE") IsNot DBNull.Value Then
                    numero_comprobante = Format(reader("NUMERO1_COMPROBANTE"), "00000") & " - "
                Else
                    numero_comprobante = ""
                End If
                If reader("NUMERO2_COMPROBANTE") IsNot DBNull.Value Then
                    numero_comprobante = numero_comprobante & Format(reader("NUMERO2_COMPROBANTE"), "00000000")
                End If
                reader.Close()
                Return numero_comprobante
            End Using
        End Using

    End Function

    ''' <summary>
    ''' NULL comes back as an empty string, because DBNull.ToString returns "". A key with no row
    ''' throws when Item(0) is read.
    ''' </summary>
    Public Overloads Shared Function SELECT_DESCRIPCION_COMPROBANTE(numero_local As Byte, registro As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT DESCRIPCION_COMPROBANTE FROM ASIENTOS_COSTOS_DESTINOS " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                reader.Read()
                Dim descripcion_comprobante As String = reader.Item(0).ToString
                reader.Close()
                Return descripcion_comprobante
            End Using
        End Using

    End Function

    ''' <summary>
    ''' CANTIDAD is stored as REAL, so the reader gives a single-precision value that CDec widens to
    ''' Decimal. A NULL quantity makes CDec throw, as does a key that matches no row.
    ''' </summary>
    Public Overloads Shared Function SELECT_CANTIDAD(numero_local As Byte, registro As Integer) As Decimal

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT CANTIDAD FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' Here the reader is also in a Using block, so it is disposed even if the
                ' conversion below throws.
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    reader.Read()
                    Dim cantidad As Decimal = CDec(reader.Item(0))
                    reader.Close()
                    Return cantidad
                End Using
            End Using
        End Using

    End Function


    ''' <summary>
    ''' True when the given delivery-note item (VENTAS_REMITOS_ITEMS key: local and registro under
    ''' the current REGISTRO_CUIT) leads, through its concept, to at least one destination row. The
    ''' path runs item to ASIENTOS_COSTOS_CONCEPTOS by concept REGISTRO, then concept to
    ''' destinations by the concept's local and registro.
    ''' </summary>
    Public Overloads Shared Function EXISTE_REMITO(numero_local_remito As Byte, registro_remito As Integer) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim consulta As String = "SELECT COUNT(*) FROM ASIENTOS_COSTOS_DESTINOS " & _
                                "INNER JOIN ASIENTOS_COSTOS_CONCEPTOS ON ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CUIT AND ASIENTOS_COSTOS_CONCEPTOS.NUMERO_LOCAL = ASIENTOS_COSTOS_DESTINOS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND ASIENTOS_COSTOS_CONCEPTOS.REGISTRO = ASIENTOS_COSTOS_DESTINOS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS " & _
                                "INNER JOIN VENTAS_REMITOS_ITEMS ON VENTAS_REMITOS_ITEMS.REGISTRO_CUIT = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT AND VENTAS_REMITOS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO " & _
                                "WHERE VENTAS_REMITOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND VENTAS_REMITOS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND VENTAS_REMITOS_ITEMS.REGISTRO = @REGISTRO"
            ' The NUMERO_LOCAL and REGISTRO parameters filter the delivery-note item, not the
            ' destination rows, so the count covers every destination of that item's concept.
            Using cmd As New SqlClient.SqlCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
                cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    Return True 	'Existe
                Else
                    Return False 	'NO existe!
                End If
            End Using
        End Using

    End Function

#End Region

End Class
