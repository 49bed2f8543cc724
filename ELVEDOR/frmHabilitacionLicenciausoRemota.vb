' Renews the usage-license expiry by asking the wsLLAVES web service for the date registered for
' this hardware key's serial and writing that date to the key. While the call runs, a progress
' bar, a wait message and a wait cursor are shown. As with the manual form, the caller sets
' parametro_fecha_vencida beforehand and reads cancelado once the form hides.
Imports TelvoRo
Imports Fenix_Driver_HARDKey
Imports Fenix_Mensajes_Pantalla_GT
Public Class frmHabilitacionLicenciausoRemota

    Public cancelado As Boolean = True
    Public parametro_fecha_vencida As Date

    Private Sub cmdHabilitar_Click(sender As Object, e As EventArgs) Handles cmdHabilitar.Click
        Dim resultado As Boolean
        ProgressBar1.Visible = True
        txtAguarde.Visible = True
        Cursor = Cursors.WaitCursor
        Try
            Dim wllaves As New wsLLAVES.TABLA_LLAVES
            Dim nueva_fecha As Date = wllaves.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USO(oHARDKEY.LeerNumeSerieHARDKey())

            ' A returned date equal to the current expiry still counts as a renewal; only an
            ' earlier date is refused.
            If nueva_fecha >= parametro_fecha_vencida Then
                Try
                    oHARDKEY.CambiarFechaVencimientoLicenciaUsoHARDKey(nueva_fecha)
                Catch ex As Exception
                    oMessageBox.MostrarExepcion("Error al cambiar la fecha de vencimiento en el dispositivo HARDKey.", "Habilitacion remota de la licencia de uso.", ex, "Verifique la conexión con la llave.")
                    Exit Sub
                End Try
                MessageBox.Show("La habilitación ha sido realizada con éxito." & vbCrLf & "Próximo vencimiento el " & Format(nueva_fecha, "dd/MM/yyyy"), "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                resultado = True
            Else
                oMessageBox.MostrarError("La fecha recibida del Web Service fue " & Format(nueva_fecha, "dd/MM/yyyy") & ". No se admitió la renovación de la licencia.", "Habilitación remota de la licencia de uso.", "Solicite al proveedor del software que actualice la base de datos de licencias.")
                resultado = False
            End If

        Catch ex As Exception
            oMessageBox.MostrarExepcion("Error de acceso al Web Service de Melrilia.", "Habilitacino remota con web service de ServicioAbonados.", ex)
            resultado = False
        End Try
        Cursor = Cursors.Default
        ProgressBar1.Visible = False
        txtAguarde.Visible = False
        ' The form hides only on success; otherwise it stays open so the user can retry or cancel.
        If resultado = True Then
            cancelado = False
            Me.Hide()
        End If
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Hide()
    End Sub

End Class
