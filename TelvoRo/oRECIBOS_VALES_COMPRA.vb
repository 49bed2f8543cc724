' Records which VALES_COMPRA rows a receipt applies and for what amount, in RECIBOS_VALES_COMPRA,
' keyed by mDB.REGISTRO_CUIT, the receipt's REGISTRO and the voucher's registro. INSERT, DELETE,
' APLICAR_IMPUTACIONES and REVERTIR_IMPUTACIONES run on the caller's transaction.
' SELECT_COUNT_REGISTRO_VALES_COMPRA and SELECT_IMPORTE open their own connection, outside any
' caller transaction. The imputation methods read this table to move IMPORTE_PAGADO on
' VALES_COMPRA. So a receipt's rows must exist before APLICAR_IMPUTACIONES runs, and must still
' exist when REVERTIR_IMPUTACIONES runs, that is, before DELETE.
Option Explicit On 

Imports System.Data.SqlClient

Public Class oRECIBOS_VALES_COMPRA

#Region "Create"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sSQL As String
      ' The primary key lets a receipt reference each VALES_COMPRA row at most once. A dataset
      ' that lists the same voucher twice makes INSERT fail on the second row.
      sSQL = "CREATE TABLE RECIBOS_VALES_COMPRA (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, REGISTRO_VALES_COMPRA INT, IMPORTE MONEY, CONSTRAINT PK_RECIBOS_VALES_COMPRA PRIMARY KEY (REGISTRO_CUIT, REGISTRO, REGISTRO_VALES_COMPRA))"
      Using cm As New SqlCommand(sSQL, trs.Connection, trs)
         cm.ExecuteNonQuery()
      End Using

   End Sub

#End Region

   ''' <summary>
   ''' Writes one row for each RECIBOS_VALES_COMPRA row of the dataset, all under the given receipt
   ''' registro. It only records the amounts and leaves VALES_COMPRA untouched; APLICAR_IMPUTACIONES
   ''' changes that table.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsRECIBOS As DataSetVENTAS_RECIBOS)
      For Each recibos_vales_compra As DataSetVENTAS_RECIBOS.RECIBOS_VALES_COMPRARow In dsRECIBOS.RECIBOS_VALES_COMPRA
         Using cm As New SqlCommand("INSERT INTO RECIBOS_VALES_COMPRA (REGISTRO_CUIT, REGISTRO, REGISTRO_VALES_COMPRA, IMPORTE ) VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_VALES_COMPRA, @IMPORTE)", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.Parameters.AddWithValue("@REGISTRO_VALES_COMPRA", recibos_vales_compra.REGISTRO_VALES_COMPRA)
            cm.Parameters.AddWithValue("@IMPORTE", recibos_vales_compra.IMPORTE)
            cm.ExecuteNonQuery()
         End Using
      Next
   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using cm As New SqlCommand("DELETE FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         cm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Counts the receipt lines that reference a VALES_COMPRA row under the current CUIT. When the
   ''' flag is False, the join to RECIBOS keeps only lines of receipts with ANULADO = 0. For
   ''' example, a voucher on one live receipt and one annulled receipt counts 2 with the flag True
   ''' and 1 with it False.
   ''' </summary>
   Public Shared Function SELECT_COUNT_REGISTRO_VALES_COMPRA(ByVal registro_vales_compra As Long, ByVal incluye_registros_recibos_anulados As Boolean) As Long

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         If incluye_registros_recibos_anulados Then
            Using cm As New SqlCommand("SELECT COUNT(*) FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO_VALES_COMPRA = " & registro_vales_compra, cn)
               SELECT_COUNT_REGISTRO_VALES_COMPRA = CInt(cm.ExecuteScalar)
            End Using
         Else
            Using cm As New SqlCommand("SELECT COUNT(*) FROM RECIBOS_VALES_COMPRA INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RECIBOS_VALES_COMPRA.REGISTRO_CUIT AND RECIBOS.REGISTRO = RECIBOS_VALES_COMPRA.REGISTRO WHERE RECIBOS.ANULADO = 0 AND RECIBOS_VALES_COMPRA.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND RECIBOS_VALES_COMPRA.REGISTRO_VALES_COMPRA = " & registro_vales_compra, cn)
               SELECT_COUNT_REGISTRO_VALES_COMPRA = CInt(cm.ExecuteScalar)
            End Using
         End If
      End Using

   End Function

   ''' <summary>
   ''' Adds each line's IMPORTE to IMPORTE_PAGADO of the VALES_COMPRA row it references. The UPDATEs
   ''' run while the reader is still open on the same connection, which SqlClient accepts only when
   ''' multiple active result sets are enabled.
   ''' </summary>
   Public Shared Sub APLICAR_IMPUTACIONES(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using cm As New SqlCommand("SELECT * FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         Using dr As SqlDataReader = cm.ExecuteReader

         Do While dr.Read
            ' Str writes the amount with a period as decimal separator in any culture, and with a
            ' leading space for non-negative values. For example, 150.5 becomes " 150.5", so the
            ' statement reads IMPORTE_PAGADO + 150.5.
            Using cmVales_Compra As New SqlCommand("UPDATE VALES_COMPRA SET IMPORTE_PAGADO = IMPORTE_PAGADO + " & Str(dr("IMPORTE")) & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & dr("REGISTRO_VALES_COMPRA").ToString, trs.Connection, trs)
               cmVales_Compra.ExecuteNonQuery()
            End Using
         Loop
         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Inverse of APLICAR_IMPUTACIONES: subtracting the same IMPORTE values restores IMPORTE_PAGADO,
   ''' as long as the receipt's lines have not changed between the two calls.
   ''' </summary>
   Public Shared Sub REVERTIR_IMPUTACIONES(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using cm As New SqlCommand("SELECT * FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         Using dr As SqlDataReader = cm.ExecuteReader

         Do While dr.Read
            Using cmVales_Compra As New SqlCommand("UPDATE VALES_COMPRA SET IMPORTE_PAGADO = IMPORTE_PAGADO - " & Str(dr("IMPORTE")) & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & dr("REGISTRO_VALES_COMPRA").ToString, trs.Connection, trs)
               cmVales_Compra.ExecuteNonQuery()
            End Using
         Loop
         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Returns the IMPORTE of the first row read that references registro_vale_credito under the
   ''' current CUIT, or 0 when no row does. If several rows match, there is no ORDER BY, so which
   ''' one is read first is up to the server.
   ''' </summary>
   Public Shared Function SELECT_IMPORTE(ByVal registro As Integer, ByVal registro_vale_credito As Integer) As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlCommand("SELECT IMPORTE FROM RECIBOS_VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO_VALES_COMPRA = " & registro_vale_credito, cn)
            Dim dr As SqlDataReader
            dr = cm.ExecuteReader()
            If dr.Read() Then
               SELECT_IMPORTE = dr.Item(0)
            Else
               SELECT_IMPORTE = 0
            End If
            dr.Close()
         End Using
      End Using
   End Function

End Class
