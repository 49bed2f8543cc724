' Edits the initial weighing of one internal scale ticket from TIQUES_BASCULA_INICIAL. The caller
' sets PARAMETRO_REGISTRO, and on load the form reads the row matching that number and
' mDB.REGISTRO_CUIT into the text boxes, formatted for display. Key-press, focus and lost-focus
' handlers limit and normalise what is typed, and the search button or F3 fills the product code.
' cmdGrabar_Click checks the fields in order and, if all pass, sets CANCELADO to False and closes.
' The form's only results are that flag and the values left in its controls.
Imports System.Data.SqlClient
Imports TelvoRo
Imports Fenix_Seguridad_SQL_Server_GT
Imports Fenix_Mensajes_Pantalla_GT
Imports Fenix_Seriales_GT.Seriales

Public Class frmMovimientos_tique_interno_inicial_modificar

    ''' <summary>
    ''' Starts True, so closing the window any way other than a successful cmdGrabar_Click reports a
    ''' cancel.
    ''' </summary>
    Public CANCELADO As Boolean = True

    ''' <summary>
    ''' Must be set before the form is shown, because Load uses it at once to find the row.
    ''' </summary>
    Public PARAMETRO_REGISTRO As Integer

    Private Sub frmMovimientos_tique_interno_inicial_modificar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Busco si existe el item.

        Using SC_SS As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            SC_SS.Open()

            Using SC_CM As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA_INICIAL " _
                                & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" _
                                & " AND REGISTRO = @REGISTRO", SC_SS)

                ' The row is found by REGISTRO_CUIT and REGISTRO together, so the same number
                ' under another REGISTRO_CUIT is not matched.
                SC_CM.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                SC_CM.Parameters.AddWithValue("@REGISTRO", PARAMETRO_REGISTRO)

                Dim SC_DR As SqlDataReader = SC_CM.ExecuteReader

                ' The result of Read is not checked, so PARAMETRO_REGISTRO must name an existing
                ' row before the fields below are read.
                SC_DR.Read()

                ' Pads the number to ten digits, for example 1234 becomes "0000001234".
                txtRegistro.Text = Format(SC_DR.Item("REGISTRO"), "0000000000")
                txtFecha.Text = Format(SC_DR.Item("FECHA"), "dd/MM/yyyy")
                txtNumero_bascula.Text = Format(SC_DR.Item("NUMERO_BASCULA"), "00")
                txtCodigo.Text = SC_DR.Item("CODIGO_MATERIA_PRIMA").ToString
                ' The description is looked up from the product table by code rather than stored
                ' on the ticket row.
                txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(SC_DR.Item("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                txtConductor.Text = SC_DR.Item("CONDUCTOR").ToString
                txtDominio.Text = SC_DR.Item("DOMINIO").ToString
                txtDominio_acoplado.Text = SC_DR.Item("DOMINIO_ACOPLADO").ToString
                txtFecha_inicial.Text = Format(SC_DR.Item("FECHA_INICIAL"), "dd/MM/yyyy HH:mm")
                ' Shows at least one integer digit and always two decimals with grouping, for
                ' example 12345.5 becomes "12,345.50" where comma groups and dot marks decimals.
                txtPeso.Text = Format(SC_DR.Item("PESO"), "###,###,##0.00")
                txtNumero_remito.Text = SC_DR.Item("NUMERO_REMITO").ToString
                txtObservaciones.Text = SC_DR.Item("OBSERVACIONES").ToString
                SC_DR.Close()

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Bound to txtPeso despite its name, so focusing the weight selects it for overwriting.
    ''' </summary>
    Private Sub txtCantidad_GotFocus(sender As Object, e As System.EventArgs) Handles txtPeso.GotFocus
        txtPeso.SelectAll()
    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Flotante)
    End Sub

    Private Sub txtCodigo_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Entero)
    End Sub

    Private Sub txtDominio_GotFocus(sender As Object, e As System.EventArgs) Handles txtDominio.GotFocus
        txtDominio.SelectAll()
    End Sub

    Private Sub txtDominio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

    Private Sub txtDominio_acoplado_GotFocus(sender As Object, e As System.EventArgs) Handles txtDominio_acoplado.GotFocus
        txtDominio_acoplado.SelectAll()
    End Sub

    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

    Private Sub txtConductor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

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
    ''' Each check stops at the first failure, shows an error and puts focus on the field at fault,
    ''' so later fields are not checked until earlier ones pass.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Dim FECHA As DateTime

        ' Parsing uses the current culture, so text written as "dd/MM/yyyy" by Load parses back
        ' only where that culture reads day before month.
        If DateTime.TryParse(txtFecha.Text, FECHA) = False Then
            oMessageBox.MostrarError("Fecha inválida.", "MOVIMIENTOS > MODIFICAR PESAJE INICIAL", "", Nothing)
            txtFecha.Focus()
            Exit Sub
        End If

        Dim NUMERO_BASCULA As Int16

        ' Int16 accepts -32768 to 32767, and text padded by the lost-focus handler such as "07"
        ' parses as 7.
        If Int16.TryParse(txtNumero_bascula.Text, NUMERO_BASCULA) = False Then
            oMessageBox.MostrarError("Número de báscula inválido.", "MOVIMIENTOS > MODIFICAR PESAJE INICIAL", "", Nothing)
            txtNumero_bascula.Focus()
            Exit Sub
        End If

        ' The empty check comes first so the user gets a missing-code message rather than a
        ' not-found one.
        If txtCodigo.Text = "" Then
            oMessageBox.MostrarError("Falta el código de producto.", "MOVIMIENTOS > PESAJE INICIAL", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If

        If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) = False Then
            oMessageBox.MostrarError("Código de producto inexistente.", "MOVIMIENTOS > MODIFICAR PESAJE INICIAL", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If

        ' Trimmed so a driver name of only spaces counts as missing.
        If txtConductor.Text.Trim = "" Then
            oMessageBox.MostrarError("Identifique el conductor.", "MOVIMIENTOS >  MODIFICAR PESAJE INICIAL", "", Nothing)
            txtConductor.Focus()
            Exit Sub
        End If

        Dim PESO As Decimal

        ' Decimal.TryParse allows group separators, so the "12,345.50" style written by Load and
        ' txtPeso_LostFocus parses back.
        If Decimal.TryParse(txtPeso.Text, PESO) = False Then
            oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS >  MODIFICAR PESAJE INICIAL", "", Nothing)
            txtPeso.Focus()
            Exit Sub
        End If

        Dim FECHA_INICIAL As DateTime

        If DateTime.TryParse(txtFecha_inicial.Text, FECHA_INICIAL) = False Then
            oMessageBox.MostrarError("Fecha y hora inválida.", "MOVIMIENTOS >  MODIFICAR PESAJE INICIAL", "", Nothing)
            txtFecha_inicial.Focus()
            Exit Sub
        End If

        ' Reached only after every check passes; the domain, delivery note and remarks fields are
        ' accepted as typed.
        CANCELADO = False
        Me.Close()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        CANCELADO = True

        Me.Close()

    End Sub

    Private Sub txtFecha_GotFocus(sender As Object, e As System.EventArgs) Handles txtFecha.GotFocus
        txtFecha.SelectAll()
    End Sub

    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Fecha)
    End Sub

    Private Sub txtNumero_bascula_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_bascula.GotFocus
        txtNumero_bascula.SelectAll()
    End Sub

    Private Sub txtNumero_bascula_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Entero)
    End Sub

    ''' <summary>
    ''' After copying the picked date, focusing the box and sending TAB moves focus to the next
    ''' control, as typing and tabbing would.
    ''' </summary>
    Private Sub dtpFecha_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha.CloseUp
        txtFecha.Text = Format(dtpFecha.Value, "dd/MM/yyyy")
        txtFecha.Focus()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFecha_inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txtFecha_inicial.GotFocus
        txtFecha_inicial.SelectAll()
    End Sub

    Private Sub txtFecha_inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_inicial.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Fecha)
    End Sub

    ''' <summary>
    ''' Rewrites a valid number with two digits, for example "7" becomes "07". Unparsable text is
    ''' left as is so cmdGrabar_Click reports it.
    ''' </summary>
    Private Sub txtNumero_bascula_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_bascula.LostFocus
        Dim NUMERO_BASCULA As Int32
        If Int32.TryParse(txtNumero_bascula.Text, NUMERO_BASCULA) = True Then
            txtNumero_bascula.Text = Format(NUMERO_BASCULA, "00")
        End If

    End Sub

    ''' <summary>
    ''' Reformats a valid weight for display, for example "1234.5" becomes "1,234.50" under a
    ''' comma-grouping culture. Invalid text is left for cmdGrabar_Click to reject.
    ''' </summary>
    Private Sub txtPeso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso.LostFocus
        Dim PESO As Decimal
        If Decimal.TryParse(txtPeso.Text, PESO) = True Then
            txtPeso.Text = Format(PESO, "###,###,##0.00")
        End If
    End Sub

    Private Sub txtObservaciones_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtObservaciones.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub

    Private Sub txtCodigo_GotFocus(sender As Object, e As System.EventArgs) Handles txtCodigo.GotFocus
        txtCodigo.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 opens the same product search as the button.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBusacarItem_Click(sender, e)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Entero)
    End Sub

    ''' <summary>
    ''' A non-empty code from the search replaces the current code. Focusing the box and sending TAB
    ''' then fires txtCodigo_LostFocus, which refreshes the description.
    ''' </summary>
    Private Sub cmdBusacarItem_Click(sender As Object, e As System.EventArgs) Handles cmdBusacarItem.Click

        Dim CODIGO_MATERIA_PRIMA As String = _
            oBuscar_materia_prima.Buscar()

        If Not CODIGO_MATERIA_PRIMA = "" Then
            txtCodigo.Text = CODIGO_MATERIA_PRIMA
            txtCodigo.Focus()
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtCodigo_LostFocus(sender As Object, e As System.EventArgs) Handles txtCodigo.LostFocus
        ' Cleared first so an unknown or empty code leaves no stale description.
        txtDescripcion.Text = ""
        If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
            If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
                txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(txtCodigo.Text, Nothing)
            End If
        End If

    End Sub

    Private Sub txtNumero_remito_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
    End Sub


End Class
