''' <summary>
''' Data access for VENTAS_FACTURAS_REMITOS, the links between the lines of an invoice and the
''' delivery note lines it bills. The invoice side lives in the local database (trs) and the
''' delivery notes in the central one (trsGTCentral), as in oCOLA_VENTAS_FACTURAS_REMITOS for the
''' queue. Written from the calls in oVENTAS_FACTURAS (.3, .9, .10) and the queries that read the
''' table there, in oVENTAS_REMITOS and oTABLA_CUITS.
''' </summary>
Public Class oVENTAS_FACTURAS_REMITOS

    ''' <summary>
    ''' Creates the link table inside the caller's transaction, with the columns the queries on it
    ''' read. It throws if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sSQL As String

        sSQL = "CREATE TABLE VENTAS_FACTURAS_REMITOS (" &
        "REGISTRO_CUIT INTEGER NOT NULL, " &
        "NUMERO_LOCAL TINYINT NOT NULL, " &
        "REGISTRO INTEGER NOT NULL, " &
        "RENGLON SMALLINT NOT NULL, " &
        "NUMERO_LOCAL_REMITO TINYINT NOT NULL, " &
        "REGISTRO_REMITO INTEGER NOT NULL, " &
        "RENGLON_REMITO SMALLINT NOT NULL, " &
        "CANTIDAD FLOAT, " &
        "CONSTRAINT PK_VENTAS_FACTURAS_REMITOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO))"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Links one invoice line to one delivery note line. Unless the invoice or the delivery note
    ''' is voided, the quantity is added to CANTIDAD_REMITIDO of the invoice line and to
    ''' CANTIDAD_FACTURADO of the delivery note line. Neither transaction is committed here.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short, ByVal cantidad As Decimal)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO VENTAS_FACTURAS_REMITOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_REMITO, @REGISTRO_REMITO, @RENGLON_REMITO, @CANTIDAD)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

        If Not ANULADOS(trs, trsGTCentral, numero_local, registro, numero_local_remito, registro_remito) Then
            APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, cantidad)
            APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(trs, trsGTCentral, numero_local_remito, registro_remito, renglon_remito, cantidad)
        End If

    End Sub

    ''' <summary>
    ''' Removes one link. As in oVENTAS_FACTURAS_PEDIDOS.DELETE, the quantities are taken back off
    ''' both lines first (they are read from the link row), unless a document is voided.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        If Not ANULADOS(trs, trsGTCentral, numero_local, registro, numero_local_remito, registro_remito) Then
            REVERTIR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito)
            REVERTIR_IMPUTACION_VENTAS_REMITOS_GT_CENTRAL(trs, trsGTCentral, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito)
        End If

        Using cmd As New SqlClient.SqlCommand("DELETE VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' True when the invoice is voided or deleted, or the delivery note (central database) is
    ''' voided. A missing row reads as not voided.
    ''' </summary>
    Private Shared Function ANULADOS(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer) As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND (ANULADO = 1 OR BORRADO = 1)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            If CInt(cmd.ExecuteScalar) > 0 Then Return True
        End Using

        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND ANULADO = 1", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            Return CInt(cmd.ExecuteScalar) > 0
        End Using

    End Function

    ''' <summary>
    ''' Adds cantidad to the invoice line's CANTIDAD_REMITIDO; a negative value subtracts.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_FACTURAS(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal cantidad As Decimal)

        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds cantidad to the delivery note line's CANTIDAD_FACTURADO in the central database.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short, ByVal cantidad As Decimal)

        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Takes the link's stored CANTIDAD off the invoice line's CANTIDAD_REMITIDO.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_VENTAS_FACTURAS(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, -SELECT_CANTIDAD(trs, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito))

    End Sub

    ''' <summary>
    ''' Takes the link's stored CANTIDAD off the delivery note line's CANTIDAD_FACTURADO in the
    ''' central database. The link row is read in the local database through trs.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_VENTAS_REMITOS_GT_CENTRAL(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(trs, trsGTCentral, numero_local_remito, registro_remito, renglon_remito, -SELECT_CANTIDAD(trs, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito))

    End Sub

    ''' <summary>
    ''' The quantity of one link read through trs, or 0 when the link does not exist.
    ''' </summary>
    Private Shared Function SELECT_CANTIDAD(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short) As Decimal

        Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            Return CType(cmd.ExecuteScalar, Decimal)
        End Using

    End Function

End Class
