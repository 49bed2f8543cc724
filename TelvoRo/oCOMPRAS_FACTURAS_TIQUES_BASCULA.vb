''' <summary>
''' Stores the weighbridge tickets linked to each line of a purchase invoice and keeps two sets of
''' running totals in step with them. Each linked row's IMPORTE and PESO are added to the ticket's
''' IMPORTE_LIQUIDACION_COMPRA and PESO_FACTURADO in TIQUES_BASCULA, and its PESO to
''' CANTIDAD_REMITIDO on the matching COMPRAS_FACTURAS_ITEMS line. INSERT writes rows and then
''' applies their amounts, both DELETE overloads revert amounts before removing rows, and
''' UPDATE_PESO reverts, rewrites and reapplies. Apply and revert read the amounts back from this
''' table, so they must run while the rows exist. All work runs on the caller's transaction and is
''' scoped by mDB.REGISTRO_CUIT.
''' </summary>
Public Class oCOMPRAS_FACTURAS_TIQUES_BASCULA
  ''' <summary>
  ''' Builds the table inside the caller's transaction. The key spans invoice, line and ticket, so
  ''' one line can carry several tickets and one ticket can appear on several lines. The same ticket
  ''' twice on the same line fails on insert with a key violation.
  ''' </summary>
  Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
    Dim SQL As String = "CREATE TABLE COMPRAS_FACTURAS_TIQUES_BASCULA ( 
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT NOT NULL, 
                           REGISTRO_TIQUE_BASCULA INT NOT NULL, 
                           IMPORTE MONEY, 
                           PESO FLOAT,  
                           CONSTRAINT PK_COMPRAS_FACTURAS_TIQUES_BASCULA PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_TIQUE_BASCULA))"

    Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Inserts every row of the dataset's ticket table under the invoice number given in registro,
  ''' not one taken from the rows. Each row's amounts are applied right after its own insert. An
  ''' empty table does nothing.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, registro As Integer, dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)
    For Each rDetalle In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_TIQUES_BASCULA
      Using cmd As New SqlClient.SqlCommand("
         INSERT INTO 
         COMPRAS_FACTURAS_TIQUES_BASCULA 
         (
         REGISTRO_CUIT, 
         REGISTRO, 
         RENGLON, 
         REGISTRO_TIQUE_BASCULA, 
         IMPORTE, 
         PESO) VALUES 
         (
         @REGISTRO_CUIT, 
         @REGISTRO, 
         @RENGLON, 
         @REGISTRO_TIQUE_BASCULA, 
         @IMPORTE, 
         @PESO
         )", trs.Connection, trs)
        ' REGISTRO_CUIT comes from mDB rather than from the dataset, so every statement in this
        ' class works within the same value.
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", rDetalle.RENGLON)
        cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", rDetalle.REGISTRO_TIQUE_BASCULA)
        cmd.Parameters.AddWithValue("@IMPORTE", rDetalle.IMPORTE)
        cmd.Parameters.AddWithValue("@PESO", rDetalle.PESO)
        cmd.ExecuteNonQuery()
      End Using
      ' Must follow the insert: the single-row APLICAR_IMPUTACIONES reads IMPORTE and PESO back
      ' from the table, so calling it first would find no row and add nothing.
      APLICAR_IMPUTACIONES(trs, registro, rDetalle.RENGLON, rDetalle.REGISTRO_TIQUE_BASCULA)
    Next
  End Sub

  ''' <summary>
  ''' Removes all ticket links of one invoice. Reverting first is required because
  ''' REVERTIR_IMPUTACIONES reads the amounts to subtract from these very rows; deleting first would
  ''' leave the ticket and line totals too high.
  ''' </summary>
  Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, registro As Integer)
    REVERTIR_IMPUTACIONES(trs, registro)

    Using cmd As New SqlClient.SqlCommand("DELETE FROM COMPRAS_FACTURAS_TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Removes one ticket from one line, reverting only that row's amounts first, for the same reason
  ''' as the invoice-wide overload.
  ''' </summary>
  Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, registro As Integer, renglon As Integer, registro_tique_bascula As Integer)
    REVERTIR_IMPUTACIONES(trs, registro, renglon, registro_tique_bascula)

    Using cmd As New SqlClient.SqlCommand("
         DELETE 
         FROM COMPRAS_FACTURAS_TIQUES_BASCULA 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         REGISTRO = @REGISTRO AND 
         RENGLON = @RENGLON AND 
         REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro_tique_bascula)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Re-adds the amounts of every stored row of an invoice, two updates per row. Each call adds
  ''' again, so it must follow a REVERTIR_IMPUTACIONES for the same rows, or run on rows not yet
  ''' applied, or the totals count them twice.
  ''' </summary>
  Public Shared Sub APLICAR_IMPUTACIONES(trs As SqlClient.SqlTransaction, registro As Integer)
    Using cmd As New SqlClient.SqlCommand("SELECT * FROM COMPRAS_FACTURAS_TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      ' The reader stays open while the updates run on the same connection, which SqlClient allows
      ' only when the connection has multiple active result sets enabled.
      Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
      Do While rdr.Read()
        ' Example: a row with IMPORTE 500 and PESO 1200 raises the ticket's
        ' IMPORTE_LIQUIDACION_COMPRA by 500 and PESO_FACTURADO by 1200. A NULL IMPORTE or PESO is
        ' passed as DBNull, and adding NULL in SQL sets the target column to NULL.
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               TIQUES_BASCULA 
               SET 
               IMPORTE_LIQUIDACION_COMPRA = IMPORTE_LIQUIDACION_COMPRA + @IMPORTE, 
               PESO_FACTURADO = PESO_FACTURADO + @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          ' The ticket's own key in TIQUES_BASCULA is REGISTRO, so the stored
          ' REGISTRO_TIQUE_BASCULA is bound to @REGISTRO here.
          cmd2.Parameters.AddWithValue("@REGISTRO", rdr("REGISTRO_TIQUE_BASCULA"))
          cmd2.Parameters.AddWithValue("@IMPORTE", rdr("IMPORTE"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
        ' Adds the same PESO to the invoice line's CANTIDAD_REMITIDO, so two tickets of 1200 and
        ' 800 on one line raise it by 2000.
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               COMPRAS_FACTURAS_ITEMS 
               SET 
               CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO AND 
               RENGLON = @RENGLON", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro)
          cmd2.Parameters.AddWithValue("@RENGLON", rdr("RENGLON"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
      Loop
      ' Closing the reader frees the connection for the caller's next command; the Using block
      ' disposes only the command.
      rdr.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Applies one row found by its full key. If no row matches, Read returns False and nothing
  ''' changes. An UPDATE that matches no ticket or line also changes nothing and raises no error.
  ''' </summary>
  Public Shared Sub APLICAR_IMPUTACIONES(trs As SqlClient.SqlTransaction, registro As Integer, renglon As Integer, registro_tique_bascula As Integer)
    Using cmd As New SqlClient.SqlCommand("
      SELECT * 
      FROM COMPRAS_FACTURAS_TIQUES_BASCULA 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO = @REGISTRO AND 
      RENGLON = @RENGLON AND 
      REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro_tique_bascula)
      Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
      If rdr.Read() Then
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               TIQUES_BASCULA 
               SET 
               IMPORTE_LIQUIDACION_COMPRA = IMPORTE_LIQUIDACION_COMPRA + @IMPORTE, 
               PESO_FACTURADO = PESO_FACTURADO + @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro_tique_bascula)
          cmd2.Parameters.AddWithValue("@IMPORTE", rdr("IMPORTE"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               COMPRAS_FACTURAS_ITEMS 
               SET 
               CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO AND 
               RENGLON = @RENGLON", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro)
          cmd2.Parameters.AddWithValue("@RENGLON", renglon)
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
      End If
      rdr.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Mirror of the invoice-wide apply: it subtracts each row's IMPORTE and PESO from the ticket,
  ''' and its PESO from the invoice line. Apply followed by revert leaves the totals where they
  ''' started.
  ''' </summary>
  Public Shared Sub REVERTIR_IMPUTACIONES(trs As SqlClient.SqlTransaction, registro As Integer)
    Using cmd As New SqlClient.SqlCommand("
      SELECT * 
      FROM COMPRAS_FACTURAS_TIQUES_BASCULA 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
      Do While rdr.Read()
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE TIQUES_BASCULA 
               SET 
               IMPORTE_LIQUIDACION_COMPRA = IMPORTE_LIQUIDACION_COMPRA - @IMPORTE, 
               PESO_FACTURADO = PESO_FACTURADO - @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", rdr("REGISTRO_TIQUE_BASCULA"))
          cmd2.Parameters.AddWithValue("@IMPORTE", rdr("IMPORTE"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               COMPRAS_FACTURAS_ITEMS 
               SET 
               CANTIDAD_REMITIDO = CANTIDAD_REMITIDO - @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO AND 
               RENGLON = @RENGLON", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro)
          cmd2.Parameters.AddWithValue("@RENGLON", rdr("RENGLON"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
      Loop
      rdr.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Subtracts one row's amounts, found by its full key, and does nothing when that row is absent.
  ''' </summary>
  Public Shared Sub REVERTIR_IMPUTACIONES(trs As SqlClient.SqlTransaction, registro As Integer, renglon As Integer, registro_tique_bascula As Integer)
    Using cmd As New SqlClient.SqlCommand("
      SELECT * 
      FROM COMPRAS_FACTURAS_TIQUES_BASCULA 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND 
      REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro_tique_bascula)
      Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
      If rdr.Read() Then
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               TIQUES_BASCULA 
               SET 
               IMPORTE_LIQUIDACION_COMPRA = IMPORTE_LIQUIDACION_COMPRA - @IMPORTE, 
               PESO_FACTURADO = PESO_FACTURADO - @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro_tique_bascula)
          cmd2.Parameters.AddWithValue("@RENGLON", renglon)
          cmd2.Parameters.AddWithValue("@IMPORTE", rdr("IMPORTE"))
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
        Using cmd2 As New SqlClient.SqlCommand("
               UPDATE 
               COMPRAS_FACTURAS_ITEMS 
               SET 
               CANTIDAD_REMITIDO = CANTIDAD_REMITIDO - @PESO 
               WHERE 
               REGISTRO_CUIT = @REGISTRO_CUIT AND 
               REGISTRO = @REGISTRO AND 
               RENGLON = @RENGLON", trs.Connection, trs)
          cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd2.Parameters.AddWithValue("@REGISTRO", registro)
          cmd2.Parameters.AddWithValue("@RENGLON", renglon)
          cmd2.Parameters.AddWithValue("@PESO", rdr("PESO"))
          cmd2.ExecuteNonQuery()
        End Using
      End If
      rdr.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Changes the weight of one ticket on one line while keeping the totals consistent. The old
  ''' weight is subtracted using the stored row, the row is rewritten, and the new weight is added
  ''' back from the rewritten row. Example: with old PESO 1000 and new 1200, the ticket's
  ''' PESO_FACTURADO and the line's CANTIDAD_REMITIDO first drop by 1000, then rise by 1200, for a
  ''' net change of +200. IMPORTE is not touched, so IMPORTE_LIQUIDACION_COMPRA nets to zero.
  ''' </summary>
  Public Shared Sub UPDATE_PESO(trs As SqlClient.SqlTransaction, registro As Integer, renglon As Integer, registro_tique_bascula As Integer, peso As Decimal)
    REVERTIR_IMPUTACIONES(trs, registro, renglon, registro_tique_bascula)

    ' If no row matches the key, this updates nothing, and the revert before it and the apply
    ' after it also do nothing.
    Dim SQL As String = "UPDATE COMPRAS_FACTURAS_TIQUES_BASCULA SET PESO = @PESO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA"
    Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro_tique_bascula)
      cmd.Parameters.AddWithValue("@PESO", peso)
      cmd.ExecuteNonQuery()
    End Using

    ' Must come after the update, because it reads PESO back from the table and so picks up the
    ' new value rather than the old one.
    APLICAR_IMPUTACIONES(trs, registro, renglon, registro_tique_bascula)
  End Sub

End Class
