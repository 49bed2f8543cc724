''' <summary>
''' Asks the reason for voiding a first weighing (frmMovimientos_basucla_pesaje_inicial). The caller
''' reads CANCELADO and txtObservaciones once the dialog closes.
''' </summary>
Public Class frmMovimientos_tiques_interno_anular

    ''' <summary>
    ''' Starts True, so any close other than Aceptar reads as cancelled. The dialogs close with Close,
    ''' which leaves a modal form for the caller to read; under Mono, Hide would leave the owner
    ''' window disabled.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        CANCELADO = False
        Me.Close()
    End Sub

End Class
