' Lets the user choose how the HARDKey is reached (local, LAN or a given IP), tests that choice
' with a real connection, and saves it. The mode and IP are read from oConfiguracionLocal when the
' form loads and written back only after a test connection through mHARDKEY succeeds. The
' cancelado flag records whether a save happened.
Imports ZenlaNix
Imports Sylania_Driver_HARDKey
Imports Sylania_Mensajes_Pantalla_GT
Public Class frmConfiguracionHARDKey
    ''' <summary>
    ''' Starts True and is set to False only after a successful save, so closing the form any other
    ''' way leaves it True.
    ''' </summary>
    Public cancelado As Boolean = True
    Private Sub frmHARDKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A stored value other than the three known modes leaves every option unchecked, and Apply
        ' then refuses until the user picks one.
        Select Case oConfiguracionLocal.HARDKEY_CONEXION
            Case "LOCAL"
                RadioButtonLOCAL.Checked = True
                Exit Sub
            Case "LAN"
                RadioButtonLAN.Checked = True
                Exit Sub
            Case "IP"
                RadioButtonIP.Checked = True
                txtNumero_ip.Text = oConfiguracionLocal.HARDKEY_IP
                Exit Sub
        End Select

    End Sub

    Private Sub cmdAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAplicar.Click
        If (RadioButtonLOCAL.Checked = False And RadioButtonLAN.Checked = False And RadioButtonIP.Checked = False) Then
            MessageBox.Show("Debe seleccionar la ubicación de la llave HARDKey.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        'Se chequea la configuración elegida
        If RadioButtonLOCAL.Checked Then
            ' Before anything is saved, the chosen mode is opened with channel 10 and closed again
            ' at once. If it fails, the driver's error text is shown and the method returns, so
            ' the stored configuration stays as it was.
            If mHARDKEY.HARDKEYConectarLOCALOK(10) = False Then
                oMessageBox.MostrarError(mHARDKEY.HARDKEY_MENSAJE_ERROR, "Configuración HARDKey", "", Nothing)
                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
            End If
        End If

        If RadioButtonLAN.Checked Then
            If mHARDKEY.HARDKEYConectarHLANOK(10) = False Then
                oMessageBox.MostrarError(mHARDKEY.HARDKEY_MENSAJE_ERROR, "Configuración HARDKey", "", Nothing)
                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
            End If
        End If

        If RadioButtonIP.Checked Then
            If mHARDKEY.HARDKEYConectarIPOK(10, txtNumero_ip.Text) = False Then
                oMessageBox.MostrarError(mHARDKEY.HARDKEY_MENSAJE_ERROR, "Configuración HARDKey", "", Nothing)
                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
            End If
        End If


        ' This is reached only after the chosen mode connected. HARDKEY_IP is written only for IP
        ' mode, so any earlier address is kept when LOCAL or LAN is chosen.
        If RadioButtonLOCAL.Checked Then
            oConfiguracionLocal.HARDKEY_CONEXION = "LOCAL"
        ElseIf RadioButtonLAN.Checked Then
            oConfiguracionLocal.HARDKEY_CONEXION = "LAN"
        ElseIf RadioButtonIP.Checked Then
            oConfiguracionLocal.HARDKEY_CONEXION = "IP"
            oConfiguracionLocal.HARDKEY_IP = txtNumero_ip.Text
        End If


        ' Grabar persists the new values. The in-memory fields above are already changed before
        ' this call.
        oConfiguracionLocal.Grabar()

        MessageBox.Show("La configuración ha sido guardada.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        cancelado = False
        ' A successful apply closes the form, while Cancel below only hides it. Both set cancelado
        ' first.
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs the same connect-then-close test as Apply but only reports the result. It never writes
    ''' the configuration, and each branch exits after its message.
    ''' </summary>
    Private Sub cmdChequear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChequear.Click
        'Se chequea la configuración elegida
        If RadioButtonLOCAL.Checked Then
            If mHARDKEY.HARDKEYConectarLOCALOK(10) = False Then
                MessageBox.Show(mHARDKEY.HARDKEY_MENSAJE_ERROR, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
                MessageBox.Show("La conexión se realizó con éxito.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        If RadioButtonLAN.Checked Then
            If mHARDKEY.HARDKEYConectarHLANOK(10) = False Then
                MessageBox.Show(mHARDKEY.HARDKEY_MENSAJE_ERROR, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
                MessageBox.Show("La conexión se realizó con éxito.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        If RadioButtonIP.Checked Then
            If mHARDKEY.HARDKEYConectarIPOK(10, txtNumero_ip.Text) = False Then
                MessageBox.Show(mHARDKEY.HARDKEY_MENSAJE_ERROR, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            Else
                mHARDKEY.HARDKeyFinConexion(10)
                MessageBox.Show("La conexión se realizó con éxito.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The IP box and its label are usable only while IP mode is selected, and focus moves to the
    ''' box so the address can be typed straight away.
    ''' </summary>
    Private Sub RadioButtonIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonIP.CheckedChanged
        If RadioButtonIP.Checked = True Then
            txtNumero_ip.Enabled = True
            lblNumero_ip.Enabled = True
            txtNumero_ip.Focus()
        Else
            lblNumero_ip.Enabled = False
            txtNumero_ip.Enabled = False
        End If
    End Sub

End Class
