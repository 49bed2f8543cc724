' Manages the table that links a sales tax code to IIBB condition values, with one row per
' condition under each REGISTRO_CUIT and code. The three-column key lets a code carry several
' conditions but never the same one twice. CREATE and DELETE work on the caller's transaction,
' while EXISTE opens its own connection.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB

    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim sql As String = "CREATE TABLE TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB (REGISTRO_CUIT INTEGER NOT NULL, CODIGO SMALLINT NOT NULL, TIPO_CONDICION_IIBB TINYINT, CONSTRAINT PK_TABLA_IMPUESTOS_VENTAS_OTROS_TIPO_CONDICION_IIBB PRIMARY KEY (REGISTRO_CUIT, CODIGO, TIPO_CONDICION_IIBB))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The enum goes through CByte to match the TINYINT column, so a value outside 0 to 255 throws
    ''' OverflowException before the query runs.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As Int16, tipo_condicion_iva As TiposCondicionIIBBClientesEnum) As Boolean
        Using cnExiste As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnExiste.Open()
            Using cmdExiste As New SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND TIPO_CONDICION_IIBB = @TIPO_CONDICION_IIBB", cnExiste)
                cmdExiste.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmdExiste.Parameters.AddWithValue("@CODIGO", codigo)
                cmdExiste.Parameters.AddWithValue("@TIPO_CONDICION_IIBB", CByte(tipo_condicion_iva))
                If Convert.ToInt32(cmdExiste.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Removes every condition row of the code at once, not a single condition. The caller's
    ''' transaction decides whether the removal is committed.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, codigo As Int16)
        Using cmd As New SqlCommand("DELETE FROM TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
