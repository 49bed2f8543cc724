' Dialog that collects the data for an initial weighing (product code, driver, plates, weight,
' delivery note and remarks) and reports whether the user confirmed it. Key handlers filter typing
' through the shared KeyPressed routine, focus handlers select the text, and focus-loss handlers
' trim or reformat it. The Save handler validates the fields in a fixed order and sets CANCELADO
' to False only when all of them pass, so the caller can read it after the form closes.
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

Public Class frmMovimientos_tiques_internos_primer_pesaje


    ''' <summary>
    ''' Starts True, so closing the window any way other than a successful Save is reported as
    ''' cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True


    Sub New()



        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        UsuarioToolStripStatusLabel2.Text = "USUARIO: " + mDB.USUARIO
        ' The scale number is padded to two digits, e.g. 3 becomes "03".
        NumeroBasculaToolStripStatusLabel2.Text = "Nº DE BASCULA: " + Format(NUMERO_BASCULA, "00")
        FechaToolStripStatusLabel2.Text = Format("FECHA: " + Format(FECHA_TRABAJO, "dd/MM/yyyy"), "")

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to txtPeso.
    ''' </summary>
    Private Sub txtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso.GotFocus
        txtPeso.SelectAll()
    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosEnteros)
    End Sub


    Private Sub txtCodigo_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

    Private Sub txtDominio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio.GotFocus
        txtDominio.SelectAll()
    End Sub

    Private Sub txtDominio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosLetras)
    End Sub

    Private Sub txtDominio_acoplado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio_acoplado.GotFocus
        txtDominio_acoplado.SelectAll()
    End Sub

    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosLetras)
    End Sub


    Private Sub txtConductor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosLetras)
    End Sub

    ''' <summary>
    ''' Trimming on leaving the field lets the blank-driver check in cmdGrabar_Click reject input
    ''' that is only spaces.
    ''' </summary>
    Private Sub txtConductor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConductor.LostFocus
        txtConductor.Text = txtConductor.Text.Trim
    End Sub

    Private Sub txtDominio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio.LostFocus
        txtDominio.Text = txtDominio.Text.Trim
    End Sub

    Private Sub txtDominio_acoplado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio_acoplado.LostFocus
        txtDominio_acoplado.Text = txtDominio_acoplado.Text.Trim
    End Sub


    ''' <summary>
    ''' Each failed check shows an error, moves focus to the faulty field and exits, leaving
    ''' CANCELADO at its current value.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click


        If txtCodigo.Text = "" Then
            oMessageBox.MostrarError("Falta el código de producto.", "MOVIMIENTOS > PESAJE INICIAL", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If

        ' A non-empty code must also exist in the sales items table.
        If Not oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
            oMessageBox.MostrarError("Código de producto inexistente.", "MOVIMIENTOS > PESAJE INICIAL", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If

        If txtConductor.Text.Trim = "" Then
            oMessageBox.MostrarError("Identifique el conductor.", "MOVIMIENTOS > PESAJE INICIAL", "", Nothing)
            txtConductor.Focus()
            Exit Sub

        End If

        Dim Cantidad As Decimal
        ' Cantidad Decimal
        If Not Decimal.TryParse(txtPeso.Text, Cantidad) Then
            oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > PESAJE INICIAL", "", Nothing)
            txtPeso.Focus()
            Exit Sub
        End If


        ' The flag is set before Close so it is already False when the form finishes closing.
        Me.CANCELADO = False
        Me.Close()
    End Sub


    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        Me.CANCELADO = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reformats a valid weight with grouping and two decimals, e.g. 1234.5 becomes "1,234.50"
    ''' under a culture with comma grouping; unparsable text is left as typed so Save can reject it.
    ''' </summary>
    Private Sub txtPeso_entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso.LostFocus
        Dim cantidad As Decimal
        If Decimal.TryParse(txtPeso.Text, cantidad) Then
            txtPeso.Text = Format(cantidad, "###,###,##0.00")
        End If

    End Sub


    Private Sub txtObservaciones_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObservaciones.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosLetras)
    End Sub


    ''' <summary>
    ''' An empty result from the search means nothing was chosen, and the current code is kept.
    ''' </summary>
    Private Sub cmdBusacarItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBusacarItem.Click
        Dim mItem As String = oBuscar_materia_prima.Buscar()
        If Not mItem = "" Then
            txtCodigo.Text = mItem
            txtCodigo.Focus()
            ' Tabbing away from txtCodigo raises its LostFocus, which fills in the product
            ' description for the chosen code.
            SendKeys.Send("{TAB}")
        End If

    End Sub


    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.GotFocus
        txtCodigo.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 in the code box opens the same search as the search button.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBusacarItem_Click(sender, e)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.LostFocus
        ' Clearing first means an unknown or empty code leaves the description blank instead of
        ' showing the previous product's.
        txtDescripcion.Text = ""

        If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
            If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
                txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(txtCodigo.Text, Nothing)
            End If
        End If


    End Sub

    Private Sub txtNumero_remito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    ''' <summary>
    ''' The delivery note number accepts letters as well as digits.
    ''' </summary>
    Private Sub txtNumero_remito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.SoloNumerosLetras)
    End Sub
End Class
