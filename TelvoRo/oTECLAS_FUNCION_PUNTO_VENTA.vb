' Keeps the table that maps each point-of-sale function to a keyboard key code. CREATE builds the
' table inside the caller's transaction and then calls INICIALIZA, which empties it and seeds one
' row per function through INSERT. INSERT writes a single row and has to use that same
' transaction. SELECT_KEYCODE reads a code back over its own connection, outside any transaction,
' and returns it as a Keys value.
Imports System.Windows.Forms
Imports TelvoRo.mDB

Public Class oTECLAS_FUNCION_PUNTO_VENTA

    ''' <summary>
    ''' If the table already exists, the DDL throws and seeding never runs. The table and its seeded
    ''' rows share trs, so a rollback removes both together.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim strSQL As String = "CREATE TABLE TECLAS_FUNCION_PUNTO_VENTA " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(50), " _
                               & "KEYCODE INT, " _
                               & "CONSTRAINT PK_TECLAS_FUNCION_PUNTO_VENTA PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' TIPO is a TINYINT primary key. A second row for the same function makes the insert fail, and
    ''' so does an enum value outside 0 to 255. INICIALIZA avoids the duplicate case by deleting
    ''' first.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TeclasFuncionPuntoVentaENUM,
                             descripcion As String, keycode As Integer)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TECLAS_FUNCION_PUNTO_VENTA (TIPO, DESCRIPCION, KEYCODE) VALUES (@TIPO, @DESCRIPCION, @KEYCODE)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oCmd.Parameters.AddWithValue("@KEYCODE", keycode)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_KEYCODE(tipo As TeclasFuncionPuntoVentaENUM) As Keys

        ' The & operator turns the enum into its numeric value, so the WHERE compares TIPO with
        ' that number.
        Dim strSQL As String = "SELECT KEYCODE FROM TECLAS_FUNCION_PUNTO_VENTA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)
                ' When no row matches, ExecuteScalar returns Nothing and CType yields 0, which
                ' comes back as Keys.None. Otherwise the stored Integer becomes the Keys value
                ' with the same number.
                SELECT_KEYCODE = CType(oCmd.ExecuteScalar, Integer)
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Needs a transaction whose connection is open. The order of the inserts below doesn't matter,
    ''' because rows are found by TIPO and not by position.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        ' Deleting first lets the standard rows be reloaded under the TIPO key. The seeded codes
        ' are Keys values: 115 to 120 are F4 to F9, 121 is F10 and 122 is F11.
        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TECLAS_FUNCION_PUNTO_VENTA", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TeclasFuncionPuntoVentaENUM.PuertoNormal, "PUERTO NOMRMAL", 115)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.Virtual, "PUERTO VIRTUAL", 116)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.CambiarCantidad, "CAMBIAR CANTIDAD", 117)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.CambiarPrecio, "CAMBIAR PRECIO", 118)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.CerrarVenta, "CERRAR VENTA", 120)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.EnfocarEscaner, "ENFOCAR ESCANER", 121)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.ListaPrecios, "LISTA PRECIOS", 119)
        INSERT(trs, TeclasFuncionPuntoVentaENUM.Factura, "CUENTA CORRIENTE", 122)

    End Sub

End Class
