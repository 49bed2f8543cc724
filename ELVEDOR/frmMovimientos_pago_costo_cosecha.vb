Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Asks the amount per kg of net weight II and the description of a harvest-service payment; the
''' caller (Tiques de compra > Pago servicio de cosecha) writes it on each selected ticket.
''' </summary>
Public Class frmMovimientos_pago_costo_cosecha

    ''' <summary>
    ''' Starts True, so any close other than Grabar reads as cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private NOMBRE_MODULO As String = "BASCULA > TIQUES DE BASCULA > PAGO SERVICIO DE COSECHA"

    Private Sub txtImporte_unitario_GotFocus(sender As Object, e As EventArgs) Handles txtImporte_unitario.GotFocus
        txtImporte_unitario.SelectAll()
    End Sub

    Private Sub txtImporte_unitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte_unitario.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Dec)
    End Sub

    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        txtDescripcion.SelectAll()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caller parses the amount, so only a valid one closes the dialog. Hide keeps the form
    ''' alive, so the caller can still read CANCELADO and the typed values.
    ''' </summary>
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Dim dImporte_unitario As Decimal

        If Decimal.TryParse(txtImporte_unitario.Text, dImporte_unitario) = False OrElse dImporte_unitario <= 0 Then
            oMessageBox.MostrarError("Importe por kg inválido.", NOMBRE_MODULO & " > Grabar", "", Nothing)
            txtImporte_unitario.Focus()
            Exit Sub
        End If

        CANCELADO = False
        Me.Close()
    End Sub

End Class
