' Declares an empty class, importing the SQL client and encryption namespaces.
Imports System.Data.SqlClient
Imports Sylania_Encriptacion_Lib.CLib

Public Class oAP_TABLA_UNIDADES_FACTURACION


End Class
