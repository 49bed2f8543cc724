''' <summary>
''' Asks the logged-in user for a new password (oSeguridad.CambiarPassword stores it).
''' cancelado stays True unless Aceptar is pressed with a password; an empty one is refused.
''' </summary>
Public Class frmSeguridadCambiarPassword
    Public cancelado As Boolean = True

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If txtPassword1.Text = "" Then
            MessageBox.Show("Ingrese la nueva contraseña.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        cancelado = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Close()
    End Sub

End Class
