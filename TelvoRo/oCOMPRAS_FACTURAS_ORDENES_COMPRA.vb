' Links purchase invoices to purchase orders in a SQL Server table whose rows are all keyed by the
' shared REGISTRO_CUIT value together with the invoice and order numbers. CREATE, INSERT and
' DELETE run on the caller's transaction, so they commit or roll back with the rest of the
' caller's work. The two lookups open their own connection instead. INSERT never clears earlier
' rows, so rewriting an invoice's links needs DELETE first, or a repeated link breaks the primary
' key.
Imports System.Data.SqlClient

Public Class oCOMPRAS_FACTURAS_ORDENES_COMPRA

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' The composite primary key lets a given order be linked to a given invoice only once per
        ' REGISTRO_CUIT value.
        Dim commandText As String = "CREATE TABLE COMPRAS_FACTURAS_ORDENES_COMPRA (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, REGISTRO_ORDEN_COMPRA INTEGER NOT NULL, CONSTRAINT PK_COMPRAS_FACTURAS_ORDENES_COMPRA PRIMARY KEY (REGISTRO_CUIT, REGISTRO, REGISTRO_ORDEN_COMPRA))"
        Using command As SqlCommand = New SqlCommand(commandText, trs.Connection, trs)
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)
        Dim commandText As String = "INSERT INTO COMPRAS_FACTURAS_ORDENES_COMPRA (REGISTRO_CUIT, REGISTRO, REGISTRO_ORDEN_COMPRA) VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_ORDEN_COMPRA)"
        ' One command is built per dataset row, so an empty table inserts nothing. A duplicate
        ' order number raises an error and leaves the rollback to the caller.
        For Each oRow As DataSetCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ORDENES_COMPRARow In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ORDENES_COMPRA
            Using command As SqlCommand = New SqlCommand(commandText, trs.Connection, trs)
                command.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                command.Parameters.AddWithValue("@REGISTRO", registro)
                command.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", oRow.REGISTRO_ORDEN_COMPRA)

                command.ExecuteNonQuery()
            End Using
        Next
    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
        ' Removes every order link of the invoice at once, whatever its order numbers.
        Using command As SqlCommand = New SqlCommand("DELETE FROM COMPRAS_FACTURAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            command.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            command.Parameters.AddWithValue("@REGISTRO", registro)
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_REGISTRO_FROM_REGISTRO_ORDEN_COMPRA(ByVal registro_orden_compra As Integer) As Integer
        Dim result As Integer
        Using conn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            conn.Open()
            Using command As SqlCommand = New SqlCommand("SELECT REGISTRO FROM COMPRAS_FACTURAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA", conn)
                command.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                command.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                Dim dataReader As SqlDataReader = command.ExecuteReader()
                ' Only the first row is read. If several invoices share the order, the query sets
                ' no order, so which one is returned is not fixed.
                If dataReader.Read() Then
                    If dataReader(0) IsNot DBNull.Value Then
                        result = CInt(dataReader(0))
                    Else
                        result = 0
                    End If
                Else
                    ' Zero stands both for "no link" and for a NULL value, so callers cannot tell
                    ' the two apart.
                    result = 0
                End If
                dataReader.Close()
            End Using
        End Using
        Return result
    End Function

    Public Shared Function EXISTE_REGISTRO_ORDEN_COMPRA(ByVal registro_orden_compra As Integer) As Boolean
        Using conn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            conn.Open()
            Using command As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA", conn)
                command.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                command.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                ' COUNT(*) comes back as an integer, which CLng widens. Any count of one or more
                ' means the order is already linked.
                If CLng(command.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

End Class
