''' <summary>
''' Stores the purchase voucher lines of a treasury entry in ASIENTOS_TESORERIA_VALES_COMPRA, all
''' sharing the entry's REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO. CREATE builds the table and its
''' index, INSERT copies every row of a typed DataTable under one entry key, and DELETE removes all
''' lines of an entry. There is no per-line update and no per-line key, so running DELETE and then
''' INSERT in one transaction replaces an entry's lines as a whole.
''' </summary>
Public Class oASIENTOS_TESORERIA_VALES_COMPRA

#Region "Create"

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sSQL As String

        ' No primary key or unique constraint is declared, so the same voucher line can be stored
        ' more than once for one entry.
        sSQL = "CREATE TABLE ASIENTOS_TESORERIA_VALES_COMPRA " &
               "(REGISTRO_CUIT INTEGER NOT NULL, " &
               "NUMERO_LOCAL TINYINT NOT NULL, " &
               "REGISTRO INTEGER NOT NULL, " &
               "REGISTRO_VALE_COMPRA INT, " &
               "SERIE NVARCHAR(1), " &
               "NUMERO INT, " &
               "FECHA DATETIME, " &
               "NOMBRE NVARCHAR(50), " &
               "USUARIO NVARCHAR(30), " &
               "IMPORTE_VALE MONEY, " &
               "IMPORTE MONEY, " &
               "RENGLON_IMPUTACION SMALLINT)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Non-unique index leading with the entry key, which serves DELETE and lookups by
        ' REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO, with REGISTRO_VALE_COMPRA as a trailing
        ' column.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_VALES_COMPRA ON ASIENTOS_TESORERIA_VALES_COMPRA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, REGISTRO_VALE_COMPRA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

  Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                           numero_local As Byte, _
                           registro As Integer, _
                           dtASIENTOS_TESORERIA_VALES_COMPRA As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRADataTable)

    ' Each row becomes its own INSERT with the key taken from the arguments, not from the row; an
    ' empty table writes nothing, and a failure partway leaves earlier rows pending in the
    ' transaction for the caller to commit or roll back.
    For Each Row As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRARow In dtASIENTOS_TESORERIA_VALES_COMPRA

      Using cmd As New SqlClient.SqlCommand("INSERT INTO ASIENTOS_TESORERIA_VALES_COMPRA " & _
                                            "(REGISTRO_CUIT, " & _
                                            "NUMERO_LOCAL, " & _
                                            "REGISTRO, " & _
                                            "REGISTRO_VALE_COMPRA, " & _
                                            "SERIE, " & _
                                            "NUMERO, " & _
                                            "FECHA, " & _
                                            "NOMBRE, " & _
                                            "USUARIO, " & _
                                            "IMPORTE_VALE, " & _
                                            "IMPORTE, " & _
                                            "RENGLON_IMPUTACION " & _
                                            ") VALUES (" & _
                                            "@REGISTRO_CUIT, " & _
                                            "@NUMERO_LOCAL, " & _
                                            "@REGISTRO, " & _
                                            "@REGISTRO_VALE_COMPRA, " & _
                                            "@SERIE, " & _
                                            "@NUMERO, " & _
                                            "@FECHA, " & _
                                            "@NOMBRE, " & _
                                            "@USUARIO, " & _
                                            "@IMPORTE_VALE, " & _
                                            "@IMPORTE, " & _
                                            "@RENGLON_IMPUTACION)", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        ' Typed row properties throw StrongTypingException when a column holds DBNull, so every
        ' column read here must be filled in the DataTable before the call.
        cmd.Parameters.AddWithValue("@REGISTRO_VALE_COMPRA", Row.REGISTRO_VALE_COMPRA)
        cmd.Parameters.AddWithValue("@SERIE", Row.SERIE)
        cmd.Parameters.AddWithValue("@NUMERO", Row.NUMERO)
        cmd.Parameters.AddWithValue("@FECHA", Row.FECHA)
        cmd.Parameters.AddWithValue("@NOMBRE", Row.NOMBRE)
        cmd.Parameters.AddWithValue("@USUARIO", Row.USUARIO)
        cmd.Parameters.AddWithValue("@IMPORTE_VALE", Row.IMPORTE_VALE)
        cmd.Parameters.AddWithValue("@IMPORTE", Row.IMPORTE)
        cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", Row.RENGLON_IMPUTACION)
        cmd.ExecuteNonQuery()
      End Using

    Next

  End Sub

  ''' <summary>
  ''' Removes every line of the entry in one statement; an entry with no lines is not an error.
  ''' </summary>
  Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer)

    Using cmd As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_TESORERIA_VALES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

End Class
