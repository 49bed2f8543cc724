<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscar_tiques_bascula1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscar_tiques_bascula1))
        Me.txtNumero_bascula = New System.Windows.Forms.TextBox()
        Me.txtNumero_tique = New System.Windows.Forms.TextBox()
        Me.txtNumero_proveedor = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero_documento = New System.Windows.Forms.TextBox()
        Me.txtTipo_documento = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFecha_hasta = New System.Windows.Forms.MaskedTextBox()
        Me.txtFecha_desde = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTipo_productor = New System.Windows.Forms.ComboBox()
        Me.cmdBuscarProveedor = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtConductor = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDominio_acoplado = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDominio = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAnulado = New System.Windows.Forms.CheckBox()
        Me.chkActivo = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNumero_liquidacion_compra_numero2 = New System.Windows.Forms.TextBox()
        Me.txtNumero_liquidacion_compra_numero1 = New System.Windows.Forms.TextBox()
        Me.txtNumero_liquidacion_compra_letra = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha_liquidacion_compra_desde = New System.Windows.Forms.MaskedTextBox()
        Me.txtFecha_liquidacion_compra_hasta = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNombre_cuadrillero = New System.Windows.Forms.Label()
        Me.cmdBuscarCuadrillero = New System.Windows.Forms.Button()
        Me.txtNumero_cuadrillero = New System.Windows.Forms.TextBox()
        Me.txtCodigo_materia_prima = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.chkImpago = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkPagadoCuadrillero = New System.Windows.Forms.CheckBox()
        Me.chkImpagoCuadrillero = New System.Windows.Forms.CheckBox()
        Me.txtTipo_cosechador = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtTipo_precio_materia_prima = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtTipo_costo_cuadrillero = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumero_bascula
        '
        Me.txtNumero_bascula.Location = New System.Drawing.Point(152, 243)
        Me.txtNumero_bascula.Name = "txtNumero_bascula"
        Me.txtNumero_bascula.Size = New System.Drawing.Size(45, 20)
        Me.txtNumero_bascula.TabIndex = 7
        '
        'txtNumero_tique
        '
        Me.txtNumero_tique.Location = New System.Drawing.Point(204, 243)
        Me.txtNumero_tique.Name = "txtNumero_tique"
        Me.txtNumero_tique.Size = New System.Drawing.Size(94, 20)
        Me.txtNumero_tique.TabIndex = 8
        '
        'txtNumero_proveedor
        '
        Me.txtNumero_proveedor.Location = New System.Drawing.Point(152, 130)
        Me.txtNumero_proveedor.MaxLength = 10
        Me.txtNumero_proveedor.Name = "txtNumero_proveedor"
        Me.txtNumero_proveedor.Size = New System.Drawing.Size(80, 20)
        Me.txtNumero_proveedor.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(10, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 13)
        Me.Label5.TabIndex = 10106
        Me.Label5.Text = "Nº DE PROVEE./CHACRA"
        '
        'txtNumero_documento
        '
        Me.txtNumero_documento.Location = New System.Drawing.Point(152, 157)
        Me.txtNumero_documento.MaxLength = 15
        Me.txtNumero_documento.Name = "txtNumero_documento"
        Me.txtNumero_documento.Size = New System.Drawing.Size(125, 20)
        Me.txtNumero_documento.TabIndex = 4
        '
        'txtTipo_documento
        '
        Me.txtTipo_documento.BackColor = System.Drawing.SystemColors.Window
        Me.txtTipo_documento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_documento.FormattingEnabled = True
        Me.txtTipo_documento.Location = New System.Drawing.Point(283, 157)
        Me.txtTipo_documento.Name = "txtTipo_documento"
        Me.txtTipo_documento.Size = New System.Drawing.Size(193, 21)
        Me.txtTipo_documento.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(10, 159)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 10111
        Me.Label7.Text = "Nº DE DOCUMENTO"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.cmdCancelar)
        Me.Panel1.Controls.Add(Me.cmdAceptar)
        Me.Panel1.Location = New System.Drawing.Point(-2, 451)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(964, 50)
        Me.Panel1.TabIndex = 9999
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(847, 10)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(110, 28)
        Me.cmdCancelar.TabIndex = 1
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAceptar.Location = New System.Drawing.Point(730, 10)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(110, 28)
        Me.cmdAceptar.TabIndex = 0
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.BackColor = System.Drawing.Color.Transparent
        Me.txtNombre.Location = New System.Drawing.Point(283, 132)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(193, 20)
        Me.txtNombre.TabIndex = 10132
        Me.txtNombre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(10, 218)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 13)
        Me.Label20.TabIndex = 10140
        Me.Label20.Text = "DESDE"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(338, 221)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 10144
        Me.Label21.Text = "HASTA"
        '
        'txtFecha_hasta
        '
        Me.txtFecha_hasta.Location = New System.Drawing.Point(394, 218)
        Me.txtFecha_hasta.Mask = "00/00/0000"
        Me.txtFecha_hasta.Name = "txtFecha_hasta"
        Me.txtFecha_hasta.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_hasta.TabIndex = 5
        '
        'txtFecha_desde
        '
        Me.txtFecha_desde.Location = New System.Drawing.Point(152, 215)
        Me.txtFecha_desde.Mask = "00/00/0000"
        Me.txtFecha_desde.Name = "txtFecha_desde"
        Me.txtFecha_desde.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_desde.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(10, 246)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 10163
        Me.Label1.Text = "Nº DE COMPROBANTE"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(10, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 13)
        Me.Label13.TabIndex = 10205
        Me.Label13.Text = "TIPO PRODUCTOR"
        '
        'txtTipo_productor
        '
        Me.txtTipo_productor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_productor.FormattingEnabled = True
        Me.txtTipo_productor.Location = New System.Drawing.Point(152, 101)
        Me.txtTipo_productor.Name = "txtTipo_productor"
        Me.txtTipo_productor.Size = New System.Drawing.Size(325, 21)
        Me.txtTipo_productor.TabIndex = 2
        '
        'cmdBuscarProveedor
        '
        Me.cmdBuscarProveedor.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProveedor.BackgroundImage = CType(resources.GetObject("cmdBuscarProveedor.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProveedor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProveedor.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProveedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProveedor.ImageKey = "(ninguno)"
        Me.cmdBuscarProveedor.Location = New System.Drawing.Point(237, 130)
        Me.cmdBuscarProveedor.Name = "cmdBuscarProveedor"
        Me.cmdBuscarProveedor.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProveedor.TabIndex = 10104
        Me.cmdBuscarProveedor.TabStop = False
        Me.cmdBuscarProveedor.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(464, 23)
        Me.Label8.TabIndex = 10202
        Me.Label8.Text = "Proveedor"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(6, 187)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(470, 23)
        Me.Label19.TabIndex = 10206
        Me.Label19.Text = "Datos del comprobante"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConductor
        '
        Me.txtConductor.Location = New System.Drawing.Point(134, 304)
        Me.txtConductor.MaxLength = 50
        Me.txtConductor.Name = "txtConductor"
        Me.txtConductor.Size = New System.Drawing.Size(342, 20)
        Me.txtConductor.TabIndex = 9
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(11, 304)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 10213
        Me.Label22.Text = "CONDUCTOR"
        '
        'txtDominio_acoplado
        '
        Me.txtDominio_acoplado.Location = New System.Drawing.Point(364, 333)
        Me.txtDominio_acoplado.MaxLength = 20
        Me.txtDominio_acoplado.Name = "txtDominio_acoplado"
        Me.txtDominio_acoplado.Size = New System.Drawing.Size(108, 20)
        Me.txtDominio_acoplado.TabIndex = 11
        Me.txtDominio_acoplado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(254, 337)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 10212
        Me.Label11.Text = "DOM ACOPLADO"
        '
        'txtDominio
        '
        Me.txtDominio.Location = New System.Drawing.Point(134, 333)
        Me.txtDominio.MaxLength = 10
        Me.txtDominio.Name = "txtDominio"
        Me.txtDominio.Size = New System.Drawing.Size(108, 20)
        Me.txtDominio.TabIndex = 10
        Me.txtDominio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(11, 337)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 10211
        Me.Label10.Text = "DOMINIO"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 272)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(467, 23)
        Me.Label9.TabIndex = 10210
        Me.Label9.Text = "Datos del transporte"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(760, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 23)
        Me.Label2.TabIndex = 10214
        Me.Label2.Text = "Estado"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAnulado
        '
        Me.chkAnulado.AutoSize = True
        Me.chkAnulado.Checked = True
        Me.chkAnulado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnulado.Location = New System.Drawing.Point(878, 48)
        Me.chkAnulado.Name = "chkAnulado"
        Me.chkAnulado.Size = New System.Drawing.Size(70, 17)
        Me.chkAnulado.TabIndex = 16
        Me.chkAnulado.TabStop = False
        Me.chkAnulado.Text = "&Anulados"
        Me.chkAnulado.UseVisualStyleBackColor = True
        '
        'chkActivo
        '
        Me.chkActivo.AutoSize = True
        Me.chkActivo.Checked = True
        Me.chkActivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActivo.Location = New System.Drawing.Point(770, 48)
        Me.chkActivo.Name = "chkActivo"
        Me.chkActivo.Size = New System.Drawing.Size(86, 17)
        Me.chkActivo.TabIndex = 15
        Me.chkActivo.TabStop = False
        Me.chkActivo.Text = "&No anulados"
        Me.chkActivo.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(489, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(268, 23)
        Me.Label3.TabIndex = 10215
        Me.Label3.Text = "Número de liquidación de compra"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(490, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 10218
        Me.Label4.Text = "Nº DE COMPROBANTE"
        '
        'txtNumero_liquidacion_compra_numero2
        '
        Me.txtNumero_liquidacion_compra_numero2.Location = New System.Drawing.Point(658, 43)
        Me.txtNumero_liquidacion_compra_numero2.MaxLength = 8
        Me.txtNumero_liquidacion_compra_numero2.Name = "txtNumero_liquidacion_compra_numero2"
        Me.txtNumero_liquidacion_compra_numero2.Size = New System.Drawing.Size(75, 20)
        Me.txtNumero_liquidacion_compra_numero2.TabIndex = 16
        Me.txtNumero_liquidacion_compra_numero2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumero_liquidacion_compra_numero1
        '
        Me.txtNumero_liquidacion_compra_numero1.Location = New System.Drawing.Point(620, 43)
        Me.txtNumero_liquidacion_compra_numero1.MaxLength = 4
        Me.txtNumero_liquidacion_compra_numero1.Name = "txtNumero_liquidacion_compra_numero1"
        Me.txtNumero_liquidacion_compra_numero1.Size = New System.Drawing.Size(35, 20)
        Me.txtNumero_liquidacion_compra_numero1.TabIndex = 15
        Me.txtNumero_liquidacion_compra_numero1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumero_liquidacion_compra_letra
        '
        Me.txtNumero_liquidacion_compra_letra.Location = New System.Drawing.Point(735, 43)
        Me.txtNumero_liquidacion_compra_letra.MaxLength = 1
        Me.txtNumero_liquidacion_compra_letra.Name = "txtNumero_liquidacion_compra_letra"
        Me.txtNumero_liquidacion_compra_letra.Size = New System.Drawing.Size(17, 20)
        Me.txtNumero_liquidacion_compra_letra.TabIndex = 20
        Me.txtNumero_liquidacion_compra_letra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(490, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(464, 23)
        Me.Label6.TabIndex = 10219
        Me.Label6.Text = "Fecha de liquidación de compra"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFecha_liquidacion_compra_desde
        '
        Me.txtFecha_liquidacion_compra_desde.Location = New System.Drawing.Point(641, 103)
        Me.txtFecha_liquidacion_compra_desde.Mask = "00/00/0000"
        Me.txtFecha_liquidacion_compra_desde.Name = "txtFecha_liquidacion_compra_desde"
        Me.txtFecha_liquidacion_compra_desde.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_liquidacion_compra_desde.TabIndex = 21
        '
        'txtFecha_liquidacion_compra_hasta
        '
        Me.txtFecha_liquidacion_compra_hasta.Location = New System.Drawing.Point(875, 106)
        Me.txtFecha_liquidacion_compra_hasta.Mask = "00/00/0000"
        Me.txtFecha_liquidacion_compra_hasta.Name = "txtFecha_liquidacion_compra_hasta"
        Me.txtFecha_liquidacion_compra_hasta.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_liquidacion_compra_hasta.TabIndex = 22
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(499, 106)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 10222
        Me.Label12.Text = "DESDE"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(819, 109)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 10223
        Me.Label14.Text = "HASTA"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(11, 391)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 13)
        Me.Label16.TabIndex = 10226
        Me.Label16.Text = "Nº DE CUADRILLERO"
        '
        'txtNombre_cuadrillero
        '
        Me.txtNombre_cuadrillero.BackColor = System.Drawing.Color.White
        Me.txtNombre_cuadrillero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_cuadrillero.Location = New System.Drawing.Point(248, 387)
        Me.txtNombre_cuadrillero.Name = "txtNombre_cuadrillero"
        Me.txtNombre_cuadrillero.Size = New System.Drawing.Size(228, 20)
        Me.txtNombre_cuadrillero.TabIndex = 10245
        Me.txtNombre_cuadrillero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarCuadrillero
        '
        Me.cmdBuscarCuadrillero.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCuadrillero.BackgroundImage = CType(resources.GetObject("cmdBuscarCuadrillero.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarCuadrillero.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarCuadrillero.FlatAppearance.BorderSize = 0
        Me.cmdBuscarCuadrillero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarCuadrillero.ImageKey = "(ninguno)"
        Me.cmdBuscarCuadrillero.Location = New System.Drawing.Point(222, 387)
        Me.cmdBuscarCuadrillero.Name = "cmdBuscarCuadrillero"
        Me.cmdBuscarCuadrillero.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarCuadrillero.TabIndex = 10244
        Me.cmdBuscarCuadrillero.TabStop = False
        Me.cmdBuscarCuadrillero.UseVisualStyleBackColor = False
        '
        'txtNumero_cuadrillero
        '
        Me.txtNumero_cuadrillero.Location = New System.Drawing.Point(134, 386)
        Me.txtNumero_cuadrillero.Name = "txtNumero_cuadrillero"
        Me.txtNumero_cuadrillero.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_cuadrillero.TabIndex = 13
        '
        'txtCodigo_materia_prima
        '
        Me.txtCodigo_materia_prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCodigo_materia_prima.FormattingEnabled = True
        Me.txtCodigo_materia_prima.Location = New System.Drawing.Point(152, 7)
        Me.txtCodigo_materia_prima.Name = "txtCodigo_materia_prima"
        Me.txtCodigo_materia_prima.Size = New System.Drawing.Size(324, 21)
        Me.txtCodigo_materia_prima.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(10, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 10247
        Me.Label18.Text = "PRODUCTO"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(490, 138)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(229, 23)
        Me.Label15.TabIndex = 10248
        Me.Label15.Text = "Pago a productor"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPagado
        '
        Me.chkPagado.AutoSize = True
        Me.chkPagado.Checked = True
        Me.chkPagado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPagado.Location = New System.Drawing.Point(627, 175)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(68, 17)
        Me.chkPagado.TabIndex = 18
        Me.chkPagado.TabStop = False
        Me.chkPagado.Text = "&Pagados"
        Me.chkPagado.UseVisualStyleBackColor = True
        '
        'chkImpago
        '
        Me.chkImpago.AutoSize = True
        Me.chkImpago.Checked = True
        Me.chkImpago.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImpago.Location = New System.Drawing.Point(497, 175)
        Me.chkImpago.Name = "chkImpago"
        Me.chkImpago.Size = New System.Drawing.Size(66, 17)
        Me.chkImpago.TabIndex = 17
        Me.chkImpago.TabStop = False
        Me.chkImpago.Text = "&Impagos"
        Me.chkImpago.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(731, 138)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(223, 23)
        Me.Label17.TabIndex = 10251
        Me.Label17.Text = "Pago cuadrillero"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPagadoCuadrillero
        '
        Me.chkPagadoCuadrillero.AutoSize = True
        Me.chkPagadoCuadrillero.Checked = True
        Me.chkPagadoCuadrillero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPagadoCuadrillero.Location = New System.Drawing.Point(864, 175)
        Me.chkPagadoCuadrillero.Name = "chkPagadoCuadrillero"
        Me.chkPagadoCuadrillero.Size = New System.Drawing.Size(68, 17)
        Me.chkPagadoCuadrillero.TabIndex = 20
        Me.chkPagadoCuadrillero.TabStop = False
        Me.chkPagadoCuadrillero.Text = "&Pagados"
        Me.chkPagadoCuadrillero.UseVisualStyleBackColor = True
        '
        'chkImpagoCuadrillero
        '
        Me.chkImpagoCuadrillero.AutoSize = True
        Me.chkImpagoCuadrillero.Checked = True
        Me.chkImpagoCuadrillero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImpagoCuadrillero.Location = New System.Drawing.Point(734, 175)
        Me.chkImpagoCuadrillero.Name = "chkImpagoCuadrillero"
        Me.chkImpagoCuadrillero.Size = New System.Drawing.Size(66, 17)
        Me.chkImpagoCuadrillero.TabIndex = 19
        Me.chkImpagoCuadrillero.TabStop = False
        Me.chkImpagoCuadrillero.Text = "&Impagos"
        Me.chkImpagoCuadrillero.UseVisualStyleBackColor = True
        '
        'txtTipo_cosechador
        '
        Me.txtTipo_cosechador.BackColor = System.Drawing.SystemColors.Window
        Me.txtTipo_cosechador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_cosechador.FormattingEnabled = True
        Me.txtTipo_cosechador.Location = New System.Drawing.Point(134, 358)
        Me.txtTipo_cosechador.Name = "txtTipo_cosechador"
        Me.txtTipo_cosechador.Size = New System.Drawing.Size(340, 21)
        Me.txtTipo_cosechador.TabIndex = 12
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(11, 361)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 13)
        Me.Label23.TabIndex = 10253
        Me.Label23.Text = "TIPO COSECHADOR"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ForeColor = System.Drawing.Color.Navy
        Me.Label24.Location = New System.Drawing.Point(12, 42)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(75, 13)
        Me.Label24.TabIndex = 10254
        Me.Label24.Text = "TIPO PRECIO"
        '
        'txtTipo_precio_materia_prima
        '
        Me.txtTipo_precio_materia_prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_precio_materia_prima.FormattingEnabled = True
        Me.txtTipo_precio_materia_prima.Location = New System.Drawing.Point(152, 39)
        Me.txtTipo_precio_materia_prima.Name = "txtTipo_precio_materia_prima"
        Me.txtTipo_precio_materia_prima.Size = New System.Drawing.Size(324, 21)
        Me.txtTipo_precio_materia_prima.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Navy
        Me.Label25.Location = New System.Drawing.Point(9, 415)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(75, 13)
        Me.Label25.TabIndex = 10257
        Me.Label25.Text = "TIPO COSTO "
        '
        'txtTipo_costo_cuadrillero
        '
        Me.txtTipo_costo_cuadrillero.BackColor = System.Drawing.SystemColors.Window
        Me.txtTipo_costo_cuadrillero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_costo_cuadrillero.FormattingEnabled = True
        Me.txtTipo_costo_cuadrillero.Location = New System.Drawing.Point(132, 412)
        Me.txtTipo_costo_cuadrillero.Name = "txtTipo_costo_cuadrillero"
        Me.txtTipo_costo_cuadrillero.Size = New System.Drawing.Size(340, 21)
        Me.txtTipo_costo_cuadrillero.TabIndex = 14
        '
        'frmBuscar_tiques_bascula1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(964, 501)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtTipo_costo_cuadrillero)
        Me.Controls.Add(Me.txtTipo_precio_materia_prima)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtTipo_cosechador)
        Me.Controls.Add(Me.chkPagadoCuadrillero)
        Me.Controls.Add(Me.chkImpagoCuadrillero)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.chkPagado)
        Me.Controls.Add(Me.chkImpago)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtCodigo_materia_prima)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtNombre_cuadrillero)
        Me.Controls.Add(Me.cmdBuscarCuadrillero)
        Me.Controls.Add(Me.txtNumero_cuadrillero)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtFecha_liquidacion_compra_desde)
        Me.Controls.Add(Me.txtFecha_liquidacion_compra_hasta)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNumero_liquidacion_compra_letra)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNumero_liquidacion_compra_numero2)
        Me.Controls.Add(Me.txtNumero_liquidacion_compra_numero1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkAnulado)
        Me.Controls.Add(Me.chkActivo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtConductor)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtDominio_acoplado)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtDominio)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtFecha_desde)
        Me.Controls.Add(Me.txtTipo_productor)
        Me.Controls.Add(Me.txtFecha_hasta)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtNumero_tique)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtTipo_documento)
        Me.Controls.Add(Me.cmdBuscarProveedor)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNumero_documento)
        Me.Controls.Add(Me.txtNumero_proveedor)
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscar_tiques_bascula1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Buscar Tiques neto"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_tique As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_proveedor As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarProveedor As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_documento As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo_documento As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents txtNombre As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_hasta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFecha_desde As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_productor As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtConductor As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDominio_acoplado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDominio As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAnulado As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivo As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_liquidacion_compra_numero2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_liquidacion_compra_numero1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_liquidacion_compra_letra As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_liquidacion_compra_desde As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFecha_liquidacion_compra_hasta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_cuadrillero As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarCuadrillero As System.Windows.Forms.Button
    Friend WithEvents txtNumero_cuadrillero As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo_materia_prima As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkPagado As System.Windows.Forms.CheckBox
    Friend WithEvents chkImpago As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkPagadoCuadrillero As System.Windows.Forms.CheckBox
    Friend WithEvents chkImpagoCuadrillero As System.Windows.Forms.CheckBox
    Friend WithEvents txtTipo_cosechador As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_precio_materia_prima As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_costo_cuadrillero As System.Windows.Forms.ComboBox
End Class
