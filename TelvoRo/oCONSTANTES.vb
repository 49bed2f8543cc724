' Creates, seeds and reads the SQL Server tables holding web-service endpoint addresses and the
' database version record. oTIPOS_WEBSERVICES builds TIPOS_WEBSERVICE, fills it with one row per
' environment, and its SELECT_ functions each return one URL column for a TiposWebServicesEnum
' value. oVERSION_PUNTO_VENTA and oVERSION both act on the same VERSION and VERSION_HISTORIAL
' tables. UPDATE_VERSION must run before UPDATE_VERSION_LLAVE can store anything, because the
' latter only updates an existing row. Methods taking a SqlTransaction run on its connection, so
' their changes commit or roll back together; the rest open their own connection per call.
Imports System.Data.SqlClient

Public Class oTIPOS_WEBSERVICES
    ''' <summary>
    ''' Creates the table and seeds it inside the caller's transaction, so a rollback leaves neither
    ''' the table nor its rows. Calling it when the table already exists makes CREATE TABLE throw.
    ''' TIPO is the primary key, so no environment can get two rows.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

        Dim c As String = "CREATE TABLE TIPOS_WEBSERVICE (" _
                          & "TIPO TINYINT NOT NULL, " _
                          & "DESCRIPCION NVARCHAR(255), " _
                          & "URLWSAAWSDL NVARCHAR(255), " _
                          & "URLWSFEV1 NVARCHAR(255), " _
                          & "URLWSPADRONA4 NVARCHAR(255), " _
                          & "URLWSPADRONA5 NVARCHAR(255), " _
                          & "URLWSFECRED NVARCHAR(255), " _
                          & "CONSTRAINT PK_TIPOS_WEBSERVICE PRIMARY KEY (TIPO))"
        Using cmd As New SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Seeding runs in the same transaction right after creation, so this path never leaves the
        ' table empty.
        oTIPOS_WEBSERVICES.INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Parameterized insert of one environment row. A TIPO already present violates
    ''' PK_TIPOS_WEBSERVICE and throws, which is why INICIALIZA deletes every row first.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Short, ByVal descripcion As String, ByVal urlwsaawsdl As String, ByVal urlwsfev1 As String, ByVal urlwspadrona4 As String, ByVal urlwspadrona5 As String, ByVal urlwsfecred As String)

        Using cmd As New SqlCommand("INSERT INTO TIPOS_WEBSERVICE (TIPO, DESCRIPCION, URLWSAAWSDL, URLWSFEV1, URLWSPADRONA4, URLWSPADRONA5, URLWSFECRED) VALUES (@TIPO, @DESCRIPCION, @URLWSAAWSDL, @URLWSFEV1, @URLWSPADRONA4, @URLWSPADRONA5, @URLWSFECRED)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@URLWSAAWSDL", urlwsaawsdl)
            cmd.Parameters.AddWithValue("@URLWSFEV1", urlwsfev1)
            cmd.Parameters.AddWithValue("@URLWSPADRONA4", urlwspadrona4)
            cmd.Parameters.AddWithValue("@URLWSPADRONA5", urlwspadrona5)
            cmd.Parameters.AddWithValue("@URLWSFECRED", urlwsfecred)

            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads the login-service WSDL address for one environment. The enum is concatenated into the
    ''' SQL text, where VB renders it as its numeric value, so the WHERE compares against the
    ''' TINYINT TIPO. The result is an empty string both for a missing row and for a NULL column,
    ''' since DBNull.ToString is empty.
    ''' </summary>
    Public Shared Function SELECT_URLWSAAWSDL(ByVal tipo As TiposWebServicesEnum) As String

        Dim urlwsaawsdl As String

        ' A fresh connection per call; the Using blocks close it even when the query throws.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT URLWSAAWSDL FROM TIPOS_WEBSERVICE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    urlwsaawsdl = dr(0).ToString
                Else
                    urlwsaawsdl = ""
                End If
                dr.Close()
            End Using
        End Using

        Return urlwsaawsdl

    End Function

    ''' <summary>
    ''' Same lookup pattern for the electronic-invoice WSDL address, with an empty string for a
    ''' missing row or a NULL column.
    ''' </summary>
    Public Shared Function SELECT_URLWSFEV1(ByVal tipo As TiposWebServicesEnum) As String

        Dim urlwsfev1 As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT URLWSFEV1 FROM TIPOS_WEBSERVICE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    urlwsfev1 = dr(0).ToString
                Else
                    urlwsfev1 = ""
                End If
                dr.Close()
            End Using
        End Using

        Return urlwsfev1

    End Function

    ''' <summary>
    ''' Same lookup pattern for the A4 padron service address.
    ''' </summary>
    Public Shared Function SELECT_URLWSPADRONA4(ByVal tipo As TiposWebServicesEnum) As String

        Dim urlwspadrona4 As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT URLWSPADRONA4 FROM TIPOS_WEBSERVICE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    urlwspadrona4 = dr(0).ToString
                Else
                    urlwspadrona4 = ""
                End If
                dr.Close()
            End Using
        End Using

        Return urlwspadrona4

    End Function

    ''' <summary>
    ''' Same lookup pattern for the A5 padron service address.
    ''' </summary>
    Public Shared Function SELECT_URLWSPADRONA5(ByVal tipo As TiposWebServicesEnum) As String

        Dim urlwspadrona5 As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT URLWSPADRONA5 FROM TIPOS_WEBSERVICE WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    urlwspadrona5 = dr(0).ToString
                Else
                    urlwspadrona5 = ""
                End If
                dr.Close()
            End Using
        End Using

        Return urlwspadrona5

    End Function

    ''' <summary>
    ''' Gives the same kind of result as the other lookups. Here, though, the environment value
    ''' travels as a command parameter instead of being spliced into the SQL text.
    ''' </summary>
    Public Shared Function SELECT_URLWSFECRED(ByVal tipo As TiposWebServicesEnum) As String

        Dim urlwsfecred As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT URLWSFECRED FROM TIPOS_WEBSERVICE WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    urlwsfecred = dr(0).ToString
                Else
                    urlwsfecred = ""
                End If
                dr.Close()
            End Using
        End Using

        Return urlwsfecred

    End Function

    ''' <summary>
    ''' Resets the table to exactly two rows, production and homologation, inside the caller's
    ''' transaction. The DELETE comes first so the inserts never collide with existing keys. Running
    ''' it again on a populated table ends with the same contents.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

        Using cmd As New SqlCommand("DELETE FROM TIPOS_WEBSERVICE", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Each call's URL arguments follow INSERT's order: login service, electronic invoice,
        ' padron A4, padron A5, then the FECRED service.
        INSERT(trs, TiposWebServicesEnum.Produccion, "Web Services de producción", "https://wsaa.afip.gov.ar/ws/services/LoginCms?WSDL", "https://servicios1.afip.gov.ar/wsfev1/service.asmx?WSDL", "https://aws.afip.gov.ar/sr-padron/webservices/personaServiceA4?WSDL", "https://aws.afip.gov.ar/sr-padron/webservices/personaServiceA5?WSDL", "https://serviciosjava.afip.gob.ar/wsfecred/FECredService?wsdl")
        INSERT(trs, TiposWebServicesEnum.Homologacion, "Web Services de homologación", "https://wsaahomo.afip.gov.ar/ws/services/LoginCms?WSDL", "https://wswhomo.afip.gov.ar/wsfev1/service.asmx?WSDL", "https://awshomo.afip.gov.ar/sr-padron/webservices/personaServiceA4?WSDL", "https://awshomo.afip.gov.ar/sr-padron/webservices/personaServiceA5?WSDL", "https://fwshomo.afip.gov.ar/wsfecred/FECredService?wsdl")

    End Sub

End Class

''' <summary>
''' Operates on the VERSION and VERSION_HISTORIAL tables, which oVERSION creates and reads with the
''' same statements. Both classes therefore see each other's changes.
''' </summary>
Public Class oVERSION_PUNTO_VENTA

    ''' <summary>
    ''' No key or constraint limits VERSION to one row; UPDATE_VERSION keeps that rule by inserting
    ''' only when the table is empty. LLAVE holds at most 8 characters.
    ''' </summary>
    Public Shared Sub [CREATE_VERSION](ByVal trs As SqlTransaction)

        Dim c As String = "CREATE TABLE VERSION (NUMERO INT, FECHA DATE, LLAVE NVARCHAR(8), F_MODI DATETIME)"
        Using cmd As New SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' History table with no key, so nothing stops two rows from sharing a NUMERO.
    ''' </summary>
    Public Shared Sub [CREATE_VERSION_HISTORIAL](ByVal trs As SqlTransaction)

        Dim c As String = "CREATE TABLE VERSION_HISTORIAL (NUMERO INT, VERSION_PROGRAMA NVARCHAR(30), FECHA_LANZAMIENTO DATE, COMENTARIOS NVARCHAR(255), F_ALTA DATETIME)"
        Using cmd As New SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, so it sees uncommitted changes made earlier in that
    ''' transaction. It returns 0 when VERSION has no row and reads only the first row returned. A
    ''' NULL NUMERO makes CInt throw on DBNull.
    ''' </summary>
    Public Shared Function SELECT_VERSION_DATA_BASE(ByVal trs As SqlTransaction) As Integer

        Dim numero As Integer
        Using cmd As New SqlCommand("SELECT NUMERO FROM VERSION", trs.Connection, trs)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read Then
                numero = CInt(dr(0))
            Else
                numero = 0
            End If
            dr.Close()
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Own-connection variant using ExecuteScalar. With no row the scalar is Nothing, and
    ''' CInt(Nothing) gives 0, matching the transactional overload. A NULL NUMERO comes back as
    ''' DBNull, and CInt throws.
    ''' </summary>
    Public Shared Function SELECT_VERSION_DATA_BASE() As Integer

        Dim numero As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO FROM VERSION", cnn)
                numero = CInt(cmd.ExecuteScalar())
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Insert-or-update of the version row. With a count of 0 it inserts. Otherwise the UPDATE has
    ''' no WHERE, so it overwrites every row and they all end up equal. F_MODI takes the clock of
    ''' the machine running this code, not the server's.
    ''' </summary>
    Public Shared Sub UPDATE_VERSION(ByVal trs As SqlTransaction, ByVal numero_version As Integer, ByVal fecha_version As DateTime)

        Dim cantidad = 0
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM VERSION", trs.Connection, trs)
            cantidad = Convert.ToInt32(cmd.ExecuteScalar())
        End Using

        If cantidad = 0 Then
            Using cmd As New SqlCommand("INSERT INTO VERSION (NUMERO, FECHA, F_MODI) VALUES (@NUMERO, @FECHA, @F_MODI)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@NUMERO", numero_version)
                cmd.Parameters.AddWithValue("@FECHA", fecha_version)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.ExecuteNonQuery()
            End Using
        Else
            Using cmd As New SqlCommand("UPDATE VERSION SET NUMERO = @NUMERO, FECHA = @FECHA, F_MODI = @F_MODI", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@NUMERO", numero_version)
                cmd.Parameters.AddWithValue("@FECHA", fecha_version)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.ExecuteNonQuery()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Adds one history row with F_ALTA stamped from the local clock. VERSION_PROGRAMA is
    ''' NVARCHAR(30) and COMENTARIOS is NVARCHAR(255), so longer strings cannot be stored whole.
    ''' </summary>
    Public Shared Sub INSERT_HISTORIAL_VERSION(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal product_version As String, ByVal fecha_lanzamiento As Date, ByVal comentarios As String)
        Using cmd As New SqlCommand("INSERT INTO VERSION_HISTORIAL (NUMERO, VERSION_PROGRAMA, FECHA_LANZAMIENTO, COMENTARIOS, F_ALTA) VALUES (@NUMERO, @VERSION_PROGRAMA, @FECHA_LANZAMIENTO, @COMENTARIOS, @F_ALTA)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@VERSION_PROGRAMA", product_version)
            cmd.Parameters.AddWithValue("@FECHA_LANZAMIENTO", fecha_lanzamiento)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sets LLAVE on every VERSION row through its own connection, outside any transaction. With no
    ''' row present it changes nothing and raises no error, so UPDATE_VERSION must have created the
    ''' row first. The value must fit the 8-character column.
    ''' </summary>
    Public Shared Sub UPDATE_VERSION_LLAVE(ByVal llave As String)
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("UPDATE VERSION SET LLAVE = @LLAVE", cnn)
                cmd.Parameters.AddWithValue("@LLAVE", llave)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the stored LLAVE, or an empty string when VERSION is empty or LLAVE is NULL.
    ''' </summary>
    Public Shared Function SELECT_VERSION_LLAVE() As String

        Dim llave As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT LLAVE FROM VERSION", cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader()
                If dr.Read Then
                    llave = dr(0).ToString
                Else
                    llave = ""
                End If
                dr.Close()
            End Using
        End Using

        Return llave

    End Function

End Class

''' <summary>
''' Same table operations as oVERSION_PUNTO_VENTA, plus the version number and date that this code
''' carries.
''' </summary>
Public Class oVERSION

    ''' <summary>
    ''' Shared fields rather than Const, so they can be reassigned at run time. The pair matches the
    ''' NUMERO and FECHA values that UPDATE_VERSION writes.
    ''' </summary>
    Public Shared CONST_VERSION_NUMERO_CODIGO_FUENTE As Integer = 1455
    Public Shared CONST_VERSION_FECHA_CODIGO_FUENTE As DateTime = #4/12/2023#

    ''' <summary>
    ''' Builds the same VERSION layout as oVERSION_PUNTO_VENTA.CREATE_VERSION. Running both against
    ''' one database makes the second CREATE TABLE throw.
    ''' </summary>
    Public Shared Sub [CREATE_VERSION](ByVal trs As SqlTransaction)

        Dim c As String = "CREATE TABLE VERSION (NUMERO INT, FECHA DATE, LLAVE NVARCHAR(8), F_MODI DATETIME)"
        Using cmd As New SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Same history layout as the other class, with no key on NUMERO.
    ''' </summary>
    Public Shared Sub [CREATE_VERSION_HISTORIAL](ByVal trs As SqlTransaction)

        Dim c As String = "CREATE TABLE VERSION_HISTORIAL (NUMERO INT, VERSION_PROGRAMA NVARCHAR(30), FECHA_LANZAMIENTO DATE, COMENTARIOS NVARCHAR(255), F_ALTA DATETIME)"
        Using cmd As New SqlCommand(c, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Transactional read that returns 0 for an empty table; CInt throws on a NULL NUMERO.
    ''' </summary>
    Public Shared Function SELECT_VERSION_DATA_BASE(ByVal trs As SqlTransaction) As Integer

        Dim numero As Integer
        Using cmd As New SqlCommand("SELECT NUMERO FROM VERSION", trs.Connection, trs)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read Then
                numero = CInt(dr(0))
            Else
                numero = 0
            End If
            dr.Close()
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Uses a reader on its own connection, returning 0 for an empty table like the transactional
    ''' overload.
    ''' </summary>
    Public Shared Function SELECT_VERSION_DATA_BASE() As Integer

        Dim numero As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO FROM VERSION", cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    numero = CInt(dr(0))
                Else
                    numero = 0
                End If
                dr.Close()
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' ExecuteScalar form of the read above: CInt(Nothing) yields 0 for an empty table, while a
    ''' NULL NUMERO makes CInt throw.
    ''' </summary>
    Public Shared Function SELECT_VERSION() As Integer

        Dim numero As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO FROM VERSION", cnn)
                numero = CInt(cmd.ExecuteScalar())
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Inserts when VERSION is empty; otherwise it overwrites every row, because the UPDATE has no
    ''' WHERE. F_MODI comes from the local clock.
    ''' </summary>
    Public Shared Sub UPDATE_VERSION(ByVal trs As SqlTransaction, ByVal numero_version As Integer, ByVal fecha_version As DateTime)

        Dim cantidad = 0
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM VERSION", trs.Connection, trs)
            cantidad = Convert.ToInt32(cmd.ExecuteScalar())
        End Using

        If cantidad = 0 Then
            Using cmd As New SqlCommand("INSERT INTO VERSION (NUMERO, FECHA, F_MODI) VALUES (@NUMERO, @FECHA, @F_MODI)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@NUMERO", numero_version)
                cmd.Parameters.AddWithValue("@FECHA", fecha_version)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.ExecuteNonQuery()
            End Using
        Else
            Using cmd As New SqlCommand("UPDATE VERSION SET NUMERO = @NUMERO, FECHA = @FECHA, F_MODI = @F_MODI", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@NUMERO", numero_version)
                cmd.Parameters.AddWithValue("@FECHA", fecha_version)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.ExecuteNonQuery()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' One history row per call; nothing here checks for an existing row with the same NUMERO.
    ''' </summary>
    Public Shared Sub INSERT_HISTORIAL_VERSION(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal product_version As String, ByVal fecha_lanzamiento As Date, ByVal comentarios As String)
        Using cmd As New SqlCommand("INSERT INTO VERSION_HISTORIAL (NUMERO, VERSION_PROGRAMA, FECHA_LANZAMIENTO, COMENTARIOS, F_ALTA) VALUES (@NUMERO, @VERSION_PROGRAMA, @FECHA_LANZAMIENTO, @COMENTARIOS, @F_ALTA)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@VERSION_PROGRAMA", product_version)
            cmd.Parameters.AddWithValue("@FECHA_LANZAMIENTO", fecha_lanzamiento)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Touches every VERSION row outside any transaction and silently changes nothing when the
    ''' table is empty.
    ''' </summary>
    Public Shared Sub UPDATE_VERSION_LLAVE(ByVal llave As String)
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("UPDATE VERSION SET LLAVE = @LLAVE", cnn)
                cmd.Parameters.AddWithValue("@LLAVE", llave)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns an empty string for an empty table or a NULL LLAVE, since DBNull.ToString is empty.
    ''' </summary>
    Public Shared Function SELECT_VERSION_LLAVE() As String

        Dim llave As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT LLAVE FROM VERSION", cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader()
                If dr.Read Then
                    llave = dr(0).ToString
                Else
                    llave = ""
                End If
                dr.Close()
            End Using
        End Using

        Return llave

    End Function

End Class
