Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Lists the companies of TABLA_CUITS so Sub Main can pick the one this station works for when
''' the configured CUIT has no record. The caller reads CANCELADO and PARAMETRO_REGISTRO once the
''' dialog closes.
''' </summary>
Public Class frmBuscarCuit
    Public CANCELADO As Boolean = True
    Public PARAMETRO_REGISTRO As Integer

    ''' <summary>
    ''' Filled once at load; sorting and filtering work on this copy through bsRegistros without
    ''' querying again.
    ''' </summary>
    Dim dtRegistros As New DataTable
    Dim bsRegistros As New BindingSource

    Private Sub frmBuscarCuit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Using oDa As New SqlClient.SqlDataAdapter("SELECT REGISTRO, NOMBRE, CUIT FROM TABLA_CUITS", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            ' Fill opens and closes the connection itself.
            oDa.Fill(dtRegistros)
        End Using

        bsRegistros.DataSource = dtRegistros
        bsRegistros.Sort = "NOMBRE"
        ' Only the designer's columns show, so the column dgcRegistro must stay bound to REGISTRO
        ' for the accept step to read it.
        dg.AutoGenerateColumns = False
        dg.DataSource = bsRegistros
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Try
            ' The filter matches against name and CUIT joined by a space, so typing part of either
            ' finds the row. Quotes are doubled, so O'Brien becomes O''Brien. Other characters
            ' that break the LIKE pattern throw, and that exception is caught.
            bsRegistros.Filter = "NOMBRE + ' ' + CUIT LIKE '%" & txtBuscar.Text.Replace("'", "''") & "%'"
        Catch ex As Exception
            oMessageBox.MostrarError(ex.Message, "BUSCAR > EMPRESA", "La cadena de texto que introdujo contiene caracteres no válidos.", Nothing)
        End Try
        ' Shows the rows that pass the filter, and still updates when the filter failed.
        RegistrosToolStripStatusLabel.Text = "Registros: " & bsRegistros.Count
    End Sub

    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Keeps the grid from moving to the next row on Enter, so the row under the cursor is
            ' the one accepted.
            e.SuppressKeyPress = True
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        cmdAceptar_Click(sender, e)
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' An empty list or a filter matching nothing leaves the dialog open and CANCELADO True.
        If dg.CurrentRow Is Nothing Then Exit Sub

        ' Set only on accept; otherwise it keeps its previous value, 0 on a new form.
        PARAMETRO_REGISTRO = Convert.ToInt32(dg.CurrentRow.Cells("dgcRegistro").Value)
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

End Class
