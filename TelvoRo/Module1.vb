' Builds SQL Server connection strings from a server, an optional instance, a database and login
' credentials. Every string turns on multiple active result sets and sets a three-second
' connection timeout.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Module Module1

  Public Function GetCadenaConexion(ByVal Servidor As String, ByVal Instancia As String, ByVal NombreDB As String, ByVal Login As String, ByVal Password As String) As String

    ' An empty instance leaves the data source as the bare server name. Otherwise server and
    ' instance are joined with a backslash, so "SRV" and "INST" give "SRV\INST".
    If Instancia <> "" Then
      GetCadenaConexion = "Data Source=" & Servidor & "\" & Instancia & _
                          "; Initial Catalog = " & NombreDB & _
                          "; MultipleActiveResultSets=True; " & _
                          "User ID =" & Login & "; Password =" & Password & " ;Connection Timeout = 3"
    Else
      GetCadenaConexion = "Data Source=" & Servidor & _
                          "; Initial Catalog = " & NombreDB & _
                          "; MultipleActiveResultSets=True; " & _
                          "User ID =" & Login & "; Password =" & Password & " ;Connection Timeout = 3"
    End If

  End Function

End Module
