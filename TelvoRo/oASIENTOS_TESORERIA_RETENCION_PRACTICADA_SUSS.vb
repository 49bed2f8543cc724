' Manages a table of withholding rows keyed by REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO: it
' creates the table with its index, inserts a row, checks whether a key exists and deletes by key.
' REGISTRO_CUIT is never a parameter here; every statement takes it from the shared
' mDB.REGISTRO_CUIT, so all reads and writes are scoped to whatever that value holds at call time.
' CREATE, INSERT and DELETE run on the caller's transaction and commit or roll back with the
' caller's other work. EXISTE opens its own connection outside any transaction.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS

  ''' <summary>
  ''' The table has no primary key, so the same key triple can be stored more than once. The index
  ''' created afterwards is not unique and covers exactly the three columns that EXISTE and DELETE
  ''' filter on.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim Comando As String

    Comando = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS " & _
              "(REGISTRO_CUIT INTEGER NOT NULL, " & _
              "NUMERO_LOCAL TINYINT NOT NULL, " & _
              "REGISTRO INTEGER NOT NULL, " & _
              "CODIGO_REGIMEN SMALLINT, " & _
              "DESCRIPCION_REGIMEN NVARCHAR(50), " & _
              "NUMERO_CERTIFICADO INT, " & _
              "IMPORTE_OPERACION MONEY, " & _
              "IMPORTE_NETO MONEY, " & _
              "IMPORTE_RETENIDO MONEY, " & _
              "RENGLON_IMPUTACION SMALLINT)"

    ' Both statements run on the caller's transaction, so a rollback removes the table and the
    ' index together.
    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

    Comando = "CREATE INDEX IX_ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS ON ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)"
    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal comprobante_numero1 As Integer, ByVal TRetencionPracticadaSUSS As mTiposGeneral.TRetencionPracticadaSUSS)

    Dim Comando As String

    Comando = "INSERT INTO ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS " & _
              "(REGISTRO_CUIT, " & _
              "NUMERO_LOCAL, " & _
              "REGISTRO, " & _
              "CODIGO_REGIMEN, " & _
              "DESCRIPCION_REGIMEN, " & _
              "NUMERO_CERTIFICADO, " & _
              "IMPORTE_OPERACION, " & _
              "IMPORTE_NETO, " & _
              "IMPORTE_RETENIDO, " & _
              "RENGLON_IMPUTACION) " & _
              "VALUES " & _
              "(@REGISTRO_CUIT, " & _
              "@NUMERO_LOCAL, " & _
              "@REGISTRO, " & _
              "@CODIGO_REGIMEN, " & _
              "@DESCRIPCION_REGIMEN, " & _
              "@NUMERO_CERTIFICADO, " & _
              "@IMPORTE_OPERACION, " & _
              "@IMPORTE_NETO, " & _
              "@IMPORTE_RETENIDO, " & _
              "@RENGLON_IMPUTACION)"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      ' SqlClient binds parameters by name, so the order of these AddWithValue calls need not
      ' follow the column list, as IMPORTE_OPERACION added before NUMERO_CERTIFICADO shows.
      sqlComando.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      sqlComando.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      sqlComando.Parameters.AddWithValue("@REGISTRO", registro)
      sqlComando.Parameters.AddWithValue("@CODIGO_REGIMEN", TRetencionPracticadaSUSS.codigo_regimen)
      sqlComando.Parameters.AddWithValue("@DESCRIPCION_REGIMEN", TRetencionPracticadaSUSS.descripcion_regimen)
      sqlComando.Parameters.AddWithValue("@IMPORTE_OPERACION", TRetencionPracticadaSUSS.importe_operacion)
      ' The certificate number is written as zero on every insert, whatever the record passed in
      ' holds.
      sqlComando.Parameters.AddWithValue("@NUMERO_CERTIFICADO", 0)
      sqlComando.Parameters.AddWithValue("@IMPORTE_NETO", TRetencionPracticadaSUSS.importe_neto)
      sqlComando.Parameters.AddWithValue("@IMPORTE_RETENIDO", TRetencionPracticadaSUSS.importe_retenido)
      sqlComando.Parameters.AddWithValue("@RENGLON_IMPUTACION", TRetencionPracticadaSUSS.renglon_imputacion)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Returns True when one or more rows match the key under the current REGISTRO_CUIT, so duplicate
  ''' rows still count as a single "exists". COUNT(*) returns an int, which CLng widens before the
  ''' comparison.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

    EXISTE = False

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      Using sqlComando As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS WHERE " & _
                                         "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                         "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                         "REGISTRO = @REGISTRO", sqlConexion)

        sqlComando.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        sqlComando.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        sqlComando.Parameters.AddWithValue("@REGISTRO", registro)

        If CLng(sqlComando.ExecuteScalar) > 0 Then
          EXISTE = True
        Else
          EXISTE = False
        End If

      End Using

    End Using

  End Function

  ''' <summary>
  ''' Removes every row carrying the key triple, duplicates included. A key with no rows affects
  ''' nothing and raises no error.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

    Dim Comando As String

    Comando = "DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & "NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      sqlComando.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      sqlComando.Parameters.AddWithValue("@REGISTRO", registro)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

End Class
