' Lets the user extend the usage-license expiry stored on the hardware key by typing a new date
' and an enabling number. Accept checks, in order, that the date parses, that it is not earlier
' than parametro_fecha_vencida, and that the typed number equals a hash computed from that date
' and the key's serial. Only after all three checks pass is the key's expiry rewritten. The caller
' sets parametro_fecha_vencida before showing the form and reads cancelado afterwards, because the
' form hides itself instead of closing.
Imports TelvoRo.mTiposGeneral
Imports Fenix_Driver_HARDKey
Imports Fenix_Mensajes_Pantalla_GT
Imports Fenix_Seriales_GT
Public Class frmHabilitacionLicenciaUsoManual

    ''' <summary>
    ''' Stays True unless the key write succeeds, so any other way of leaving the form reads as
    ''' cancelled.
    ''' </summary>
    Public cancelado As Boolean = True
    Public parametro_fecha_vencida As Date

    Private Sub txtLlave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLlave.KeyPress
        KeyPressed(e, KeyPressedENUM.NumericoEntero)
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim nuevaFecha As Date

        If Date.TryParse(txtFecha_licencia.Text, nuevaFecha) = False Then
            oMessageBox.MostrarError("Fecha inválida.")
            txtFecha_licencia.Focus()
            Exit Sub
        End If

        ' A date equal to the current expiry is accepted; with an expiry of 31/12, a new date of
        ' 31/12 passes and 30/12 is rejected.
        If nuevaFecha < parametro_fecha_vencida Then
            oMessageBox.MostrarError("La fecha indicada es anterior a su actual vencimiento.", "Habilitación de licencia de uso.")
            txtFecha_licencia.Focus()
            Exit Sub
        End If

        Dim serial As String = oHARDKEY.LeerNumeSerieHARDKey()
        Dim hash As String = oHash8.HashFecha(nuevaFecha, serial)

        ' The comparison is an exact string match, so extra spaces or leading zeros in txtLlave
        ' make it fail.
        If hash <> txtLlave.Text Then
            oMessageBox.MostrarError("El número de habilitación proporcionado es incorrecto.", "Habilitación de licencia de uso.", "Corrija el número y reintente.")
            txtLlave.Focus()
            Exit Sub
        End If

        ' The key is written only after the hash matches; if the write fails, cancelado stays True
        ' and the form stays open.
        If oHARDKEY.CambiarFechaVencimientoLicenciaUsoHARDKey(nuevaFecha) = False Then
            oMessageBox.MostrarError(mHARDKEY.HARDKEY_MENSAJE_ERROR, "Habilitar licencia de uso manualmente.", "Verifique si la llave está correctamente instalada y está parpadenado y Reintente.")
            Exit Sub
        End If

        MessageBox.Show("La habilitación ha sido realizada con éxito.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        cancelado = False
        Me.Hide()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Hide()
    End Sub

    Public Sub KeyPressed(ByRef e As System.Windows.Forms.KeyPressEventArgs, ByVal Tipo As KeyPressedENUM)

        ' Enter is swallowed and turned into Tab, so it moves focus to the next control.
        If e.KeyChar = Chr(13) Then ' tecla enter.
            e.Handled = True
            SendKeys.Send("{TAB}")
            Exit Sub
        End If

        Select Case Tipo

            Case KeyPressedENUM.DecimalPositivo
                ' Format(0, ".0") begins with the current culture's decimal separator; when that
                ' is not "." (for example ","), a typed dot is dropped and the separator is sent
                ' in its place.
                If e.KeyChar = "." And Strings.Left(Format(0, ".0"), 1) <> "." Then
                    e.Handled = True
                    SendKeys.Send(Strings.Left(Format(0, ".0"), 1))
                    Exit Sub
                End If

            Case KeyPressedENUM.NumericoEntero
                ' Integer fields only drop the dot here; other non-digit characters are not
                ' filtered by this method.
                If e.KeyChar = "." Then
                    e.Handled = True
                    Exit Sub
                End If

            Case KeyPressedENUM.Alfabetico
                e.KeyChar = UCase(e.KeyChar)
        End Select

    End Sub

End Class
