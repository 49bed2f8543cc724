Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Lists the items of the current company (TABLA_ITEMS_VENTA) for oBuscar_materia_prima, which
''' reads Cancelado and codigo once the dialog closes.
''' </summary>
Public Class frmBuscar_materia_prima
    ''' <summary>
    ''' True until Aceptar picks a row, so any other way of closing reports a cancel.
    ''' </summary>
    Public Cancelado As Boolean = True
    ''' <summary>
    ''' Starts empty and gets the chosen code only on Aceptar.
    ''' </summary>
    Public codigo As String = ""

    Dim dtRegistros As New DataTable
    Dim bsRegistros As New BindingSource

    Private Sub frmBuscar_materia_prima_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Rows are restricted to the current company's REGISTRO_CUIT, which is passed as a
        ' parameter rather than concatenated.
        Using oDa As New SqlClient.SqlDataAdapter(oTABLA_ITEMS_VENTA.SQL & " WHERE TABLA_ITEMS_VENTA.REGISTRO_CUIT = @REGISTRO_CUIT", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oDa.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            oDa.Fill(dtRegistros)
        End Using

        bsRegistros.DataSource = dtRegistros
        bsRegistros.Sort = "DESCRIPCION"
        dg.AutoGenerateColumns = False
        dg.DataSource = bsRegistros
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Try
            ' The search runs on code and description joined by a space. For code A1 and
            ' description MAIZ the text is 'A1 MAIZ', so typing '1 MA' matches. Single quotes are
            ' doubled to stay inside the literal.
            bsRegistros.Filter = "CODIGO + ' ' + DESCRIPCION LIKE '%" & txtBuscar.Text.Replace("'", "''") & "%'"
        Catch ex As Exception
            oMessageBox.MostrarError(ex.Message, "BUSCAR > MATERIA PRIMA", "La cadena de texto que introdujo contiene caracteres no válidos.", Nothing)
        End Try
        ' The count shows the rows left after filtering. It is refreshed even when the filter was
        ' rejected.
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count
    End Sub

    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled so the grid does not also act on it, then accepts the current
            ' row.
            e.SuppressKeyPress = True
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        cmdAceptar_Click(sender, e)
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        If dg.CurrentRow Is Nothing Then Exit Sub

        codigo = dg.CurrentRow.Cells("dgcCodigo").Value.ToString
        Cancelado = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelado = True
        Me.Close()
    End Sub

End Class
