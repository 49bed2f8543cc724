Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Lists the farms of the current company (TABLA_CHACRAS) for mBuscar_chacra, which reads
''' CANCELADO and NUMERO once the dialog closes.
''' </summary>
Public Class frmBuscar_chacras
    ''' <summary>
    ''' Stays True unless Aceptar picks a row, so any other way of closing reports a cancel to the
    ''' caller.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Holds the chosen farm number. Read it only when CANCELADO is False; otherwise it is still 0.
    ''' </summary>
    Public NUMERO As Integer

    Dim dtRegistros As New DataTable
    Dim bsRegistros As New BindingSource

    Private Sub frmBuscar_chacras_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only farms of the current company are loaded. The WHERE is appended to
        ' oTABLA_CHACRAS.SQL, so that base query must end where a WHERE clause can follow.
        Using oDa As New SqlClient.SqlDataAdapter(oTABLA_CHACRAS.SQL & " WHERE TABLA_CHACRAS.REGISTRO_CUIT = @REGISTRO_CUIT", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oDa.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            oDa.Fill(dtRegistros)
        End Using

        bsRegistros.DataSource = dtRegistros
        bsRegistros.Sort = "NOMBRE"
        ' The grid shows only its designer columns, so dgcNumero must exist there for Aceptar to
        ' read the number.
        dg.AutoGenerateColumns = False
        dg.DataSource = bsRegistros
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Try
            ' Quotes are doubled, so O'Brien becomes LIKE '%O''Brien%'. Text the filter syntax
            ' still rejects is reported instead of stopping the form.
            bsRegistros.Filter = "TEXTO_BUSCAR LIKE '%" & txtBuscar.Text.Replace("'", "''") & "%'"
        Catch ex As Exception
            oMessageBox.MostrarError(ex.Message, "BUSCAR > CHACRA", "La cadena de texto que introdujo contiene caracteres no válidos.", Nothing)
        End Try
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count
    End Sub

    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        cmdAceptar_Click(sender, e)
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' With no rows, for example when the filter matches nothing, the dialog stays open and
        ' nothing changes.
        If dg.CurrentRow Is Nothing Then Exit Sub

        NUMERO = Convert.ToInt32(dg.CurrentRow.Cells("dgcNumero").Value)
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

End Class
