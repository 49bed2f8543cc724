' Stores the tax lines of purchase invoices in a table keyed by REGISTRO_CUIT, REGISTRO and
' RENGLON. The set-level INSERT walks the typed dataset's tax rows and hands each one to the
' row-level INSERT, which writes it with its amount multiplied by a sign. DELETE removes every
' line of one record. All writes run on the caller's transaction and take REGISTRO_CUIT from the
' shared mDB.REGISTRO_CUIT. Because RENGLON is part of the primary key, writing lines for a record
' that already has some fails on duplicate keys unless DELETE runs first on the same transaction.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class oCOMPRAS_FACTURAS_IMPUESTOS

  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim Comando As String

    ' SQL Server makes primary key columns NOT NULL, so RENGLON cannot be null even though it is
    ' not declared so. The clustered key also forbids two lines of one record from sharing a line
    ' number.
    Comando = "" & vbCrLf & _
              "         CREATE TABLE COMPRAS_FACTURAS_IMPUESTOS ( " & vbCrLf & _
              "         REGISTRO_CUIT INTEGER NOT NULL,  " & vbCrLf & _
              "         REGISTRO INTEGER NOT NULL,  " & vbCrLf & _
              "         RENGLON SMALLINT,  " & vbCrLf & _
              "         TIPO_IMPUESTO TINYINT,  " & vbCrLf & _
              "         DESCRIPCION NVARCHAR(50),  " & vbCrLf & _
              "         TIPO_JURISDICCION_IIBB SMALLINT,  " & vbCrLf & _
              "         JURISDICCION_MUNICIPAL NVARCHAR(40),  " & vbCrLf & _
              "         IMPORTE MONEY,  " & vbCrLf & _
              "         CONSTRAINT PK_COMPRAS_FACTURAS_IMPUESTOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO, RENGLON))" & vbCrLf & _
              "         "

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Writes every row of the dataset's tax table with the same registro and sign. An empty table
  ''' inserts nothing.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, _
                           ByVal signo_comprobante As Integer, ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)

    Dim DRLinea As DataSetCOMPRAS_FACTURAS.COMPRAS_FACTURAS_IMPUESTOSRow

    For Each DRLinea In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_IMPUESTOS

      Call INSERT(trs, _
                  registro, _
                  DRLinea.RENGLON, _
                  DRLinea.TIPO_IMPUESTO, _
                  DRLinea.DESCRIPCION, _
                  DRLinea.TIPO_JURISDICCION_IIBB, _
                  DRLinea.JURISDICCION_MUNICIPAL, _
                  DRLinea.IMPORTE, _
                  signo_comprobante)

    Next

  End Sub

  ''' <summary>
  ''' tipo_jurisdiccion_iibb is typed as Object and bound as given, so its SQL type is inferred from
  ''' the runtime value passed in.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, _
                           ByVal tipo_impuesto As mTiposGeneral.TiposImpuestosENUM, ByVal descripcion As String, _
                           ByVal tipo_jurisdiccion_iibb As Object, ByVal jurisdiccion_municipal As String, _
                           ByVal importe As Decimal, ByVal signo As Integer)

    Dim Comando As String

    Comando = "INSERT INTO " & vbCrLf & _
              "                           COMPRAS_FACTURAS_IMPUESTOS (" & vbCrLf & _
              "                           REGISTRO_CUIT, " & vbCrLf & _
              "                           REGISTRO, " & vbCrLf & _
              "                           RENGLON, " & vbCrLf & _
              "                           TIPO_IMPUESTO, " & vbCrLf & _
              "                           DESCRIPCION, " & vbCrLf & _
              "                           TIPO_JURISDICCION_IIBB, " & vbCrLf & _
              "                           JURISDICCION_MUNICIPAL, " & vbCrLf & _
              "                           IMPORTE) " & vbCrLf & _
              "                           VALUES (" & vbCrLf & _
              "                           @REGISTRO_CUIT, " & vbCrLf & _
              "                           @REGISTRO, " & vbCrLf & _
              "                           @RENGLON, " & vbCrLf & _
              "                           @TIPO_IMPUESTO, " & vbCrLf & _
              "                           @DESCRIPCION, " & vbCrLf & _
              "                           @TIPO_JURISDICCION_IIBB, " & vbCrLf & _
              "                           @JURISDICCION_MUNICIPAL, " & vbCrLf & _
              "                           @IMPORTE" & vbCrLf & _
              "                           )"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      sqlComando.Parameters.AddWithValue("@REGISTRO", registro)
      sqlComando.Parameters.AddWithValue("@RENGLON", renglon)
      ' The enum is bound through its underlying integer type and lands as a number in the TINYINT
      ' column.
      sqlComando.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
      sqlComando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      sqlComando.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
      sqlComando.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
      ' The sign flips or keeps the stored amount. For example, importe 121.50 with signo -1 is
      ' stored as -121.50, and with signo 1 it is stored unchanged.
      sqlComando.Parameters.AddWithValue("@IMPORTE", importe * signo)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)

    Dim Comando As String

    ' Deletes all lines of the record under the current REGISTRO_CUIT. A record with no lines
    ' leaves the table untouched.
    Comando = "DELETE FROM COMPRAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      sqlComando.Parameters.AddWithValue("@REGISTRO", registro)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

End Class
