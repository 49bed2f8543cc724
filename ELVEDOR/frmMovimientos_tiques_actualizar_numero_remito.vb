''' <summary>
''' Dialog with one text box that filters key presses through KeyPressed with the NumerosYLetras
''' setting and selects its whole text on focus. CANCELADO starts True, and only cmdGrabar sets it
''' False before closing.
''' </summary>
Public Class frmMovimientos_tiques_actualizar_numero_remito

    Public CANCELADO As Boolean = True

    Private Sub txtNumero_remito_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.NumerosYLetras)
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        CANCELADO = False
        Me.Close()
    End Sub

End Class
