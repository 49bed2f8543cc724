' Keeps the TIPOS_COBRANZA_FACTURA_CREDITO lookup table, mapping each
' TiposCobranzaFacturaCreditoENUM value to a description and a short code stored in VALOR. CREATE
' builds the table from a CDATA literal and seeds it through INICIALIZA, which clears the table
' and inserts the two known types inside the caller's transaction. SELECT_DESCRIPCION and
' SELECT_VALOR each open their own connection and fetch one column for a type with a parameterised
' query.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTIPOS_COBRANZA_FACTURA_CREDITO
   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' TIPO is SMALLINT here, unlike the TINYINT keys of the other lookup tables, so enum values
      ' up to 32767 fit. The literal's .Value keeps its line breaks, which SQL Server reads as
      ' whitespace.
      Dim sQry = <![CDATA[CREATE TABLE TIPOS_COBRANZA_FACTURA_CREDITO ( 
                           TIPO SMALLINT NOT NULL,  
                           DESCRIPCION NVARCHAR(50),  
                           VALOR NVARCHAR(50),  
                           CONSTRAINT PK_TIPOS_COBRANZA_FACTURA_CREDITO PRIMARY KEY (TIPO))]]>.Value
      Using oCmd As New SqlClient.SqlCommand(sQry.ToString, trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INICIALIZA(trs)
   End Sub

   ''' <summary>
   ''' Insert
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <param name="descripcion"></param>
   ''' <param name="valor"></param>
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposCobranzaFacturaCreditoENUM, descripcion As String, valor As String)
      ' TIPO is the primary key, so inserting an existing type raises a SqlException; VALOR is
      ' limited to 50 characters.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_COBRANZA_FACTURA_CREDITO (TIPO, DESCRIPCION, VALOR) VALUES (@TIPO, @DESCRIPCION, @VALOR)", trs.Connection, trs)
         oCmd.Parameters.AddWithValue("@TIPO", tipo)
         oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         oCmd.Parameters.AddWithValue("@VALOR", valor)
         oCmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' DESCRIPCION
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <returns></returns>
   Overloads Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCobranzaFacturaCreditoENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_COBRANZA_FACTURA_CREDITO WHERE TIPO = @TIPO", oCnn)
            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            ' ExecuteScalar returns the first column of the first row. With no matching row it
            ' returns Nothing, and ToString then throws; a NULL DESCRIPCION yields DBNull, whose
            ' ToString is an empty string.
            res = oCmd.ExecuteScalar.ToString
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' VALOR
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <returns></returns>
   Overloads Shared Function SELECT_VALOR(ByVal tipo As TiposCobranzaFacturaCreditoENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT VALOR FROM TIPOS_COBRANZA_FACTURA_CREDITO WHERE TIPO = @TIPO", oCnn)
            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            ' Same behaviour as SELECT_DESCRIPCION; for the seeded rows this returns the code, for
            ' example "SCA" for TransmisionSistemaCirculacionAbiertaSCA.
            res = oCmd.ExecuteScalar.ToString
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' Clearing first makes this a full reset: afterwards exactly the two rows below exist,
      ' whatever was there before.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COBRANZA_FACTURA_CREDITO", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using

      oTIPOS_COBRANZA_FACTURA_CREDITO.INSERT(trs, TiposCobranzaFacturaCreditoENUM.TransmisionSistemaCirculacionAbiertaSCA,
                                   "Transmisión al sistema de circulación abierta", "SCA")

      oTIPOS_COBRANZA_FACTURA_CREDITO.INSERT(trs, TiposCobranzaFacturaCreditoENUM.TransmisionAgenteDepositoColectivoADC,
                                   "Transmisión a un agente de depósito colectivo", "ADC")
   End Sub
End Class
