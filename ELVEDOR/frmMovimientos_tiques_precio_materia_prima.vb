' A dialog that asks for how a raw-material price is to be calculated, with an optional price and
' an optional date, and checks that the three fit together before closing. The constructor fills
' the type list from the TIPOS_PRECIO_MATERIA_PRIMA table and leaves it with nothing selected.
' Accept parses the price and date, using MinValue to mean "not given", and then applies rules
' that depend on the chosen type. CANCELADO tells the caller whether the dialog ended through a
' successful Accept.
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

Public Class frmMovimientos_tiques_precio_materia_prima

    ''' <summary>
    ''' Starts True, and only a fully validated Accept sets it False, so closing the window any
    ''' other way also reports a cancel.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private NOMBRE_MODULO As String = "BASCULA > TIQUES DE BASCULA > MODIFICAR PRECIO DE MATERIA PRIMA"


    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Using oDataAdapter As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PRECIO_MATERIA_PRIMA", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim oTable As New DataTable
            oDataAdapter.Fill(oTable)

            Dim oBindingSource As New BindingSource
            oBindingSource.DataSource = oTable
            oBindingSource.Sort = "TIPO"

            txtTipo_precio_materia_prima.DisplayMember = "DESCRIPCION"
            txtTipo_precio_materia_prima.ValueMember = "TIPO"
            txtTipo_precio_materia_prima.DataSource = oBindingSource
            ' Binding the list normally selects its first row, and clearing the selection here
            ' forces the user to choose a type.
            txtTipo_precio_materia_prima.SelectedIndex = -1
        End Using
    End Sub


    Private Sub frmMovimientos_tiques_precio_materia_prima_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The selection is cleared again on Load so the list still shows no choice when the form
        ' appears.
        txtTipo_precio_materia_prima.SelectedIndex = -1
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click

        Dim oTipo_calculo_predeterminado As Module2.TiposPrecioMateriaPrimaENUM
        Dim dPrecio_predeterminado As Decimal
        Dim dFecha_precio_predeterminado As Date

        If txtTipo_precio_materia_prima.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Indique el tipo de cálculo del precio.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
            Exit Sub
        End If
        '
        If txtPrecio_materia_prima.Text <> "" Then
            If Decimal.TryParse(txtPrecio_materia_prima.Text, dPrecio_predeterminado) = False Then
                oMessageBox.MostrarError("Precio de producto inválido.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
                txtPrecio_materia_prima.Focus()
                Exit Sub
            End If
        Else
            dPrecio_predeterminado = Decimal.MinValue
        End If
        '
        If txtFecha_precio_materia_prima.Text <> "  /  /" Then
            If Date.TryParse(txtFecha_precio_materia_prima.Text, dFecha_precio_predeterminado) = False Then
                oMessageBox.MostrarError("Fecha inválida.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
                txtFecha_precio_materia_prima.Focus()
                Exit Sub
            End If
        Else
            dFecha_precio_predeterminado = Date.MinValue
        End If
        '
        oTipo_calculo_predeterminado = CByte(txtTipo_precio_materia_prima.SelectedValue)
        '
        Select Case oTipo_calculo_predeterminado
            Case Module2.TiposPrecioMateriaPrimaENUM.PRECIO_PREDETERMINADO_MANUAL, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_PREDETERMINADO_ULTIMO
                If dPrecio_predeterminado = Decimal.MinValue Then
                    oMessageBox.MostrarError("Indique el precio.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
                    txtPrecio_materia_prima.Focus()
                    Exit Sub
                End If
                '
                If dFecha_precio_predeterminado = Date.MinValue Then
                    oMessageBox.MostrarError("Indique la fecha.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
                    txtFecha_precio_materia_prima.Focus()
                    Exit Sub
                End If
            Case Else
                If dPrecio_predeterminado <> Decimal.MinValue Then
                    oMessageBox.MostrarError("Tipo de cálculo de precio incompatible con el precio.", NOMBRE_MODULO & " > Aceptar", "Cambie el tipo de cálculo del precio o suprima el precio.", Nothing)
                    txtPrecio_materia_prima.Focus()
                    Exit Sub
                End If
                '
                If dFecha_precio_predeterminado <> Date.MinValue Then
                    oMessageBox.MostrarError("No corresponde indicar la fecha.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
                    txtFecha_precio_materia_prima.Focus()
                    Exit Sub
                End If
        End Select
        '
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub frmMovimientos_ventas_facturas_modificar_numero_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F12 runs the same checks as the Accept button.
        If e.KeyCode = Keys.F12 Then cmdAceptar_Click(sender, e)
    End Sub

    Private Sub txtPrecio_materia_prima_GotFocus(sender As Object, e As EventArgs) Handles txtPrecio_materia_prima.GotFocus
        txtPrecio_materia_prima.SelectAll()
    End Sub

    Private Sub txtPrecio_materia_prima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio_materia_prima.KeyPress
        ' Keystrokes go through the shared KeyPressed filter in its two-decimal mode.
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.DECIMAL_DOS_DIGITOS)
    End Sub

    Private Sub txtFecha_precio_materia_prima_GotFocus(sender As Object, e As EventArgs) Handles txtFecha_precio_materia_prima.GotFocus
        txtFecha_precio_materia_prima.SelectAll()
    End Sub

    Private Sub txtFecha_precio_materia_prima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFecha_precio_materia_prima.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.FECHA_DDMMYYYY)
    End Sub

    Private Sub txtTipo_precio_materia_prima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_precio_materia_prima.KeyPress
        KeyPressed(e, 0)
    End Sub

    Private Sub txtPrecio_materia_prima_LostFocus(sender As Object, e As EventArgs) Handles txtPrecio_materia_prima.LostFocus
        ' Trimming makes an all-space entry equal "" so Accept treats it as no price instead of
        ' failing the Decimal parse.
        txtPrecio_materia_prima.Text = txtPrecio_materia_prima.Text.Trim
    End Sub

End Class
