''' <summary>
''' Login dialog that oSeguridad.Login shows: Login fills the user combo before ShowDialog and
''' checks the user and password typed here once it closes. CANCELADO stays True unless Aceptar
''' is pressed.
''' </summary>
Public Class frmLogin
    Public PARAMETRO_USUARIO As String = ""
    Public CANCELADO As Boolean = True

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The user handed by the caller comes preselected.
        If PARAMETRO_USUARIO <> "" Then
            txtUsuario.Text = PARAMETRO_USUARIO
            txtPassword.Select()
        End If
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

End Class
