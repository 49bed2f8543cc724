' Collects search criteria for gross weighbridge tickets and turns them into a SQL WHERE fragment.
' The constructor fills the producer-type and document-type combo boxes from lookup tables, each
' with a blank entry meaning "no filter". KeyPress handlers limit what can be typed in each box.
' Accept validates the typed values, rebuilds SQL_WHERE from every filled criterion, sets
' CANCELADO to False and hides the form. Cancel sets CANCELADO to True and hides it, so the two
' public fields are the form's result.
Imports TelvoRo
Imports TelvoRo.Module2
Imports TelvoRo.mTiposGeneral
Imports TelvoRo.mTablas

Imports TelvoRo.mFenixRegistryKeysName
Imports TelvoRo.mCONSTANTES
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Environment
Imports TelvoRo.mDB

Public Class frmBuscar_tiques_bruto1
    ''' <summary>
    ''' Starts True and is set False only by cmdAceptar_Click, after every validation has passed.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Holds the conditions joined by AND with no leading keyword, or CONST_FILTRO_NULO when no
    ''' criterion was given.
    ''' </summary>
    Public SQL_WHERE As String = ""

    Public Sub New()
        InitializeComponent()

        Using sdaTiposProductor As New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION_TIPO FROM TIPOS_PRODUCTOR_MATERIA_PRIMA", CADENA_CONEXION_SQLSERVER())
            Dim dt As New DataTable
            sdaTiposProductor.Fill(dt)
            ' The empty row gives the list an entry whose TIPO is DBNull. The ascending sort on
            ' TIPO places it first, so SelectedIndex 0 starts the combo on "no filter".
            dt.Rows.Add(dt.NewRow)
            Dim bdg As New BindingSource
            bdg.DataSource = dt
            bdg.Sort = "TIPO"
            txtTipo_productor.DataSource = bdg
            txtTipo_productor.DisplayMember = "DESCRIPCION_TIPO"
            txtTipo_productor.ValueMember = "TIPO"
            txtTipo_productor.SelectedIndex = 0
        End Using
        ' Only document types flagged ADMITE_PROVEEDOR = 1 are offered.
        Using sdaTiposDocumento As New SqlDataAdapter("SELECT TIPO, DESCRIPCION FROM TIPOS_DOCUMENTO WHERE ADMITE_PROVEEDOR = 1 ORDER BY TIPO", CADENA_CONEXION_SQLSERVER())
            Dim dt As New DataTable
            sdaTiposDocumento.Fill(dt)
            dt.Rows.Add(dt.NewRow)
            Dim bdg As New BindingSource
            bdg.DataSource = dt
            txtTipo_documento.DataSource = bdg
            txtTipo_documento.ValueMember = "TIPO"
            txtTipo_documento.DisplayMember = "DESCRIPCION"
            ' The sort is applied after binding, but the result matches the producer combo: the
            ' blank DBNull row comes first and is selected.
            bdg.Sort = "TIPO"
            txtTipo_documento.SelectedIndex = 0
        End Using
    End Sub

    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_tique.KeyPress
        ' The ticket number is later pasted into the SQL as typed, so only digits are let through.
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub txtNumero_proveedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero_proveedor.KeyDown
        ' F3 in the producer-number box opens the same lookup as the search button.
        If e.KeyCode = Keys.F3 Then
            cmdBuscarProveedor_Click(sender, e)
        End If
    End Sub

    Private Sub txtNumero_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_proveedor.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub txtNumero_documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_documento.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub txtNumero_bascula_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub txtTipo_documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_documento.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_MAYUSCULAS)
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim iNumero_bascula As Short
        Dim dFecha_desde As Date
        Dim dFecha_hasta As Date
        Dim iNumero_comprobante As Integer
        Dim iNumero_proveedor As Integer

        ' Empty boxes are skipped. A filled box must parse, so "12a" is rejected, and for the
        ' Short field so is any value above 32767. Passing these checks is what lets the raw text
        ' be concatenated into SQL_WHERE below.
        If txtNumero_bascula.Text <> "" AndAlso Short.TryParse(txtNumero_bascula.Text, iNumero_bascula) = False Then
            MessageBox.Show("Número de punto de venta incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtNumero_bascula.Focus()
            Exit Sub
        End If
        If txtNumero_tique.Text <> "" AndAlso Integer.TryParse(txtNumero_tique.Text, iNumero_comprobante) = False Then
            MessageBox.Show("Número de comprobante incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtNumero_tique.Focus()
            Exit Sub
        End If
        If txtNumero_proveedor.Text <> "" AndAlso Integer.TryParse(txtNumero_proveedor.Text, iNumero_proveedor) = False Then
            MessageBox.Show("Número de cliente incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtNumero_proveedor.Focus()
            Exit Sub
        End If
        ' "  /  /" is the text of an empty date box, so only a typed date is checked.
        If txtFecha_desde.Text <> "  /  /" AndAlso Date.TryParse(txtFecha_desde.Text, dFecha_desde) = False Then
            MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtFecha_desde.Focus()
            Exit Sub
        End If
        If txtFecha_hasta.Text <> "  /  /" AndAlso Date.TryParse(txtFecha_hasta.Text, dFecha_hasta) = False Then
            MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtFecha_hasta.Focus()
            Exit Sub
        End If

        ' Cleared first so that pressing Accept again does not append to the previous filter.
        SQL_WHERE = ""

        ' The blank row's DBNull value means no producer-type condition is added.
        If txtTipo_productor.SelectedValue IsNot DBNull.Value Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.TIPO_PRODUCTOR = " & txtTipo_productor.SelectedValue.ToString
        End If

        If txtNumero_proveedor.Text <> "" Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.NUMERO_PROVEEDOR = " & txtNumero_proveedor.Text
        End If
        ' Dates are written as yyyyMMdd, an unseparated form that SQL Server reads the same way
        ' under any language setting.
        If IsDate(txtFecha_desde.Text) Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.FECHA >= '" & CDate(txtFecha_desde.Text).ToString("yyyyMMdd") & "'"
        End If
        If IsDate(txtFecha_hasta.Text) Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.FECHA <= '" & CDate(txtFecha_hasta.Text).ToString("yyyyMMdd") & "'"
        End If
        If txtNumero_bascula.Text <> "" Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.NUMERO_BASCULA = " & txtNumero_bascula.Text
        End If
        If txtNumero_tique.Text <> "" Then
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.NUMERO_TIQUE = " & txtNumero_tique.Text
        End If
        If txtTipo_documento.SelectedValue IsNot DBNull.Value Then
            ' This condition names TABLA_PROVEEDORES, so the query that uses SQL_WHERE must
            ' include that table.
            SQL_WHERE += " AND TABLA_PROVEEDORES.TIPO_DOCUMENTO = " & txtTipo_documento.SelectedValue.ToString
        End If
        If txtNumero_documento.Text <> "" Then
            ' The document number is compared as text, so embedded single quotes are doubled.
            SQL_WHERE += " AND TIQUES_BASCULA_BRUTO.NUMERO_DOCUMENTO = '" & txtNumero_documento.Text.Replace("'", "''") & "'"
        End If
        ' With both boxes checked no condition is added. Otherwise each ANULADO value is paired
        ' with 1 = 1 or 1 = 0. SQL's AND binds tighter than OR, so each pair is evaluated on its
        ' own: for example, only Activo checked keeps only ANULADO = 0 rows, and neither checked
        ' matches no rows.
        If chkAnulado.Checked = False Or chkActivo.Checked = False Then
            SQL_WHERE += " AND (TIQUES_BASCULA_BRUTO.ANULADO = 1 AND " & IIf(chkAnulado.Checked = True, "1 = 1", "1 = 0").ToString & " OR " & _
                "TIQUES_BASCULA_BRUTO.ANULADO = 0 AND " & IIf(chkActivo.Checked = True, "1 = 1", "1 = 0").ToString & ")"
        End If

        If SQL_WHERE <> "" Then
            ' Removes the leading " AND " (five characters) that every condition starts with.
            SQL_WHERE = SQL_WHERE.Substring(5)
        Else
            SQL_WHERE = CONST_FILTRO_NULO
        End If

        CANCELADO = False
        Me.Hide()
    End Sub

    Private Sub cmdBuscarProveedor_Click(sender As Object, e As EventArgs) Handles cmdBuscarProveedor.Click
        ' With the blank producer type selected the button does nothing. Types other than
        ' PROVEEDOR and CHACRA also fall through with no action.
        If txtTipo_productor.SelectedValue IsNot DBNull.Value Then
            Dim iNumeroProveedor As Integer
            Select Case CType(txtTipo_productor.SelectedValue, TiposProductorMateriaPrimaENUM)
                Case TiposProductorMateriaPrimaENUM.PROVEEDOR
                    iNumeroProveedor = oBuscar_proveedor.Buscar()
                    ' A result of 0 means the lookup returned nothing, so the number and name
                    ' boxes keep their previous contents.
                    If iNumeroProveedor <> 0 Then
                        txtNumero_proveedor.Text = iNumeroProveedor.ToString
                        txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(iNumeroProveedor)
                    End If
                Case TiposProductorMateriaPrimaENUM.CHACRA
                    Dim iNumeroChacra As Integer = mBuscar_chacra.BuscarChacra
                    If iNumeroChacra <> 0 Then
                        txtNumero_proveedor.Text = iNumeroChacra.ToString
                        txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(iNumeroChacra)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Cancelling leaves SQL_WHERE as it was from any earlier Accept; callers must check CANCELADO
    ''' first.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Hide()
    End Sub

    Private Sub txtFecha_desde_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_desde.KeyPress
        ' The date boxes accept digits only, like the numeric boxes.
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub txtFecha_hasta_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_hasta.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_SOLO_ENTEROS)
    End Sub

    Private Sub frmBuscar_ventas_factura1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F12 anywhere on the form runs the same validation and filter building as the Accept
        ' button.
        If e.KeyCode = Keys.F12 Then
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub txtConductor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        ' The driver and plate boxes accept letters in both cases. Note that none of these three
        ' boxes adds a condition to SQL_WHERE.
        KeyPressed(e, KeyPressedENUM.KP_MAYUSCULAS_Y_MINUSCULAS)
    End Sub

    Private Sub txtDominio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_MAYUSCULAS_Y_MINUSCULAS)
    End Sub

    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, KeyPressedENUM.KP_MAYUSCULAS_Y_MINUSCULAS)
    End Sub

    Private Sub txtTipo_proveedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_productor.KeyPress
        ' The producer-type combo takes upper-case input, as the document-type combo does.
        KeyPressed(e, KeyPressedENUM.KP_MAYUSCULAS)
    End Sub
End Class
