' Stores the links between purchase invoice lines and purchase order lines, each row saying how
' much of an order line one invoice line covers. CREATE builds the table. DELETE and INSERT work
' inside the caller's transaction and are scoped to the current company through mDB.REGISTRO_CUIT.
' The two lookups open their own connection and answer, for one order line, whether any invoice
' links it and which invoice does.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetCOMPRAS_FACTURAS

Public Class oCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sql As String

        ' The key covers both the invoice line and the order line. One invoice line may therefore
        ' link several order lines, and one order line may link several invoice lines. Only an
        ' exact repeat of all five values is rejected.
        sql = "CREATE TABLE COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
              "(REGISTRO_CUIT INTEGER NOT NULL, " & _
              "REGISTRO INT NOT NULL, " & _
              "RENGLON SMALLINT NOT NULL, " & _
              "REGISTRO_ORDEN_COMPRA INT NOT NULL, " & _
              "RENGLON_ORDEN_COMPRA SMALLINT NOT NULL, " & _
              "CANTIDAD FLOAT,  " & _
              "CONSTRAINT PK_COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
              "PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_ORDEN_COMPRA, RENGLON_ORDEN_COMPRA))"

        ' Running on the transaction's connection lets the table creation commit or roll back
        ' together with the caller's other steps.
        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one row per row of the dataset's link table, each tagged with the current company and
    ''' the given invoice registro, so any REGISTRO held in the dataset rows is not used. Rows are
    ''' only added, so writing lines already stored for this invoice fails on the primary key unless
    ''' DELETE has removed them first in the same transaction.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)
        Dim sql As String

        sql = "INSERT INTO COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
              "(REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_ORDEN_COMPRA, RENGLON_ORDEN_COMPRA, CANTIDAD) " & _
              "VALUES " & _
              "(@REGISTRO_CUIT, @REGISTRO, @RENGLON, @REGISTRO_ORDEN_COMPRA, @RENGLON_ORDEN_COMPRA, @CANTIDAD)"

        For Each row As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS
            ' A new command per row keeps each row's parameters separate; for three link rows,
            ' three INSERT statements run.
            Using cmd As New SqlCommand(sql, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                cmd.Parameters.AddWithValue("@RENGLON", row.RENGLON)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", row.REGISTRO_ORDEN_COMPRA)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", row.RENGLON_ORDEN_COMPRA)
                cmd.Parameters.AddWithValue("@CANTIDAD", row.CANTIDAD)

                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes every link of one invoice for the current company and leaves other companies' rows
    ''' with the same registro untouched.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Dim sql As String

        sql = "DELETE FROM COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
              "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns True when at least one invoice line of the current company points at this order
    ''' line; the key allows one order line in several links, so the count may be above one.
    ''' </summary>
    Public Shared Function EXISTE_RENGLON_ORDEN_COMPRA(ByVal registro_orden_compra As Integer, ByVal renglon_orden_compra As Short) As Boolean
        ' Runs on its own connection, apart from any transaction passed to the methods above.
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                               "REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA AND " & _
                                               "RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' ExecuteScalar gives the REGISTRO of the first row returned. When several invoices link the
    ''' same order line, the query has no ORDER BY, so which one comes back is not fixed. With no
    ''' match it returns Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_COMPRAS_FACTUTRAS(ByVal registro_orden_compra As Integer, ByVal renglon_orden_compra As Short) As Integer
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT REGISTRO FROM COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                               "REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA AND " & _
                                               "RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
End Class
