''' <summary>
''' Records which weighbridge tickets a payment order pays to crew contractors, with the amount for
''' each, and moves those amounts into and out of the tickets' paid totals in TIQUES_BASCULA. Every
''' method runs its commands on the caller's transaction and connection, and every row is keyed by
''' mDB.REGISTRO_CUIT plus the order number passed in. INSERT copies the order's ticket lines from
''' the typed dataset, and APLICAR_IMPUTACIONES then reads them back to add each amount to its
''' ticket. REVERTIR_IMPUTACIONES subtracts the same stored amounts, so it has to run before DELETE
''' removes the lines it reads.
''' </summary>
Public Class oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim c As String

        ' The three-column key lets a ticket appear at most once per order, so a dataset with the
        ' same ticket in two rows makes INSERT fail on a key violation.
        c = "CREATE TABLE ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS (" &
            "REGISTRO_CUIT INTEGER NOT NULL, " &
            "REGISTRO INTEGER NOT NULL, " &
            "REGISTRO_TIQUE_BASCULA INT NOT NULL, " &
            "IMPORTE MONEY, " &
            "CONSTRAINT PK_ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS " &
            "PRIMARY KEY (REGISTRO_CUIT, REGISTRO, REGISTRO_TIQUE_BASCULA))"

        Using cmd As New SqlClient.SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction _
                             , registro As Integer _
                             , dsORDENES_PAGO As DataSetORDENES_PAGO)
        ' A missing ticket table inserts nothing, and so does an empty one, because the loop has
        ' no rows to visit.
        If dsORDENES_PAGO.ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS Is Nothing Then Return
        For Each aRow As DataSetORDENES_PAGO.ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow In dsORDENES_PAGO.ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.Rows
            Using cmd As New SqlClient.SqlCommand("INSERT INTO ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS (REGISTRO_CUIT, REGISTRO, REGISTRO_TIQUE_BASCULA, IMPORTE) VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_TIQUE_BASCULA, @IMPORTE)", trs.Connection, trs)
                ' The CUIT comes from mDB rather than from the row, so every inserted line takes
                ' the current CUIT.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", aRow.REGISTRO_TIQUE_BASCULA)
                cmd.Parameters.AddWithValue("@IMPORTE", aRow.IMPORTE)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes every ticket line of the order; the ticket paid totals stay as they are unless
    ''' REVERTIR_IMPUTACIONES has already run.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction _
                             , registro As Integer)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
            cmd.Parameters.AddWithValue("@REGISTRO", CStr(registro))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub APLICAR_IMPUTACIONES(ByVal trs As SqlClient.SqlTransaction, registro As Integer, ByVal descripcion_pago_costo_cosecha As String)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
            cmd.Parameters.AddWithValue("@REGISTRO", CStr(registro))
            Using aDr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While aDr.Read
                Dim c As String
                ' Str writes the amount with a period decimal separator and a leading space or
                ' minus sign, so 1200.5 becomes "+  1200.5" and -50 becomes "+ -50", both valid
                ' SQL.
                c = "UPDATE TIQUES_BASCULA SET " &
                    "IMPORTE_PAGADO_CUADRILLERO = IMPORTE_PAGADO_CUADRILLERO + " & Str(aDr.Item("IMPORTE")) & ", " &
                    "DESCRIPCION_PAGO_COSTO_COSECHA = @DESCRIPCION_PAGO_COSTO_COSECHA " &
                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                    "AND REGISTRO = @REGISTRO"
                Using cmd2 As New SqlClient.SqlCommand(c, trs.Connection, trs)
                    cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    ' The stored ticket id is matched against the REGISTRO column of
                    ' TIQUES_BASCULA.
                    cmd2.Parameters.AddWithValue("@REGISTRO", aDr.Item("REGISTRO_TIQUE_BASCULA").ToString)
                    ' Every ticket in the order gets the same description, which replaces any
                    ' description it had before.
                    cmd2.Parameters.AddWithValue("@DESCRIPCION_PAGO_COSTO_COSECHA", descripcion_pago_costo_cosecha)
                    cmd2.ExecuteNonQuery()
                End Using
            End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' This is the inverse of APLICAR_IMPUTACIONES and needs the order's lines to still exist,
    ''' because it reads the amounts back from them.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACIONES(ByVal trs As SqlClient.SqlTransaction _
                                            , registro As Integer)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
            cmd.Parameters.AddWithValue("@REGISTRO", CStr(registro))

            Using aDr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While aDr.Read
                ' Subtracts exactly what was added, so 1200.5 applied and then reverted returns
                ' the total to its earlier value, but the description set on apply is left in
                ' place.
                Using cmd2 As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET IMPORTE_PAGADO_CUADRILLERO = IMPORTE_PAGADO_CUADRILLERO - " & Str(aDr.Item("IMPORTE")) & " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
                    cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
                    cmd2.Parameters.AddWithValue("@REGISTRO", aDr.Item("REGISTRO_TIQUE_BASCULA").ToString)
                    cmd2.ExecuteNonQuery()
                End Using
            End While

            End Using
        End Using
    End Sub

End Class
