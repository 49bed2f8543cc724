''' <summary>
''' Dialog for a lot number in txtNumero_lote: only Grabar clears CANCELADO, so any other close
''' reads as cancelled, and the text stays on the form for its caller.
''' </summary>
Public Class frmMovimientos_tiques_bascula_compra_numero_lote

    Public CANCELADO As Boolean = True

    Private Sub txtNumero_lote_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_lote.GotFocus
        txtNumero_lote.SelectAll()
    End Sub

    Private Sub txtNumero_lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_lote.KeyPress
        KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.Otros)
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The text is not checked here, so Grabar closes even with an empty box.
    ''' </summary>
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        CANCELADO = False
        Me.Close()
    End Sub

End Class
