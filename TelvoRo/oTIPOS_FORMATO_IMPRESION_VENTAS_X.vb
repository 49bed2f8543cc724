' Holds the lookup table of invoice print formats, keyed by the numeric value of
' mTiposGeneral.TiposFormatoImpresionFacturasX with a text description. CREATE builds the table
' and then seeds it through INICIALIZA within the same transaction. INICIALIZA can also be called
' on its own; it wipes the table and leaves exactly the five entries coded there.
' SELECT_DESCRIPCION reads one description through its own connection.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class oTIPOS_FORMATO_IMPRESION_VENTAS_X

  Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

    Dim Comando As String

    ' TIPO is a TINYINT primary key, so each enum value stored must fit 0 to 255 and appear only
    ' once.
    Comando = "CREATE TABLE TIPOS_FORMATO_IMPRESION_VENTAS_X (" & vbCrLf & _
              "         TIPO TINYINT NOT NULL, " & vbCrLf & _
              "         DESCRIPCION NVARCHAR(50), " & vbCrLf & _
              "         CONSTRAINT PK_TIPOS_FORMATO_IMPRESION_VENTAS_X PRIMARY KEY (TIPO))"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

    INICIALIZA(trs)

  End Sub

  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposFormatoImpresionFacturasX, ByVal descripcion As String)

    Dim Comando As String

    Comando = "INSERT INTO TIPOS_FORMATO_IMPRESION_VENTAS_X (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@TIPO", tipo)
      sqlComando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' The type is expected to exist. With no matching row, Read returns False and reading the
  ''' descripcion column then raises an exception.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposFormatoImpresionFacturasX) As String

    Dim Consulta As String

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      Consulta = "SELECT DESCRIPCION FROM TIPOS_FORMATO_IMPRESION_VENTAS_X WHERE TIPO = @TIPO"

      Using sqlComando As New SqlCommand(Consulta, sqlConexion)

        Dim dr As SqlDataReader

        sqlComando.Parameters.AddWithValue("@TIPO", tipo)
        dr = sqlComando.ExecuteReader
        dr.Read()
        SELECT_DESCRIPCION = dr("descripcion").ToString
        dr.Close()

      End Using

    End Using

  End Function

  Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

    ' Clearing the table first lets re-seeding run on a table that already holds rows without
    ' violating the primary key. Any entry not in the list below is removed.
    Using sqlComando As New SqlCommand("DELETE FROM TIPOS_FORMATO_IMPRESION_VENTAS_X", trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

    Call INSERT(trs, mTiposGeneral.TiposFormatoImpresionFacturasX.A4NormalCrystal, "A4 NORMAL CRYSTAL")
    Call INSERT(trs, mTiposGeneral.TiposFormatoImpresionFacturasX.A4EcoVerticalPrinterObject, "A4 ECONOMICA VERTICAL PRINTER OBJECT")
    Call INSERT(trs, mTiposGeneral.TiposFormatoImpresionFacturasX.A4SinMembreteCrystal, "A4 S/M CRYSTAL")
    Call INSERT(trs, mTiposGeneral.TiposFormatoImpresionFacturasX.TiqueRolloConEncabezadoRolloAncho, "TIQUE ROLLO C/M")
    Call INSERT(trs, mTiposGeneral.TiposFormatoImpresionFacturasX.TiqueRolloAnchoSinMebrete, "TIQUE ROLLO S/M")

  End Sub

End Class
