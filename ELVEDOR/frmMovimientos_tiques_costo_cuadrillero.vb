' A dialog for choosing how a crew-labour cost is handled: it lists the cost types stored in
' TIPOS_COSTO_CUADRILLERO and, only for the Costo type, accepts a cost, a cost date and an expiry
' date. Aceptar (or F12) parses each field, using the NUMERO_NULO and FECHA_NULO sentinels for
' blanks, then checks that the filled fields match the chosen type. The dialog closes with
' CANCELADO set to False only when every check passes. Cancelar, or any other way of closing,
' leaves CANCELADO True, so the code that opens the form can tell whether the values were
' confirmed.
Imports System.Data.SqlClient
Imports ELVEDOR.Module1

Imports TelvoRo
Imports Fenix_Driver_HARDKey_GT
Imports Fenix_Logger_GT
Imports Fenix_Seriales_GT
Imports Fenix_Mensajes_Pantalla_GT


Public Class frmMovimientos_tiques_costo_cuadrillero

	'###############################################################################
	'#################   PROPIEDADES DE CLASE   ####################################
	'###############################################################################

	Public CANCELADO As Boolean = True
	''' <summary>
	''' Used as the caption prefix of every error box, with " &gt; Aceptar" appended to show which
	''' action failed.
	''' </summary>
	Const NOMBRE_MODULO As String = "BASCULA > TIQUES DE BASCULA > ACTUALIZAR COSTO DE CUADRILLERO"

	'###############################################################################
	'#################   CONSTRUCTOR   #############################################
	'###############################################################################

	Public Sub New()
		InitializeComponent()

		' Each item's text is built as "TIPO - DESCRIPCION" in SQL, so type 1 described as X is
		' shown as "1 - X", while the numeric TIPO stays as the value.
		Using oAdaptador As New SqlClient.SqlDataAdapter( _
		    "SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_COSTO_CUADRILLERO", _
		    TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

			Dim oDatos As New DataTable
			oAdaptador.Fill(oDatos)

			Dim oBindingSource As New BindingSource
			oBindingSource.DataSource = oDatos
			' Sorting on the numeric TIPO column lists the entries by code rather than by their
			' display text.
			oBindingSource.Sort = "TIPO"

			Me.txtTipo_costo_cuadrillero.DisplayMember = "DESCRIPCION"
			Me.txtTipo_costo_cuadrillero.ValueMember = "TIPO"
			Me.txtTipo_costo_cuadrillero.DataSource = oBindingSource
			' No type is preselected, so the user has to choose one. Aceptar rejects an empty
			' selection before running any other check.
			Me.txtTipo_costo_cuadrillero.SelectedIndex = -1

		End Using

	End Sub

	'###############################################################################
	'#################   FUNCIONES LOCALES DE BOTONES   ############################
	'###############################################################################

	Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
		'-----------------------------------------------------------------------------

		If Me.txtTipo_costo_cuadrillero.SelectedValue Is Nothing Then
			' Tipo de cálculo.
			oMessageBox.MostrarError("Indique el tipo de cálculo del costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
			Me.txtTipo_costo_cuadrillero.Focus()
			Exit Sub
		End If


		' A blank cost becomes NUMERO_NULO rather than zero. This lets the type checks below tell
		' "not entered" apart from an entered 0.
		Dim nCosto_cuadrillero As Decimal
		If Me.txtCosto_cuadrillero.Text <> "" Then
			If Not Decimal.TryParse(Me.txtCosto_cuadrillero.Text, nCosto_cuadrillero) Then
				' Costo unitario
				oMessageBox.MostrarError("Costo unitario inválido.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtCosto_cuadrillero.Focus()
				Exit Sub
			End If
		Else
			' A cost entered as exactly NUMERO_NULO cannot be told apart from a blank field.
			nCosto_cuadrillero = mTiposGeneral.NUMERO_NULO
		End If

		Dim dFecha_costo_cuadrillero As Date
		' "  /  /" is what the masked date box shows when nothing has been typed, so it is treated
		' as no date entered.
		If Me.txtFecha_costo_cuadrillero.Text <> "  /  /" Then
			If Not Date.TryParse(Me.txtFecha_costo_cuadrillero.Text, dFecha_costo_cuadrillero) Then
				' Fecha inválida
				oMessageBox.MostrarError("Fecha inválida.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_costo_cuadrillero.Focus()
				Exit Sub
			End If
		Else
			' FECHA_NULO stands for a missing date in the comparisons made by the type checks.
			dFecha_costo_cuadrillero = mTiposGeneral.FECHA_NULO
		End If

		Dim dFecha_vence_costo_cuadrillero As Date
		If Me.txtFecha_vence_costo_cuadrillero.Text <> "  /  /" Then
			If Not Date.TryParse(Me.txtFecha_vence_costo_cuadrillero.Text, dFecha_vence_costo_cuadrillero) Then
				' Fecha inválida
				oMessageBox.MostrarError("Fecha inválida.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_vence_costo_cuadrillero.Focus()
				Exit Sub
			End If
		Else
			' The expiry date is parsed on its own. Nothing here compares it with the cost date.
			dFecha_vence_costo_cuadrillero = mTiposGeneral.FECHA_NULO
		End If


		' This check applies whatever the type: a typed cost with no cost date is rejected before
		' the type-specific checks run. The plain And evaluates both text comparisons, which has
		' no side effects here.
		If Me.txtCosto_cuadrillero.Text <> "" And Me.txtFecha_costo_cuadrillero.Text = "  /  /" Then
			' Debe indicar la fecha del costo.
			oMessageBox.MostrarError("Debe indicar la fecha del costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
			Me.txtFecha_costo_cuadrillero.Focus()
			Exit Sub
		End If

		' The selected TIPO is converted to a byte and then to the enum. This assumes every TIPO
		' value in the table fits in a byte.
		Dim nID_tipo_costo_cuadrillero As TelvoRo.Module2.TiposCostoCuadrilleroENUM = CByte(Me.txtTipo_costo_cuadrillero.SelectedValue)

		' For the Costo type, all three fields are required. For example, a cost of 12.5 with both
		' dates filled passes, but leaving the expiry date blank stops at the last check in this
		' branch.
		If nID_tipo_costo_cuadrillero = TelvoRo.Module2.TiposCostoCuadrilleroENUM.Costo Then
			If nCosto_cuadrillero = mTiposGeneral.NUMERO_NULO Then
				oMessageBox.MostrarError("Indique el costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtCosto_cuadrillero.Focus()
				Exit Sub
			End If
			If dFecha_costo_cuadrillero = mTiposGeneral.FECHA_NULO Then
				oMessageBox.MostrarError("Indique la fecha.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_costo_cuadrillero.Focus()
				Exit Sub
			End If
			If dFecha_vence_costo_cuadrillero = mTiposGeneral.FECHA_NULO Then
				oMessageBox.MostrarError("Indique la fecha de vencimiento del costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_vence_costo_cuadrillero.Focus()
				Exit Sub
			End If
		Else
			' For any other type, all three fields must be blank. Disabling the boxes does not
			' clear them, so text typed while Costo was selected still causes these errors after
			' the type is changed.
			If nCosto_cuadrillero <> mTiposGeneral.NUMERO_NULO Then
				oMessageBox.MostrarError("Tipo de costo incompatible con el costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtCosto_cuadrillero.Focus()
				Exit Sub
			End If
			If dFecha_costo_cuadrillero <> mTiposGeneral.FECHA_NULO Then
				oMessageBox.MostrarError("No corresponde indicar la fecha.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_costo_cuadrillero.Focus()
				Exit Sub
			End If
			If dFecha_vence_costo_cuadrillero <> mTiposGeneral.FECHA_NULO Then
				oMessageBox.MostrarError("No corresponde indicar la fecha de vencimiento del costo.", NOMBRE_MODULO + " > Aceptar", String.Empty, Nothing)
				Me.txtFecha_vence_costo_cuadrillero.Focus()
				Exit Sub
			End If
		End If

		'-----------------------------------------------------------------------------

		Me.CANCELADO = False

		' CANCELADO is set before Close so that it already reads False when the caller resumes
		' after the form closes.
		Me.Close()

	End Sub

	Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
		'-----------------------------------------------------------------------------

		Me.CANCELADO = True

		' Setting CANCELADO again here makes a second opening after a successful Aceptar still
		' report a cancel.
		Me.Close()

		'-----------------------------------------------------------------------------
	End Sub

	Private Sub frmMovimientos_ventas_facturas_modificar_numero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		'----------------------------------------------------------------

		If e.KeyCode = Keys.F12 Then
			' F12 goes through exactly the same validation as clicking Aceptar. This needs the
			' form to receive key events before its controls, for example with KeyPreview enabled.
			cmdAceptar_Click(sender, e)
		End If

	End Sub

	''' <summary>
	''' Selecting all the text on focus lets a new value overwrite the old one without deleting it
	''' first.
	''' </summary>
	Private Sub txtPrecio_materia_prima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto_cuadrillero.GotFocus
		'-----------------------------------------------------------------------------

		Me.txtCosto_cuadrillero.SelectAll()

		'-----------------------------------------------------------------------------
	End Sub

	''' <summary>
	''' Keystrokes are filtered by the shared KeyPressed helper in decimal mode, while TryParse in
	''' Aceptar still makes the final check.
	''' </summary>
	Private Sub txtPrecio_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCosto_cuadrillero.KeyPress
		'-----------------------------------------------------------------------------

		KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.Decimales)

		'-----------------------------------------------------------------------------
	End Sub

	Private Sub txtFecha_precio_materia_prima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_costo_cuadrillero.GotFocus
		'-----------------------------------------------------------------------------

		Me.txtFecha_costo_cuadrillero.SelectAll()

		'-----------------------------------------------------------------------------
	End Sub

	''' <summary>
	''' Both date boxes use the Fechas filter, so they accept the same keystrokes.
	''' </summary>
	Private Sub txtFecha_precio_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_costo_cuadrillero.KeyPress
		'-----------------------------------------------------------------------------

		KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.Fechas)

		'-----------------------------------------------------------------------------
	End Sub

	''' <summary>
	''' The type list passes its keystrokes through the same helper in mascara mode.
	''' </summary>
	Private Sub txtTipo_costo_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_costo_cuadrillero.KeyPress
		'-----------------------------------------------------------------------------

		KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.mascara)

		'-----------------------------------------------------------------------------
	End Sub

	Private Sub txtFecha_vence_costo_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_vence_costo_cuadrillero.GotFocus
		'-----------------------------------------------------------------------------

		Me.txtFecha_vence_costo_cuadrillero.SelectAll()

		'-----------------------------------------------------------------------------
	End Sub

	Private Sub txtFecha_vence_costo_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_vence_costo_cuadrillero.KeyPress
		'-----------------------------------------------------------------------------

		KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.Fechas)

		'-----------------------------------------------------------------------------
	End Sub

	''' <summary>
	''' Turns the cost and date boxes on only while Costo is selected, which mirrors the rules
	''' enforced in Aceptar.
	''' </summary>
	Private Sub txtTipo_costo_cuadrillero_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_costo_cuadrillero.SelectedIndexChanged
		' SelectedValue is Nothing while the list is being bound and after SelectedIndex is set to
		' -1. In that case the boxes keep whatever enabled state they had.
		If Me.txtTipo_costo_cuadrillero.SelectedValue IsNot Nothing Then
			' The same byte conversion and comparison with Costo as in Aceptar, so the two stay
			' consistent.
			If CByte(Me.txtTipo_costo_cuadrillero.SelectedValue) <> Module2.TiposCostoCuadrilleroENUM.Costo Then
				Me.txtCosto_cuadrillero.Enabled = False
				Me.txtFecha_costo_cuadrillero.Enabled = False
				Me.txtFecha_vence_costo_cuadrillero.Enabled = False
			Else
				Me.txtCosto_cuadrillero.Enabled = True
				Me.txtFecha_costo_cuadrillero.Enabled = True
				Me.txtFecha_vence_costo_cuadrillero.Enabled = True
			End If
		End If
	End Sub

End Class
