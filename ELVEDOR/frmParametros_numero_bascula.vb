Imports ZenlaNix
Imports TelvoRo
Imports Sylania_Mensajes_Pantalla_GT

''' <summary>
''' Dialog that edits the local scale settings; the caller reads CANCELADO after it closes to know
''' whether new settings were saved.
''' </summary>
Public Class frmParametros_numero_bascula
    ''' <summary>
    ''' Starts True and becomes False only after a successful save in cmdAplicar_Click, so closing
    ''' the window any other way reports a cancel.
    ''' </summary>
    Public CANCELADO As Boolean = True
    Private nombre_modulo As String = "Archivos - parámetros - número de báscula"

    Private Sub frmParametros_numero_bascula_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' -32768 is Int16.MinValue; a stored number equal to it leaves every field at its designer
        ' default instead of looking up a description.
        If oConfiguracionLocalBascula.NUMERO_BASCULA = -32768 Then Exit Sub

        txtNumero_bascula.Text = oConfiguracionLocalBascula.NUMERO_BASCULA.ToString
        txtDescripcion.Text = oTABLA_BASCULAS.SELECT_DESCRIPCION(oConfiguracionLocalBascula.NUMERO_BASCULA)

        chkPedir_fecha_tique.Checked = oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE
        chkPedir_numero_bascula.Checked = oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        'busca el número de báscula
        Dim oFrmBuscar_bascula As frmBuscar_bascula
        ' The My.Forms default instance is disposed at the end of this handler, so the next search
        ' gets a fresh form.
        oFrmBuscar_bascula = My.Forms.frmBuscar_bascula
        oFrmBuscar_bascula.ShowDialog()

        'si se aceptó carga los datos pedidos
        If oFrmBuscar_bascula.CANCELADO = False Then
            txtNumero_bascula.Text = oFrmBuscar_bascula.PARAMETRO_NUMERO_BASCULA.ToString
            txtDescripcion.Text = oTABLA_BASCULAS.SELECT_DESCRIPCION(oFrmBuscar_bascula.PARAMETRO_NUMERO_BASCULA)
        End If

        oFrmBuscar_bascula.Dispose()
        oFrmBuscar_bascula = Nothing

    End Sub

    Private Sub cmdAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAplicar.Click

        Dim oNumBascula As Int16

        'valida los campos
        If Int16.TryParse(txtNumero_bascula.Text, oNumBascula) = False Then
            oMessageBox.MostrarError("Número incorrecto.", "Número de báscula - parámetros.", "", Nothing)
            Exit Sub
        End If

        'verifica que el número exista
        If oTABLA_BASCULAS.EXISTE(oNumBascula) = False Then
            oMessageBox.MostrarError("Número inexistente.", nombre_modulo, "", Nothing)
            Exit Sub
        End If

        'carga los campos
        oConfiguracionLocalBascula.NUMERO_BASCULA = oNumBascula
        oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE = chkPedir_fecha_tique.Checked
        oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA = chkPedir_numero_bascula.Checked
        ' All three values are assigned first so they are saved together.
        oConfiguracionLocalBascula.Grabar()

        MessageBox.Show("El registro ha sido grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        CANCELADO = False
        Me.Close()

    End Sub


    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        CANCELADO = True
        Me.Close()

    End Sub


End Class
