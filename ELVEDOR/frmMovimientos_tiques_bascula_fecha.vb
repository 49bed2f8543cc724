''' <summary>
''' Asks the date of the tickets when the station's setting PEDIR_FECHA_TIQUE is on. The date taken
''' is Module1.FECHA_TRABAJO, which the weighing forms read; it stays for the rest of the session.
''' </summary>
Public Class frmMovimientos_tiques_bascula_fecha

    ''' <summary>
    ''' Starts True, so any close other than Aceptar reads as cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private Sub frmMovimientos_tiques_bascula_fecha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The date of the session comes back; the first time it is today.
        If FECHA_TRABAJO <> Date.MinValue Then
            dtpFecha.Value = FECHA_TRABAJO
        Else
            dtpFecha.Value = Date.Today
        End If
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        FECHA_TRABAJO = dtpFecha.Value.Date
        CANCELADO = False
        Me.Close()
    End Sub

End Class
