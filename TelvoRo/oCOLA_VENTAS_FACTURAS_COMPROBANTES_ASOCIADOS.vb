' Creates and fills a queue table that links a sales document, keyed by REGISTRO_CUIT,
' NUMERO_LOCAL and REGISTRO, to rows holding a type, two numbers, a CUIT and a date. CREATE builds
' the table and its lookup index once, and INSERT then adds one row per call. Both run on the
' caller's transaction and its connection, so nothing is kept until the caller commits.
Imports System.Data.SqlClient

Public Class oCOLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS

  ''' <summary>
  ''' Runs the table and index creation as two commands in the given transaction. A second call
  ''' fails because the table already exists.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlTransaction)
    Dim str As String = "CREATE TABLE COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (" &
                        "REGISTRO_CUIT INTEGER NOT NULL, " &
                        "NUMERO_LOCAL TINYINT NOT NULL, " &
                        "REGISTRO INTEGER NOT NULL, " &
                        "TIPO SMALLINT, " &
                        "NUMERO1 SMALLINT, " &
                        "NUMERO2 INTEGER, " &
                        "CUIT NVARCHAR(11), " &
                        "FECHA DATETIME" &
                        ")"

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' The index covers the three key columns that every row carries, which speeds lookups by
    ' document. It is not unique, so several rows for one document are allowed.
    Using cmd As New SqlCommand("CREATE INDEX " &
                                "IX_COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS " &
                                "ON COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' REGISTRO_CUIT is not a parameter, so each row takes whatever REGISTRO_CUIT holds when the call
  ''' runs. numero1 is Int32 but NUMERO1 is SMALLINT, so its value must lie in -32768..32767 or the
  ''' insert fails.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                           ByVal numero_local As Byte,
                           ByVal registro As Integer,
                           ByVal tipo As Int16,
                           ByVal numero1 As Int32,
                           ByVal numero2 As Int32,
                           ByVal cuit As String,
                           ByVal fecha As Date)

    Using cmd As New SqlCommand("INSERT INTO COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS " &
                                "(REGISTRO_CUIT, " &
                                "NUMERO_LOCAL, " &
                                "REGISTRO, " &
                                "TIPO, " &
                                "NUMERO1, " &
                                "NUMERO2," &
                                "CUIT, " &
                                "FECHA" &
                                ") " &
                                "VALUES (" &
                                "@REGISTRO_CUIT, " &
                                "@NUMERO_LOCAL, " &
                                "@REGISTRO, " &
                                "@TIPO, " &
                                "@NUMERO1, " &
                                "@NUMERO2, " &
                                "@CUIT, " &
                                "@FECHA" &
                               ")", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@TIPO", tipo)
      cmd.Parameters.AddWithValue("@NUMERO1", numero1)
      cmd.Parameters.AddWithValue("@NUMERO2", numero2)
      cmd.Parameters.AddWithValue("@CUIT", cuit)
      ' AddWithValue sends fecha as DATETIME, whose range starts in 1753, so an unset Date (year
      ' 1) makes the insert fail.
      cmd.Parameters.AddWithValue("@FECHA", fecha)
      cmd.ExecuteNonQuery()
      cmd.Parameters.Clear()
    End Using

  End Sub

End Class
