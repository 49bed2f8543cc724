''' <summary>
''' Stores and reads purchase vouchers in the VALES_COMPRA table, where every row is keyed by the
''' pair REGISTRO_CUIT and REGISTRO and every statement here is filtered by mDB.REGISTRO_CUIT.
''' Writes (INSERT, UPDATE, the flag and amount setters, DELETE) run on the caller's SqlTransaction,
''' so the caller decides when they commit. Most single-value readers instead open their own
''' connection to oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL and do not take part in that
''' transaction. Vouchers can point at other vouchers through REGISTRO_PRIMITIVO and
''' REGISTRO_ORIGINAL; INSERT fills these links, the SQL property resolves them to serie and number,
''' and the EXISTE_REGISTRO_* checks search them in reverse. Integer.MinValue is the shared "no
''' link" value between INSERT and SELECT_REGISTRO_ORIGINAL / SELECT_REGISTRO_PRIMITIVO.
''' </summary>
Public Class oVALES_COMPRA

    ''' <summary>
    ''' Base query for listing vouchers, with no WHERE or ORDER BY clause. The INNER JOIN on client
    ''' means a voucher whose (REGISTRO_CUIT, NUMERO_CLIENTE) has no TABLA_CLIENTES row is left out
    ''' entirely. VALES_COMPRA is joined to itself twice, under the aliases PRIMITIVO and ORIGINAL,
    ''' with LEFT JOINs, so a voucher with a NULL link still appears, with NULL SERIE_/NUMERO_
    ''' columns. Because the unaliased columns come from VALES_COMPRA.*, any filter appended later
    ''' must qualify shared names such as REGISTRO_CUIT or NUMERO with a table name.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT " &
                "VALES_COMPRA.*, " &
                "TABLA_CLIENTES.NOMBRE, " &
                "TABLA_CLIENTES.TIPO_DOCUMENTO, " &
                "TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " &
                "TABLA_CLIENTES.NUMERO_DOCUMENTO, " &
                "VALES_COMPRA_PRIMITIVO.SERIE AS SERIE_PRIMITIVO, " &
                "VALES_COMPRA_PRIMITIVO.NUMERO AS NUMERO_PRIMITIVO, " &
                "VALES_COMPRA_ORIGINAL.SERIE AS SERIE_ORIGINAL, " &
                "VALES_COMPRA_ORIGINAL.NUMERO AS NUMERO_ORIGINAL " &
            "FROM VALES_COMPRA " &
            "INNER JOIN TABLA_CLIENTES ON " &
                "TABLA_CLIENTES.REGISTRO_CUIT = VALES_COMPRA.REGISTRO_CUIT AND " &
                "TABLA_CLIENTES.NUMERO = VALES_COMPRA.NUMERO_CLIENTE " &
            "LEFT JOIN VALES_COMPRA AS VALES_COMPRA_PRIMITIVO ON " &
                "VALES_COMPRA_PRIMITIVO.REGISTRO_CUIT = VALES_COMPRA.REGISTRO_CUIT AND " &
                "VALES_COMPRA_PRIMITIVO.REGISTRO = VALES_COMPRA.REGISTRO_PRIMITIVO " &
            "LEFT JOIN VALES_COMPRA AS VALES_COMPRA_ORIGINAL ON " &
                "VALES_COMPRA_ORIGINAL.REGISTRO_CUIT = VALES_COMPRA.REGISTRO_CUIT AND " &
                "VALES_COMPRA_ORIGINAL.REGISTRO = VALES_COMPRA.REGISTRO_ORIGINAL " &
             "LEFT JOIN TIPOS_DOCUMENTO ON " &
                "TIPOS_DOCUMENTO.TIPO = TABLA_CLIENTES.TIPO_DOCUMENTO"
        End Get
    End Property

    ''' <summary>
    ''' Creates the table on the caller's transaction. The primary key is the pair (REGISTRO_CUIT,
    ''' REGISTRO), so REGISTRO numbers restart for each REGISTRO_CUIT, which is how INSERT computes
    ''' them. No foreign keys are declared, so the PRIMITIVO and ORIGINAL links are not enforced by
    ''' the database. SQL Server raises an error if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE VALES_COMPRA (" &
              "REGISTRO_CUIT INTEGER NOT NULL, " &
              "REGISTRO INTEGER NOT NULL, " &
              "NUMERO_CLIENTE INT, " &
              "FECHA DATETIME, " &
              "SERIE NVARCHAR(1), " &
              "NUMERO INT, " &
              "IMPORTE MONEY, " &
              "IMPORTE_PAGADO MONEY, " &
              "IMPORTE_USADO MONEY, " &
              "OBSERVACIONES NVARCHAR(160), " &
              "REGISTRO_PRIMITIVO INTEGER, " &
              "REGISTRO_ORIGINAL INTEGER, " &
              "IMPRESO BIT, " &
              "NUMERO_UNIDAD_NEGOCIO TINYINT, " &
              "ANULADO BIT, " &
              "BORRADO BIT, " &
              "F_ALTA DATETIME, " &
              "F_MODI DATETIME, " &
              "F_BORR DATETIME, " &
              "USUARIO NVARCHAR(30), " &
              "CONSTRAINT PK_VALES_COMPRA PRIMARY KEY (REGISTRO_CUIT, REGISTRO)" &
          ")"


        ' The command is bound to both the transaction's connection and the transaction itself;
        ' SqlClient rejects a command on a connection with an open transaction unless the
        ' Transaction is set.
        Using cmd As New SqlClient.SqlCommand(SQL,
                                              trs.Connection,
                                              trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds a voucher and returns its new REGISTRO. The key is computed here as current maximum
    ''' plus one rather than by an identity column, so the read and the write must happen in the
    ''' same transaction. Integer.MinValue for registro_primitivo or registro_original and 0 for
    ''' numero_unidad_negocio mean "not given". IMPRESO, ANULADO and BORRADO always start as False,
    ''' and F_MODI and F_BORR are left NULL.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction,
                                  ByVal numero_cliente As Integer,
                                  ByVal fecha As Date,
                                  ByVal serie As String,
                                  ByVal numero As Integer,
                                  ByVal importe As Decimal,
                                  ByVal importe_pagado As Decimal,
                                  ByVal importe_usado As Decimal,
                                  ByVal observaciones As String,
                                  ByVal registro_primitivo As Integer,
                                  ByVal registro_original As Integer,
                                  ByVal numero_unidad_negocio As Byte) As Integer

        Dim registro As Integer
        ' UPDLOCK with HOLDLOCK keeps a lock on the range read for this REGISTRO_CUIT until the
        ' transaction ends, so a second concurrent INSERT blocks here instead of reading the same
        ' maximum and colliding on the primary key.
        Using cmd_read As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM VALES_COMPRA WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT",
                                                   trs.Connection,
                                                   trs)
            cmd_read.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' ISNULL turns an empty set into 0, so the first voucher for a REGISTRO_CUIT gets
            ' REGISTRO 1; with an existing maximum of 41 the new row gets 42.
            registro = CInt(cmd_read.ExecuteScalar) + 1
        End Using

        Using cmd_write As New SqlClient.SqlCommand("INSERT INTO VALES_COMPRA " &
                                                    "(REGISTRO_CUIT, REGISTRO, NUMERO_CLIENTE, FECHA, SERIE, NUMERO, " &
                                                    "IMPORTE, IMPORTE_PAGADO, IMPORTE_USADO, OBSERVACIONES, REGISTRO_PRIMITIVO, REGISTRO_ORIGINAL, IMPRESO, NUMERO_UNIDAD_NEGOCIO, " &
                                                    "ANULADO, BORRADO, F_ALTA, USUARIO) " &
                                                    "VALUES (@REGISTRO_CUIT, @REGISTRO, @NUMERO_CLIENTE, @FECHA, @SERIE, @NUMERO, " &
                                                    "@IMPORTE, @IMPORTE_PAGADO, @IMPORTE_USADO, @OBSERVACIONES, " &
                                                    "@REGISTRO_PRIMITIVO, @REGISTRO_ORIGINAL, @IMPRESO, @NUMERO_UNIDAD_NEGOCIO, " &
                                                    "@ANULADO, @BORRADO, @F_ALTA, @USUARIO)",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            cmd_write.Parameters.AddWithValue("@SERIE", serie)
            cmd_write.Parameters.AddWithValue("@NUMERO", numero)
            cmd_write.Parameters.AddWithValue("@FECHA", fecha)
            cmd_write.Parameters.AddWithValue("@IMPORTE", importe)
            cmd_write.Parameters.AddWithValue("@IMPORTE_PAGADO", 0)
            cmd_write.Parameters.AddWithValue("@IMPORTE_USADO", 0)
            cmd_write.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' Without a given original, the row points at itself: inserting as REGISTRO 42 stores
            ' REGISTRO_ORIGINAL = 42. As a result, REGISTRO_ORIGINAL is never NULL for rows added
            ' here, and EXISTE_REGISTRO_ORIGINAL(42) finds at least this row.
            If registro_original <> Integer.MinValue Then
                cmd_write.Parameters.AddWithValue("@REGISTRO_ORIGINAL", registro_original)
            Else
                cmd_write.Parameters.AddWithValue("@REGISTRO_ORIGINAL", registro)
            End If
            ' Unlike the original link, a missing primitive link is stored as NULL, which the
            ' PRIMITIVO LEFT JOIN and SELECT_REGISTRO_PRIMITIVO turn back into NULL columns and
            ' Integer.MinValue respectively.
            If registro_primitivo <> Integer.MinValue Then
                cmd_write.Parameters.AddWithValue("@REGISTRO_PRIMITIVO", registro_primitivo)
            Else
                cmd_write.Parameters.AddWithValue("@REGISTRO_PRIMITIVO", DBNull.Value)
            End If
            cmd_write.Parameters.AddWithValue("@IMPRESO", False)
            ' Byte 0 is stored as NULL, so only unit numbers 1 to 255 reach the TINYINT column.
            If numero_unidad_negocio <> 0 Then
                cmd_write.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd_write.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            cmd_write.Parameters.AddWithValue("@ANULADO", False)
            cmd_write.Parameters.AddWithValue("@BORRADO", False)
            ' F_ALTA uses the client machine's local clock, not the server's, as do F_MODI in
            ' UPDATE and the other timestamps written here.
            cmd_write.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd_write.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd_write.ExecuteNonQuery()
        End Using

        ' The caller needs this value to address the row later, since every other method here
        ' locates a voucher by REGISTRO.
        Return registro

    End Function

    ''' <summary>
    ''' Rewrites the editable fields of one voucher and stamps F_MODI and USUARIO. It leaves
    ''' REGISTRO_PRIMITIVO, REGISTRO_ORIGINAL, IMPRESO, ANULADO, BORRADO and F_ALTA unchanged; those
    ''' have their own setters or are fixed at insert. A registro that matches no row affects zero
    ''' rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction,
                             ByVal numero_cliente As Integer,
                             ByVal registro As Integer,
                             ByVal fecha As Date,
                             ByVal serie As String,
                             ByVal numero As Integer,
                             ByVal importe As Decimal,
                             ByVal importe_pagado As Decimal,
                             ByVal importe_usado As Decimal,
                             ByVal observaciones As String,
                             ByVal numero_unidad_negocio As Byte)

        Using cmd_write As New SqlClient.SqlCommand("UPDATE VALES_COMPRA " &
                                                    "SET NUMERO_CLIENTE = @NUMERO_CLIENTE, " &
                                                        "FECHA = @FECHA, " &
                                                        "SERIE = @SERIE, " &
                                                        "NUMERO = @NUMERO, " &
                                                        "IMPORTE = @IMPORTE, " &
                                                        "IMPORTE_PAGADO = @IMPORTE_PAGADO, " &
                                                        "IMPORTE_USADO = @IMPORTE_USADO, " &
                                                        "OBSERVACIONES = @OBSERVACIONES, " &
                                                        "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, " &
                                                        "F_MODI = @F_MODI, " &
                                                        "USUARIO = @USUARIO " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                    "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            cmd_write.Parameters.AddWithValue("@SERIE", serie)
            cmd_write.Parameters.AddWithValue("@NUMERO", numero)
            cmd_write.Parameters.AddWithValue("@FECHA", fecha)
            cmd_write.Parameters.AddWithValue("@IMPORTE", importe)
            cmd_write.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado)
            cmd_write.Parameters.AddWithValue("@IMPORTE_USADO", importe_usado)
            cmd_write.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' Same encoding as INSERT: 0 clears the business unit to NULL.
            If numero_unidad_negocio <> 0 Then
                cmd_write.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd_write.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            cmd_write.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd_write.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd_write.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns the highest NUMERO used within one serie for the current REGISTRO_CUIT, or 0 when
    ''' the serie has none. It runs on the caller's transaction with no lock hints, unlike the key
    ''' read in INSERT.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_NUMERO(ByVal trs As SqlClient.SqlTransaction,
                                                ByVal serie As String) As Integer
        Dim numero As Integer
        Dim SQL As String = "SELECT ISNULL(MAX(NUMERO), 0) FROM VALES_COMPRA " &
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND SERIE = @SERIE"
        Using cmd_read As New SqlClient.SqlCommand(SQL,
                                                   trs.Connection,
                                                   trs)
            cmd_read.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_read.Parameters.AddWithValue("@SERIE", serie)
            numero = CInt(cmd_read.ExecuteScalar)
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' Looks up the client number of one voucher on a separate connection. A NULL NUMERO_CLIENTE
    ''' comes back as Integer.MinValue, the same "absent" value used elsewhere in this class.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CLIENTE(ByVal registro As Integer) As Integer
        Dim numero As Integer
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_CLIENTE " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not checked, so the row is assumed to exist before Item(0)
                ' is accessed.
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    numero = CInt(dr.Item(0))
                Else
                    numero = Integer.MinValue
                End If
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' Sets or clears the cancelled flag in one statement and, only when observaciones has text,
    ''' overwrites OBSERVACIONES in a second statement on the same transaction. Calling it without
    ''' observaciones keeps the stored remarks. Both updates succeed silently when no row matches.
    ''' </summary>
    Public Shared Sub UPDATE_ANULADO(ByVal trs As SqlClient.SqlTransaction,
                                  ByVal registro As Integer,
                                  ByVal anulado As Boolean,
                                  Optional observaciones As String = "")

        Using cmd_write As New SqlClient.SqlCommand("UPDATE VALES_COMPRA " &
                                                    "SET ANULADO = @ANULADO " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                    "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.Parameters.AddWithValue("@ANULADO", anulado)
            cmd_write.ExecuteNonQuery()
        End Using

        If observaciones <> "" Then
            Using cmd_write As New SqlClient.SqlCommand("UPDATE VALES_COMPRA " &
                                                        "SET OBSERVACIONES = @OBSERVACIONES " &
                                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                        "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
                cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
                cmd_write.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
                cmd_write.ExecuteNonQuery()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Removes the row outright; the BORRADO and F_BORR columns are not touched. Rows whose
    ''' REGISTRO_PRIMITIVO or REGISTRO_ORIGINAL point at it are left as they are, and their LEFT
    ''' JOINs in SQL will then yield NULLs. EXISTE_REGISTRO_DERIVADO can be used to check for such
    ''' rows first.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction,
                             ByVal registro As Integer)

        Using cmd_write As New SqlClient.SqlCommand("DELETE FROM VALES_COMPRA " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                    "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads the face amount of one voucher outside any caller transaction.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE(ByVal registro As Integer) As Decimal
        Dim importe As Decimal
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' If no row matches, ExecuteScalar returns Nothing and CDec gives 0, so a missing
                ' voucher reads as an amount of zero.
                importe = CDec(cmd.ExecuteScalar)
            End Using
        End Using
        Return importe
    End Function

    ''' <summary>
    ''' Reads the paid amount on its own connection; as in SELECT_IMPORTE, a missing row yields 0.
    ''' Rows written by INSERT start at 0.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_PAGADO(ByVal registro As Integer) As Decimal
        Dim importe_pagado As Decimal
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_PAGADO " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                importe_pagado = CDec(cmd.ExecuteScalar)
            End Using
        End Using
        Return importe_pagado
    End Function

    ''' <summary>
    ''' Reads the amount already used on its own connection, with 0 for a missing row. Its result is
    ''' the usual starting point for the absolute value that UPDATE_IMPORTE_USADO expects.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_USADO(ByVal registro As Integer) As Decimal
        Dim importe_usado As Decimal
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_USADO " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                importe_usado = CDec(cmd.ExecuteScalar)
            End Using
        End Using
        Return importe_usado
    End Function

    ''' <summary>
    ''' Reports whether any voucher of the current REGISTRO_CUIT already carries this serie and
    ''' number. It only reads, on its own connection, and reserves nothing.
    ''' </summary>
    Public Shared Function EXISTE_NUMERO(ByVal serie As String,
                                         ByVal numero As Integer) As Boolean
        Dim existe As Boolean
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "SERIE = @SERIE AND NUMERO = @NUMERO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@SERIE", serie)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' COUNT(*) returns an int; CLng widens it before the comparison, and any count of
                ' one or more gives True.
                If CLng(cmd.ExecuteScalar) > 0 Then
                    existe = True
                Else
                    existe = False
                End If
            End Using
        End Using
        Return existe
    End Function

    ''' <summary>
    ''' Finds the REGISTRO of the voucher with this serie and number. The result is assigned through
    ''' the function name rather than with Return.
    ''' </summary>
    Public Shared Function REGISTRO(ByVal serie As String,
                                    ByVal numero As Integer) As Integer
        Dim numero_registro As Integer
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "SERIE = @SERIE AND " &
                                                  "NUMERO = @NUMERO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@SERIE", serie)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' No match gives Nothing, and CInt(Nothing) is 0. INSERT numbers rows from 1, so 0
                ' never names a row it created. If several rows share the serie and number, the
                ' row returned is whichever the server yields first, since there is no ORDER BY.
                numero_registro = CInt(cmd.ExecuteScalar)
            End Using
        End Using
        REGISTRO = numero_registro
    End Function

    ''' <summary>
    ''' Overwrites IMPORTE_USADO with an absolute total rather than adding to it. For example, if 30
    ''' is already used and 20 more is consumed, the caller passes 50.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_USADO(ByVal trs As SqlClient.SqlTransaction,
                                           ByVal registro As Integer,
                                           ByVal importe_usado As Decimal)
        Using cmd_write As New SqlClient.SqlCommand("UPDATE VALES_COMPRA " &
                                                    "SET IMPORTE_USADO = @IMPORTE_USADO " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                    "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.Parameters.AddWithValue("@IMPORTE_USADO", importe_usado)
            cmd_write.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reads the serie of one voucher; ToString turns the scalar into a String. No matching row
    ''' leaves ExecuteScalar as Nothing, and calling ToString on it throws.
    ''' </summary>
    Public Shared Function SELECT_SERIE(ByVal registro As Integer) As String
        Dim serie As String
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT SERIE FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                serie = cmd.ExecuteScalar.ToString
            End Using
        End Using
        Return serie
    End Function

    ''' <summary>
    ''' Reads the voucher number of one row; a missing row yields 0 through CInt(Nothing).
    ''' </summary>
    Public Shared Function SELECT_NUMERO(ByVal registro As Integer) As Integer
        Dim numero As Integer
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                numero = CInt(cmd.ExecuteScalar)
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' Returns the ORIGINAL link of one voucher, mapping NULL to Integer.MinValue, the same value
    ''' INSERT accepts as "no original". For rows added by INSERT without an explicit original, this
    ''' returns the row's own REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_ORIGINAL(ByVal registro As Integer) As Integer
        Dim registro_original As Integer
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO_ORIGINAL FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    registro_original = CInt(dr.Item(0))
                Else
                    registro_original = Integer.MinValue
                End If
            End Using
        End Using
        Return registro_original
    End Function

    ''' <summary>
    ''' Returns the PRIMITIVO link of one voucher, with NULL mapped to Integer.MinValue. The result
    ''' can therefore be passed straight back to INSERT as registro_primitivo, where
    ''' Integer.MinValue again means none.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_PRIMITIVO(ByVal registro As Integer) As Integer
        Dim registro_primitivo As Integer
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO_PRIMITIVO FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    registro_primitivo = CInt(dr.Item(0))
                Else
                    registro_primitivo = Integer.MinValue
                End If
            End Using
        End Using
        Return registro_primitivo
    End Function

    ''' <summary>
    ''' Checks whether any voucher names registro_original as its original. Because INSERT makes an
    ''' unlinked row its own original, this count includes the row whose REGISTRO equals
    ''' registro_original when that row was added without an explicit original.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_ORIGINAL(ByVal registro_original As Integer) As Boolean
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO_ORIGINAL = @REGISTRO_ORIGINAL",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_ORIGINAL", registro_original)
                ' Any non-zero count returns True. The Return statements inside the Using blocks
                ' still dispose the command and the connection.
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Checks whether any voucher was created with this registro as its PRIMITIVO link, meaning
    ''' another voucher derives from it. Unlike EXISTE_REGISTRO_ORIGINAL, a row never matches itself
    ''' here, because INSERT leaves a missing primitive link NULL instead of pointing it at the row
    ''' itself.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_DERIVADO(ByVal registro As Integer) As Boolean
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO_PRIMITIVO = @REGISTRO_PRIMITIVO",
                                                  cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_PRIMITIVO", registro)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sets or clears the printed flag on the caller's transaction. A registro with no row affects
    ''' nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_IMPRESO(ByVal trs As SqlClient.SqlTransaction,
                                     ByVal registro As Integer,
                                     ByVal impreso As Boolean)
        Using cmd_write As New SqlClient.SqlCommand("UPDATE VALES_COMPRA " &
                                                    "SET IMPRESO = @IMPRESO " &
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                    "REGISTRO = @REGISTRO",
                                                     trs.Connection,
                                                     trs)
            cmd_write.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_write.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_write.Parameters.AddWithValue("@IMPRESO", impreso)
            cmd_write.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reads the printed flag on a separate connection.
    ''' </summary>
    Public Shared Function SELECT_IMPRESO(ByVal registro As Integer) As Boolean
        Dim impreso As Boolean
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPRESO " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                  "REGISTRO = @REGISTRO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' CBool(Nothing) is False, so a registro with no row reads as not printed. INSERT
                ' never writes NULL here.
                impreso = CBool(cmd.ExecuteScalar)
            End Using
        End Using
        Return impreso
    End Function

    ''' <summary>
    ''' Reads the cancelled flag set by UPDATE_ANULADO, outside any caller transaction.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
        Dim anulado As Boolean
        Using oConexion As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            oConexion.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ANULADO " &
                                                  "FROM VALES_COMPRA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO",
                                                     oConexion)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' As in SELECT_IMPRESO, a missing row converts to False, so "not found" and "not
                ' cancelled" give the same result.
                anulado = CBool(cmd.ExecuteScalar)
            End Using
        End Using
        Return anulado
    End Function

End Class
