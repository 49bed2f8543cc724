' Keeps production orders in ORDENES_PRODUCCION, scoped to the shared REGISTRO_CUIT value. Methods
' that change data take the caller's transaction. The SELECT_ readers each open their own
' connection and read one column of one order. INSERT numbers orders per REGISTRO_CUIT by locking
' and reading the current maximum REGISTRO within that transaction. Integer.MinValue marks an
' absent NUMERO1 or NUMERO2 both when writing and when reading back, so the value survives a round
' trip. CACULAR_ORDENES_PRODUCCION_ITEMS expands an item's structure into requirement rows of the
' typed dataset, scaled by the order quantity.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetORDENES_PRODUCCION

Public Class oORDENES_PRODUCCION

    ''' <summary>
    ''' Returns every column of every order and has no WHERE clause of its own.
    ''' </summary>
    Public Shared ReadOnly Property SQL As String
        Get
            Return "SELECT ORDENES_PRODUCCION.* FROM ORDENES_PRODUCCION"
        End Get
    End Property

    ''' <summary>
    ''' The key is (REGISTRO_CUIT, REGISTRO), so order numbers only need to be unique within one
    ''' REGISTRO_CUIT. CANTIDAD and CANTIDAD_PRODUCIDA are REAL columns, while the methods here pass
    ''' and return Decimal and rely on conversion between the two.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

        Dim sentencia As String
        sentencia = "CREATE TABLE ORDENES_PRODUCCION " & _
              "(REGISTRO_CUIT INTEGER NOT NULL, " & _
              "REGISTRO INTEGER NOT NULL, " & _
              "FECHA DATETIME, " & _
              "NUMERO1 SMALLINT, " & _
              "NUMERO2 INT, " & _
              "CODIGO NVARCHAR(12), " & _
              "DESCRIPCION NVARCHAR(255), " & _
              "UNIDAD_MEDIDA NVARCHAR(30), " & _
              "CANTIDAD REAL, " & _
              "CANTIDAD_PRODUCIDA REAL, " & _
              "FECHA_INICIO DATETIME, " & _
              "FECHA_TERMINACION DATETIME, " & _
              "OBSERVACIONES NVARCHAR(255), " & _
              "ESTADO TINYINT, " & _
              "ANULADO BIT, " & _
              "BORRADO BIT, " & _
              "F_ALTA DATETIME, " & _
              "F_MODI DATETIME, " & _
              "F_BORR DATETIME, " & _
              "USUARIO NVARCHAR(30), " & _
              "FLAG_ARCHIVAR BIT, " & _
              "CONSTRAINT PK_ORDENES_PRODUCCION PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

        Using cmd As New SqlCommand(sentencia, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns the REGISTRO number assigned to the new order. Both steps run on trs. Number
    ''' assignment and insert therefore commit together, and the lock taken in the first step lasts
    ''' until the caller ends the transaction. Besides the given fields, the row starts with
    ''' CANTIDAD_PRODUCIDA 0, ESTADO 1, ANULADO and BORRADO false, FLAG_ARCHIVAR true, F_ALTA set to
    ''' now and USUARIO from the shared value. F_MODI and F_BORR are left null.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, _
                                  ByVal fecha As Date, _
                                  ByVal numero1 As Integer, _
                                  ByVal numero2 As Integer, _
                                  ByVal codigo As String, _
                                  ByVal descripcion As String, _
                                  ByVal unidad_medida As String, _
                                  ByVal cantidad As Decimal, _
                                  ByVal fecha_inicio As Date, _
                                  ByVal fecha_terminacion As Date, _
                                  ByVal observaciones As String, _
                                  ByVal dsORDENES_PRODUCCION As DataSetORDENES_PRODUCCION) As Integer

        'OBTENGO EL REGISTRO
        Dim registro As Integer
        ' HOLDLOCK keeps the range for this REGISTRO_CUIT locked until the transaction ends, and
        ' UPDLOCK makes a second transaction running the same query wait. Two concurrent inserts
        ' therefore cannot read the same maximum and both take the next number.
        Using cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM ORDENES_PRODUCCION WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            Dim reader As SqlDataReader = cmd.ExecuteReader
            If reader.Read = True Then
                ' MAX over no rows still returns one row holding NULL, which starts numbering at
                ' 1. Otherwise the next number is one more than the highest, so a maximum of 41
                ' gives 42.
                If IsDBNull(reader.Item(0)) = False Then registro = CInt(reader.Item(0)) + 1 Else registro = 1
            Else
                registro = 1
            End If
            ' The reader must be closed before the INSERT command runs. A connection without
            ' multiple active result sets allows only one open reader.
            reader.Close()
        End Using

        'INSERTO EL REGISTRO
        Using cmd As New SqlCommand("INSERT INTO ORDENES_PRODUCCION " & _
                                    "(REGISTRO_CUIT, " & _
                                    "REGISTRO, " & _
                                    "FECHA, NUMERO1, NUMERO2, " & _
                                    "CODIGO, DESCRIPCION, UNIDAD_MEDIDA, CANTIDAD, CANTIDAD_PRODUCIDA, " & _
                                    "FECHA_INICIO, FECHA_TERMINACION, OBSERVACIONES, " & _
                                    "ESTADO, ANULADO, BORRADO, " & _
                                    "F_ALTA, " & _
                                    "USUARIO, " & _
                                    "FLAG_ARCHIVAR " & _
                                    ") VALUES (" & _
                                    "@REGISTRO_CUIT, " & _
                                    "@REGISTRO, " & _
                                    "@FECHA, @NUMERO1, @NUMERO2, " & _
                                    "@CODIGO, @DESCRIPCION, @UNIDAD_MEDIDA, @CANTIDAD, @CANTIDAD_PRODUCIDA, " & _
                                    "@FECHA_INICIO, @FECHA_TERMINACION, @OBSERVACIONES, " & _
                                    "@ESTADO, @ANULADO, @BORRADO, " & _
                                    "@F_ALTA, " & _
                                    "@USUARIO, " & _
                                    "@FLAG_ARCHIVAR)", trs.Connection, trs)

            'PARAMETROS
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' Integer.MinValue is sent as NULL. For example, numero1 = Integer.MinValue stores
            ' NULL, while numero1 = 3 stores 3.
            If numero1 <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO1", numero1) Else cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
            If numero2 <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO2", numero2) Else cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            ' With nothing produced yet, the whole CANTIDAD counts as pending in
            ' SELECT_CANTIDAD_ORDENES.
            cmd.Parameters.AddWithValue("@CANTIDAD_PRODUCIDA", 0)
            cmd.Parameters.AddWithValue("@FECHA_INICIO", fecha_inicio)
            cmd.Parameters.AddWithValue("@FECHA_TERMINACION", fecha_terminacion)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.Parameters.AddWithValue("@ESTADO", 1)
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            ' F_ALTA takes the clock of the machine running this code, not the database server's
            ' clock.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)

            'EJECUTO
            cmd.ExecuteNonQuery()

        End Using

        Return registro

    End Function

    ''' <summary>
    ''' Overwrites the editable fields of order registro and stamps F_MODI and USUARIO.
    ''' CANTIDAD_PRODUCIDA, ESTADO, ANULADO, BORRADO, F_ALTA and FLAG_ARCHIVAR are left as they
    ''' were. If registro does not exist under the current REGISTRO_CUIT, no row is affected and no
    ''' error is raised.
    ''' </summary>
    Public Shared Sub UPDATE(ByRef trs As SqlTransaction,
                             ByVal registro As Integer,
                             ByVal fecha As Date,
                             ByVal numero1 As Integer,
                             ByVal numero2 As Integer,
                             ByVal codigo As String,
                             ByVal descripcion As String,
                             ByVal unidad_medida As String,
                             ByVal cantidad As Decimal,
                             ByVal fecha_inicio As Date,
                             ByVal fecha_terminacion As Date,
                             ByVal observaciones As String,
                             ByVal dsORDENES_PRODUCCION As DataSetORDENES_PRODUCCION)

        Dim sentencia As String
        sentencia = "UPDATE ORDENES_PRODUCCION SET " &
              "FECHA = @FECHA, " & _
              "NUMERO1 = @NUMERO1, " & _
              "NUMERO2 = @NUMERO2, " & _
              "CODIGO = @CODIGO, " & _
              "DESCRIPCION = @DESCRIPCION, " & _
              "UNIDAD_MEDIDA = @UNIDAD_MEDIDA, " & _
              "CANTIDAD = @CANTIDAD, " & _
              "FECHA_INICIO = @FECHA_INICIO, " & _
              "FECHA_TERMINACION = @FECHA_TERMINACION, " & _
              "OBSERVACIONES = @OBSERVACIONES, " & _
              "F_MODI = @F_MODI, " & _
              "USUARIO = @USUARIO " & _
              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
              "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sentencia, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' Uses the same Integer.MinValue-to-NULL rule as INSERT, so an edit keeps an absent
            ' number absent.
            If numero1 <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO1", numero1) Else cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
            If numero2 <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO2", numero2) Else cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.Parameters.AddWithValue("@FECHA_INICIO", fecha_inicio)
            cmd.Parameters.AddWithValue("@FECHA_TERMINACION", fecha_terminacion)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            'EJECUTO LA SENTENCIA
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Removes the row itself rather than setting its BORRADO or F_BORR columns. A missing registro
    ''' affects no rows and does not raise an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                             ByVal registro As Integer)

        Dim sentencia As String
        sentencia = "DELETE FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sentencia, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#Region "SELECT"

    ''' <summary>
    ''' Gives 0 when the REGISTRO_CUIT has no orders, whereas INSERT starts numbering at 1. This
    ''' read takes none of INSERT's locks and runs outside any transaction, so another insert can
    ''' change the maximum after it returns.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer

        Dim max_registro As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                Dim reader As SqlDataReader = cmd.ExecuteReader
                If reader.Read = True Then
                    If IsDBNull(reader.Item(0)) = False Then
                        max_registro = CType(reader.Item(0), Integer)
                    Else
                        max_registro = 0
                    End If
                Else
                    max_registro = 0
                End If
                reader.Close()
            End Using
        End Using

        Return max_registro

    End Function

    ''' <summary>
    ''' The result of Read is not checked, so a registro with no row makes reader.Item throw. A NULL
    ''' CODIGO comes back as an empty string, because DBNull converts to an empty string.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal registro As Integer) As String

        Dim codigo As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader
                reader.Read()
                codigo = reader.Item(0).ToString
                reader.Close()
            End Using
        End Using

        Return codigo

    End Function

    ''' <summary>
    ''' Follows the same pattern as SELECT_CODIGO: a missing row throws, and a NULL DESCRIPCION
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String

        Dim descripcion As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader
                reader.Read()
                descripcion = reader.Item(0).ToString
                reader.Close()
            End Using
        End Using

        Return descripcion

    End Function

    ''' <summary>
    ''' Follows the same pattern as SELECT_CODIGO, reading UNIDAD_MEDIDA.
    ''' </summary>
    Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal registro As Integer) As String

        Dim unidad_medida As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT UNIDAD_MEDIDA FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader
                reader.Read()
                unidad_medida = reader.Item(0).ToString
                reader.Close()
            End Using
        End Using

        Return unidad_medida

    End Function

    ''' <summary>
    ''' The REAL value is converted to Decimal by CType. A NULL CANTIDAD cannot be converted and
    ''' raises InvalidCastException, and a missing row throws when Item is read.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD(ByVal registro As Integer) As Decimal

        Dim cantidad As Decimal
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CANTIDAD FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Using reader As SqlDataReader = cmd.ExecuteReader
                    reader.Read()
                    cantidad = CType(reader.Item(0), Decimal)
                    reader.Close()
                End Using
            End Using
        End Using

        Return cantidad

    End Function

    ''' <summary>
    ''' A NULL NUMERO1 is returned as Integer.MinValue, the same marker INSERT and UPDATE turn back
    ''' into NULL. Otherwise the SMALLINT value arrives as an Object holding a Short and is
    ''' converted implicitly on assignment.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Integer
        Dim numero1 As Integer

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sentencia As String
            sentencia = "SELECT NUMERO1 FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String)
            Using cmd As New SqlCommand(sentencia, cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader

                reader.Read()
                If reader.Item(0) IsNot DBNull.Value Then
                    numero1 = reader.Item(0)
                Else
                    numero1 = Integer.MinValue
                End If
                reader.Close()
            End Using
        End Using

        Return numero1
    End Function

    ''' <summary>
    ''' Mirrors SELECT_NUMERO1 for the INT column NUMERO2, with NULL returned as Integer.MinValue.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer

        Dim numero2 As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO2 FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader

                reader.Read()
                If reader.Item(0) IsNot DBNull.Value Then
                    numero2 = reader.Item(0)
                Else
                    numero2 = Integer.MinValue
                End If
                reader.Close()
            End Using
        End Using

        Return numero2
    End Function

    ''' <summary>
    ''' Builds a text of the form NUMERO1 padded to five digits, then " - ", then NUMERO2 padded to
    ''' eight digits. For example, 3 and 1234 give "00003 - 00001234". If NUMERO1 is NULL only the
    ''' NUMERO2 part remains ("00001234"), and if both are NULL the result is empty. Padding never
    ''' shortens a number: a NUMERO2 of 123456789 prints all nine digits.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_COMPROBANTE(ByVal registro As Integer) As String
        Dim numero_comprobante As String = ""
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO1, NUMERO2 FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader

                reader.Read()

                If reader.Item("NUMERO1") IsNot DBNull.Value Then
                    numero_comprobante &= Format(reader.Item("NUMERO1"), "00000") & " - "
                Else
                    numero_comprobante = ""
                End If

                If reader.Item("NUMERO2") IsNot DBNull.Value Then
                    numero_comprobante &= Format(reader.Item("NUMERO2"), "00000000")
                End If

                reader.Close()
            End Using
        End Using

        Return numero_comprobante
    End Function

    Public Shared Function SELECT_OBSERVACIONES(ByVal registro As Integer) As String

        Dim observaciones As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT OBSERVACIONES FROM ORDENES_PRODUCCION WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) & " AND REGISTRO = " & CType(registro, String), cnn)
                Dim reader As SqlDataReader = cmd.ExecuteReader
                reader.Read()
                observaciones = reader.Item(0).ToString
                reader.Close()
            End Using
        End Using

        Return observaciones

    End Function

#End Region

#Region "AUXILIARES"

    ''' <summary>
    ''' Clears the requirement table first, so each call replaces the earlier results instead of
    ''' adding to them. Only the direct structure rows of codigo are read. A component that has its
    ''' own structure is listed as one line, not expanded. If codigo has no structure rows, the
    ''' table ends up empty. Every requirement gets the same fecha_necesidad.
    ''' </summary>
    Public Shared Sub CACULAR_ORDENES_PRODUCCION_ITEMS(ByVal codigo As String,
                                                       ByVal cantidad As Decimal,
                                                       ByVal fecha_necesidad As Date,
                                                       ByVal dsORDENES_PRODUCCION As DataSetORDENES_PRODUCCION)

        'VACIO LA TABLA DE LOS REQUERIMIENTOS
        dsORDENES_PRODUCCION.ORDENES_PRODUCCION_REQUERIMIENTOS.Rows.Clear()

        'OBTENGO LOS ITEMS DE LA ESTRUCTURA PASADA
        Dim dtCOMPRAS As New DataTable
        ' Given a connection string, the adapter opens and closes its own connection inside Fill,
        ' so this runs outside any caller transaction.
        Using da As New SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_ESTRUCTURA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
            da.Fill(dtCOMPRAS)
        End Using

        'RECORRO CADA ITEM Y LO AGREGO A LOS REQUERIMIENTOS
        For Each drCOMPRAS As DataRow In dtCOMPRAS.Rows
            Dim drPEDIDOS_REQUERIMIENTOS As DataSetORDENES_PRODUCCION.ORDENES_PRODUCCION_REQUERIMIENTOSRow = dsORDENES_PRODUCCION.ORDENES_PRODUCCION_REQUERIMIENTOS.NewORDENES_PRODUCCION_REQUERIMIENTOSRow
            With drPEDIDOS_REQUERIMIENTOS
                .CODIGO = drCOMPRAS("CODIGO_MATERIA_PRIMA").ToString
                ' Each component costs two more lookups, one for its description and one for its
                ' unit, both keyed by CODIGO_MATERIA_PRIMA.
                .DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(drCOMPRAS("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                .UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(drCOMPRAS("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                ' The structure quantity is taken per unit of the finished item. An order of 10
                ' units with a structure CANTIDAD of 2.5 needs 25. A NULL structure CANTIDAD
                ' raises InvalidCastException.
                .CANTIDAD = cantidad * CType(drCOMPRAS("CANTIDAD"), Decimal)
                .FECHA_NECESIDAD = fecha_necesidad
                dsORDENES_PRODUCCION.ORDENES_PRODUCCION_REQUERIMIENTOS.AddORDENES_PRODUCCION_REQUERIMIENTOSRow(drPEDIDOS_REQUERIMIENTOS)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Renames item codigo_viejo to codigo_nuevo in every order under the current REGISTRO_CUIT. It
    ''' runs on trs, so the change commits or rolls back with the caller's other statements. No
    ''' match simply updates nothing.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)

        Using cmd As New SqlCommand("UPDATE ORDENES_PRODUCCION SET CODIGO = @CODIGO_NUEVO " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Adds up the quantity still to be produced for codigo over orders whose FECHA_TERMINACION
    ''' falls in the inclusive range. For example, an order of 100 with 40 produced and an order of
    ''' 50 with none produced give 60 + 50 = 110. ISNULL turns an empty match into 0. Orders are
    ''' counted whatever their ESTADO, ANULADO or BORRADO values. A FECHA_TERMINACION with a time of
    ''' day later than fecha_hasta's time is left out.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD_ORDENES(ByVal codigo As String,
                                                   ByVal fecha_desde As Date,
                                                   ByVal fecha_hasta As Date) As Decimal

        Dim cantidad As Decimal
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT ISNULL(SUM(CANTIDAD - CANTIDAD_PRODUCIDA), 0) FROM ORDENES_PRODUCCION " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                        "AND CODIGO = @CODIGO " &
                                        "AND FECHA_TERMINACION >= @FECHA_DESDE " &
                                        "AND FECHA_TERMINACION <= @FECHA_HASTA", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                ' SUM over REAL columns yields a float, which CType converts to Decimal.
                cantidad = CType(cmd.ExecuteScalar(), Decimal)

            End Using
        End Using

        Return cantidad

    End Function

    ''' <summary>
    ''' When no row matches, ExecuteScalar returns Nothing and CType turns it into the default Date
    ''' value rather than raising an error. A NULL FECHA comes back as DBNull and raises
    ''' InvalidCastException.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal registro As Integer) As Date

        Dim fecha As Date
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT FECHA FROM ORDENES_PRODUCCION " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                fecha = CType(cmd.ExecuteScalar(), Date)

            End Using
        End Using

        Return fecha

    End Function

#End Region

End Class
