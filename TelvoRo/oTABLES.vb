Imports System.Data.SqlClient

''' <summary>
''' Maneja la estructura de las tablas del programa
''' </summary>
Public Class oTABLES

   ''' <summary>
   ''' Columnas
   ''' </summary>
   ''' <param name="table"></param>
   ''' <param name="cnn"></param>
   ''' <param name="trs"></param>
   ''' <returns></returns>
   Overloads Shared Function COLUMNS(table As String, cnn As SqlConnection, Optional trs As SqlTransaction = Nothing) As DataTable
      Dim res As New DataTable
      ' There is no schema filter, so a name found in several schemas returns the columns of all
      ' of them. Rows sort by name, not by position, and an unknown table yields an empty
      ' DataTable.
      Dim qry As String = <![CDATA[
      SELECT *
      FROM Information_Schema.Columns
      WHERE TABLE_NAME = @TABLE
      ORDER BY COLUMN_NAME
      ]]>.Value
      Using cmd = New SqlDataAdapter(qry, cnn)
         ' If cnn has an open transaction, trs must be passed or the command throws.
         If Not trs Is Nothing Then
            cmd.SelectCommand.Transaction = trs
         End If
         cmd.SelectCommand.Parameters.AddWithValue("@TABLE", table)
         cmd.Fill(res)
      End Using
      Return res
   End Function

End Class
