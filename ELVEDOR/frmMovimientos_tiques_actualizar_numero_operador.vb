''' <summary>
''' Dialog for a number in txtNumero_opeador: only Grabar sets CANCELADO to False, so every other
''' close reads as cancelled, and the typed text stays on the form for the code that showed it.
''' </summary>
Public Class frmMovimientos_tiques_actualizar_numero_operador

    Public CANCELADO As Boolean = True

    ''' <summary>
    ''' Selecting all on focus lets the new number replace the old one without deleting it first.
    ''' </summary>
    Private Sub txtNumero_opeador_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_opeador.GotFocus
        txtNumero_opeador.SelectAll()
    End Sub

    Private Sub txtNumero_opeador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_opeador.KeyPress
        KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.Otros)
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
