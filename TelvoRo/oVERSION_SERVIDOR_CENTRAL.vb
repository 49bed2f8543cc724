' Reads the version record of the central database, opening a new connection from oDBCentral's
' central connection string on each call and returning either its NUMERO or its LLAVE.
Imports System.Data.SqlClient

''' <summary>
''' Versiones de la base de datos
''' </summary>
Public Class oVERSION_SERVIDOR_CENTRAL
   ''' <summary>
   ''' SELECT_VERSION
   ''' </summary>
   ''' <returns></returns>
   Shared Function SELECT_VERSION() As Integer
      Dim version As Integer
      Using oCnn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT NUMERO FROM VERSION", oCnn)
            ' ExecuteScalar gives the first row's NUMERO. With no rows it returns Nothing, which
            ' CInt turns into 0, while a NULL NUMERO makes CInt throw.
            version = CInt(oCmd.ExecuteScalar)
         End Using
      End Using
      Return version
   End Function

   ''' <summary>
   ''' SELECT_VERSION_LLAVE
   ''' </summary>
   ''' <returns></returns>
   Shared Function SELECT_VERSION_LLAVE() As String
      Dim llave As String
      Using oCnn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT LLAVE FROM VERSION", oCnn)
            Dim odr = oCmd.ExecuteReader
            ' Only the first row is read; an empty VERSION table returns an empty string instead
            ' of throwing.
            If odr.Read Then
               llave = odr.Item(0).ToString
            Else
               llave = ""
            End If
            odr.Close()
         End Using
      End Using
      Return llave
   End Function
End Class
