' Stores which modules of the program are on or off, as one row of BIT columns. The table is
' created and seeded inside a caller's transaction. Each module is exposed as a shared Boolean
' property: its getter reads that module's column and its setter writes it. Every getter and
' setter opens and closes its own connection, so property access never joins a caller's
' transaction, and each read or write is a separate round trip to the server. Because no statement
' filters by row, all properties assume the single row seeded by CREATE.
Imports System.Data.SqlClient

Public Class oGT_MODULOS_HABILITADOS

    Public Shared Sub CREATE(trs As SQLTransaction)
        Dim sql As String = "CREATE TABLE GT_MODULOS_HABILITADOS (COMPRAS BIT, STOCK BIT, TESORERIA BIT, CONTABILIDAD BIT, TIQUEADORA BIT, COSTOS BIT, YERBA_MATE BIT)"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        'ESTADO INICIAL PARA LAS BASES DE DATOS
        Using cmd As New SqlCommand("INSERT INTO GT_MODULOS_HABILITADOS (COMPRAS, STOCK, TESORERIA, CONTABILIDAD, TIQUEADORA, COSTOS, YERBA_MATE) VALUES (1, 1, 1, 1, 1, 1, 0)", trs.Connection, trs)
            ' Seeds the single row. Every module starts enabled except YERBA_MATE, which starts at
            ' 0. Without this row the getters would return Nothing and the setters would update
            ' nothing.
            cmd.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>
    ''' Getter returns the COMPRAS bit of the first row. SQL Server returns BIT as a Boolean, so the
    ''' implicit conversion keeps True or False.
    ''' </summary>
    Public Shared Property COMPRAS As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT COMPRAS FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                ' IIf yields the Object 1 or 0, and ToString turns it into the text "1" or "0",
                ' which is appended to the statement. With no WHERE clause the value is written to
                ' every row.
                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET COMPRAS = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same read-and-write pattern as COMPRAS, applied to the STOCK column.
    ''' </summary>
    Public Shared Property STOCK As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT STOCK FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET STOCK = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as COMPRAS, applied to the TESORERIA column.
    ''' </summary>
    Public Shared Property TESORERIA As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT TESORERIA FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET TESORERIA = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as COMPRAS, applied to the CONTABILIDAD column.
    ''' </summary>
    Public Shared Property CONTABILIDAD As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT CONTABILIDAD FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET CONTABILIDAD = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, for YERBA_MATE, the only module that CREATE seeds as disabled.
    ''' </summary>
    Public Shared Property YERBA_MATE As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT YERBA_MATE FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET YERBA_MATE = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as COMPRAS, applied to the COSTOS column.
    ''' </summary>
    Public Shared Property COSTOS As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT COSTOS FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET COSTOS = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as COMPRAS, applied to the TIQUEADORA column.
    ''' </summary>
    Public Shared Property TIQUEADORA As Boolean
        Get
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT TIQUEADORA FROM GT_MODULOS_HABILITADOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        End Get
        Set(value As Boolean)
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("UPDATE GT_MODULOS_HABILITADOS SET TIQUEADORA = " & IIf(value, 1, 0).ToString, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Set
    End Property

End Class
