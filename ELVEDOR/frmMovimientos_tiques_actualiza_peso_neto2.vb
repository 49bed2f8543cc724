' A dialog that takes a percentage and a rounding multiple and previews new net weights over the
' rows of PARAMETRO_DATATALBE_REGISTROS, which the caller must fill before Calcular is used.
' Calcular scales each row's PESO_NETO1, rounds it up to the multiple, and shows the summed
' weight, producer amount and crew cost in text boxes. Aceptar only validates the inputs and
' closes with CANCELADO False, and Cancelar closes with it True. The caller reads CANCELADO and
' the text boxes after the form closes, since no shown code writes to the database.
Imports System.Data.SqlClient
Imports TelvoRo.SQL_Server
Imports TelvoRo.mTiposGeneral
Imports Fenix_Mensajes_Pantalla_GT.oMessageBox
Public Class frmMovimientos_tiques_actualiza_peso_neto2
    Public CANCELADO As Boolean
    ''' <summary>
    ''' Each row needs the columns PESO_NETO1, TIPO_PRECIO, PRECIO_MATERIA_PRIMA,
    ''' TIPO_COSTO_CUADRILLERO and COSTO_CUADRILLERO, which Calcular reads.
    ''' </summary>
    Public PARAMETRO_DATATALBE_REGISTROS As DataTable
    Const NOMBRE_MODULO = "BASCULA > TIQUES DE BASCULA > ACTUALIZAR COSTO DE CUADRILLERO"
    Private Sub frmMovimientos_tiques_actualiza_peso_neto2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A starting value of 100 leaves weights unchanged and is the only case where a zero
        ' multiple is accepted.
        txtPorcentaje.Text = Format(100, "0.00")
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim PORCENTAJE As Decimal, CANTIDAD_MULTIPLO As Decimal
        If Decimal.TryParse(txtPorcentaje.Text, PORCENTAJE) = False Then
            MostrarError("Porcentaje inválido.", NOMBRE_MODULO & " > Aceptar", "", Nothing)
            txtPorcentaje.Focus()
            Exit Sub
        End If
        If PORCENTAJE > 100 Then
            ' The second button, No, is the default, so pressing Enter cancels the Accept.
            If MessageBox.Show("El porcentaje es superior a 100%." & vbCrLf & vbCrLf & "Ignorar y continuar?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                txtPorcentaje.Focus()
                Exit Sub
            End If
        End If
        ' This check parses the multiple as Decimal while Calcular uses Integer, so a value like
        ' 2.5 passes here but is rejected there.
        If Decimal.TryParse(txtCantidad_multiplo.Text, CANTIDAD_MULTIPLO) = False OrElse (CANTIDAD_MULTIPLO = 0 AndAlso PORCENTAJE <> 100) Then
            MostrarError("Cantidad múltiplo inválido.", "MOVIMIENTOS > TIQUES > Actualizar peso neto II", "", Nothing)
            txtCantidad_multiplo.Focus()
            Exit Sub
        End If
        Me.CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Me.CANCELADO = True
        Me.Close()
    End Sub

    Private Sub frmMovimientos_tiques_actualiza_peso_neto2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F12 Then
            ' F12 runs the same validation and close as the Accept button.
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub txtPorcentaje_GotFocus(sender As Object, e As EventArgs) Handles txtPorcentaje.GotFocus
        txtPorcentaje.SelectAll()
    End Sub

    Private Sub txtPorcentaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentaje.KeyPress
        KeyPressed(e, KeyPressedENUM.DECIMAL_POSITIVO)
    End Sub

    Private Sub cmdCalclar_Click(sender As Object, e As EventArgs) Handles cmdCalclar.Click
        Dim PORCENTAJE As Decimal, CANTIDAD_MULTIPLO As Integer
        If Decimal.TryParse(txtPorcentaje.Text, PORCENTAJE) = False Then
            MostrarError("Porcentaje inválido.", NOMBRE_MODULO & " > Calcular", "", Nothing)
            txtPorcentaje.Focus()
            Exit Sub
        End If
        ' A zero multiple is allowed only at 100%, because that branch never reaches the Mod and
        ' integer division below.
        If Integer.TryParse(txtCantidad_multiplo.Text, CANTIDAD_MULTIPLO) = False OrElse (CANTIDAD_MULTIPLO = 0 AndAlso PORCENTAJE <> 100) Then
            MostrarError("Cantidad múltiplo inválido.", NOMBRE_MODULO & " > Calcular", "", Nothing)

            txtCantidad_multiplo.Focus()
            Exit Sub
        End If
        Dim PESO_NETO_ORIGINAL As Decimal, PESO_NETO_NUEVO As Decimal, PESO_NETO_NUEVO_PROCESO As Decimal,
            IMPORTE_TOTAL_PRODUCTORES As Decimal,
            IMPORTE_TOTAL_CUADRILLERO As Decimal,
            contador_precios As Integer,
            contador_cuadrillero As Integer,
            PESO_NETO_TOTAL As Decimal

        IMPORTE_TOTAL_PRODUCTORES = 0
        IMPORTE_TOTAL_CUADRILLERO = 0
        contador_precios = 0
        contador_cuadrillero = 0
        PESO_NETO_TOTAL = 0

        For Each dRow As DataRow In Me.PARAMETRO_DATATALBE_REGISTROS.Rows
            PESO_NETO_ORIGINAL = CDec(dRow("PESO_NETO1"))
            PESO_NETO_NUEVO_PROCESO = CDec(dRow("PESO_NETO1")) * PORCENTAJE / 100
            ' Example: a weight of 1234 at 90% gives 1110.6, which truncates to 1110; with a
            ' multiple of 25, 1110 Mod 25 = 10, so the result is (44+1)*25 = 1125.
            If PORCENTAJE <> 100 Then
                If Fix(PESO_NETO_NUEVO_PROCESO) Mod CANTIDAD_MULTIPLO >= 1 Then
                    PESO_NETO_NUEVO = ((CInt(Fix(PESO_NETO_NUEVO_PROCESO)) \ CANTIDAD_MULTIPLO) + 1) * CANTIDAD_MULTIPLO
                Else
                    ' The weight is already an exact multiple, so only the fractional part is
                    ' dropped; with a multiple of 10, 1110 stays 1110.
                    PESO_NETO_NUEVO = Fix(PESO_NETO_NUEVO_PROCESO)
                End If
            Else
                PESO_NETO_NUEVO = PESO_NETO_ORIGINAL
            End If
            ' Every row adds to the weight total, whatever its price type.
            PESO_NETO_TOTAL = PESO_NETO_TOTAL + PESO_NETO_NUEVO
            ' Only rows with TIPO_PRECIO 1 add to the producer amount, and only those rows can add
            ' crew cost. The two counters therefore count these subsets, not all rows.
            If CByte(dRow("TIPO_PRECIO")) = 1 Then
                IMPORTE_TOTAL_PRODUCTORES = IMPORTE_TOTAL_PRODUCTORES + (PESO_NETO_NUEVO * CDec(dRow("PRECIO_MATERIA_PRIMA")))
                If CByte(dRow("TIPO_COSTO_CUADRILLERO")) = 1 Then
                    IMPORTE_TOTAL_CUADRILLERO = IMPORTE_TOTAL_CUADRILLERO + (PESO_NETO_NUEVO * CDec(dRow("COSTO_CUADRILLERO")))
                    contador_cuadrillero += 1
                End If
                contador_precios += 1
            End If
        Next


        ' The weight keeps up to four decimals, which matters at 100%, where the original
        ' unrounded weights are used.
        txtPeso_neto2.Text = Format(PESO_NETO_TOTAL, "#,###,###,##0.00##")
        txtImporte_total.Text = Format(IMPORTE_TOTAL_PRODUCTORES, "###,###,##0.00")
        txtImporte_total_cuadrillero.Text = Format(IMPORTE_TOTAL_CUADRILLERO, "###,###,##0.00")
        MessageBox.Show("Proceso concluído." & vbCrLf & vbCrLf & contador_precios & " registros afectados para liquidar productor." & vbCrLf & vbCrLf & contador_cuadrillero & " registros afectados para el pago a cuadrilleros." & vbCrLf & vbCrLf & "Haciendo click en aceptar producirá la actualización de los registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub txtCantidad_multiplo_GotFocus(sender As Object, e As EventArgs) Handles txtCantidad_multiplo.GotFocus
        txtCantidad_multiplo.SelectAll()
    End Sub

    Private Sub txtCantidad_multiplo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad_multiplo.KeyPress
        ' The multiple uses the same positive-decimal key filter as the percentage, so a decimal
        ' point can be typed even though Calcular needs a whole number.
        KeyPressed(e, KeyPressedENUM.DECIMAL_POSITIVO)
    End Sub
End Class
