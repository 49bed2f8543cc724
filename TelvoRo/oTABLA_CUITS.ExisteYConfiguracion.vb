' Reads and updates rows of the TABLA_CUITS table, opening a new SQL Server connection for each
' call from the connection string in mDB. A row is found either by its CUIT text or by its integer
' REGISTRO key, and SELECT_REGISTRO_CUIT turns a CUIT into the key that the update methods take.
' Each method opens a connection, runs one statement and disposes it, so the calls share no state
' and need no order. Optional inputs become database NULL through three markers: a zero enum, a
' Nothing string, or Integer.MinValue for the port.
Imports System.Data.SqlClient
Imports TelvoRo.mDB

Partial Public Class oTABLA_CUITS

    Public Shared Sub UPDATE_TIPO_WEBSERVICE(registro As Integer, fe_tipo_webservice As TiposWebServicesEnum)

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)

            cn.Open()

            Using cm As New SqlCommand("UPDATE TABLA_CUITS SET FE_TIPO_WEBSERVICE = @FE_TIPO_WEBSERVICE WHERE REGISTRO = " & registro, cn)


                ' A zero enum value is stored as NULL rather than 0, so the column stays empty
                ' when no web service type is chosen. Any other value is sent as the enum's
                ' number.
                If fe_tipo_webservice = 0 Then
                    cm.Parameters.AddWithValue("@FE_TIPO_WEBSERVICE", DBNull.Value)
                Else
                    cm.Parameters.AddWithValue("@FE_TIPO_WEBSERVICE", fe_tipo_webservice)
                End If

                cm.ExecuteNonQuery()

            End Using


        End Using


    End Sub

    Public Shared Sub UPDATE_SMTP(registro As Integer, mail As String, user_name As String, password As String, host As String, puerto As Integer, enabled_ssl As Boolean, subject As String, body As String)

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cn.Open()


            Using cm As New SqlCommand("UPDATE TABLA_CUITS SET FE_MAIL_SMTP_MAIL = @FE_MAIL_SMTP_MAIL, FE_MAIL_SMTP_USER_NAME = @FE_MAIL_SMTP_USER_NAME, FE_MAIL_SMTP_PASSWORD = @FE_MAIL_SMTP_PASSWORD, FE_MAIL_SMTP_HOST = @FE_MAIL_SMTP_HOST, FE_MAIL_SMTP_PORT = @FE_MAIL_SMTP_PORT, FE_MAIL_SMTP_ENABLE_SSL = @FE_MAIL_SMTP_ENABLE_SSL, FE_MAIL_SMTP_MENSAJE_SUBJECT = @FE_MAIL_SMTP_MENSAJE_SUBJECT, FE_MAIL_SMTP_MENSAJE_BODY = @FE_MAIL_SMTP_MENSAJE_BODY WHERE REGISTRO = " & registro, cn)

                ' The CObj cast lets If choose between a String and DBNull.Value, so a Nothing
                ' string is stored as NULL. An empty string is still stored as an empty string.
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_MAIL", If(CObj(mail), DBNull.Value))
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_USER_NAME", If(CObj(user_name), DBNull.Value))
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_PASSWORD", If(CObj(password), DBNull.Value))
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_HOST", If(CObj(host), DBNull.Value))

                ' Integer.MinValue means "no port". For example, MinValue stores NULL, while 587
                ' stores 587.
                If puerto <> Integer.MinValue Then
                    cm.Parameters.AddWithValue("@FE_MAIL_SMTP_PORT", puerto)
                Else
                    cm.Parameters.AddWithValue("@FE_MAIL_SMTP_PORT", DBNull.Value)
                End If


                ' The SSL flag has no NULL marker, so every call writes it as true or false.
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_ENABLE_SSL", enabled_ssl)
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_MENSAJE_SUBJECT", If(CObj(subject), DBNull.Value))
                cm.Parameters.AddWithValue("@FE_MAIL_SMTP_MENSAJE_BODY", If(CObj(body), DBNull.Value))


                cm.ExecuteNonQuery()


            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Returns the REGISTRO of the first matching row, or 0 when no row has this CUIT, so callers
    ''' can read 0 as "not found". A Nothing cuit is searched as an empty string.
    ''' </summary>
    Shared Function SELECT_REGISTRO_CUIT(cuit As String) As Integer

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)

            cn.Open()

            Using cm As New SqlCommand("SELECT REGISTRO FROM TABLA_CUITS WHERE CUIT = @CUIT", cn)
                cm.Parameters.AddWithValue("@CUIT", If(cuit, String.Empty))
                Dim r As SqlDataReader = cm.ExecuteReader
                If r.Read Then
                    ' If several rows share the CUIT, the one the server returns first is used,
                    ' and the query sets no order.
                    SELECT_REGISTRO_CUIT = CInt(r(0))
                Else
                    SELECT_REGISTRO_CUIT = 0
                End If
                r.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Counts the matching rows and returns True for one or more, so duplicate CUITs still give
    ''' True.
    ''' </summary>
    Shared Function EXISTE(cuit As String) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE CUIT = @CUIT", cn)
                cm.Parameters.AddWithValue("@CUIT", If(cuit, String.Empty))
                If Convert.ToInt32(cm.ExecuteScalar) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    Shared Function EXISTE(registro As Integer) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                If Convert.ToInt32(cm.ExecuteScalar) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sets ACTIVO to 1. A REGISTRO with no row updates nothing and raises no error.
    ''' </summary>
    Shared Sub UPDATE_ACTIVAR(registro As Integer)

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)

            cn.Open()

            Using cm As New SqlCommand("UPDATE TABLA_CUITS SET ACTIVO = 1 WHERE REGISTRO = " & registro, cn)
                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    Public Shared Sub UPDATE_TIPO_CONTROL_FACTURACION_REMITO(registro As Integer, tipo_control_facturacion_remito As TiposControlFacturacionRemitoENUM)

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)

            cn.Open()

            ' The enum is joined into the SQL text as its number, so 0 is written as 0, unlike
            ' UPDATE_TIPO_WEBSERVICE, which turns 0 into NULL.
            Using cm As New SqlCommand("UPDATE TABLA_CUITS SET TIPO_CONTROL_FACTURACION_REMITOS = " & tipo_control_facturacion_remito & " WHERE REGISTRO = " & registro, cn)
                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    Public Shared Sub UPDATE_TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA(registro As Integer, tipo_control_facturacion_remito As TiposControlFacturacionRemitoENUM)

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER)

            cn.Open()

            Using cm As New SqlCommand("UPDATE TABLA_CUITS SET TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA = @TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA WHERE REGISTRO = @REGISTRO", cn)

                cm.Parameters.AddWithValue("@REGISTRO", registro)
                ' The enum goes through a parameter with no zero-to-NULL mapping, so every value,
                ' including 0, is stored as its number in the RECEPCION_COMPRA column.
                cm.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA", tipo_control_facturacion_remito)

                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

End Class
