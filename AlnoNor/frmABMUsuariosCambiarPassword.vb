''' <summary>
''' New password of the user selected in frmABMUsuarios, which stores it. cancelado stays True
''' unless Aceptar is pressed.
''' </summary>
Public Class frmABMUsuariosCambiarPassword
    Public cancelado As Boolean = True

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        cancelado = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Close()
    End Sub

End Class
