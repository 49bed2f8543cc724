<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientos_tiques_bascula_grabar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMovimientos_tiques_bascula_grabar))
        Me.txtNumero_proveedor = New System.Windows.Forms.TextBox()
        Me.txtTitulo = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtFecha = New System.Windows.Forms.MaskedTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtNumero_tique = New System.Windows.Forms.TextBox()
        Me.txtPeso_entrada = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFecha_entrada = New System.Windows.Forms.MaskedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDominio = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDominio_acoplado = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNumero_remito = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNumero_cuadrillero = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtConductor = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.PanelCargaManual = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdBuscarCuadrillero = New System.Windows.Forms.Button()
        Me.cmdBuscarProveedor = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPrecio_materia_prima = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTipo_cosechador = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtNumero_bascula = New System.Windows.Forms.TextBox()
        Me.txtFecha_precio_materia_prima = New System.Windows.Forms.MaskedTextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtImporte_pagado_cuadrillero = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtNumero_operador = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtTipo_operador = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtTipo_productor = New System.Windows.Forms.ComboBox()
        Me.txtNombre = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtPorcentaje_desperdicio = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPeso_neto2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFecha_salida = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPeso_salida = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtTipo_precio_materia_prima = New System.Windows.Forms.ComboBox()
        Me.txtNombre_cuadrillero = New System.Windows.Forms.Label()
        Me.txtImporte_total = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtFecha_vence_costo_cuadrillero = New System.Windows.Forms.MaskedTextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtTipo_costo_cuadrillero = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtImporte_total_cuadrillero = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFecha_costo_cuadrillero = New System.Windows.Forms.MaskedTextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtCosto_cuadrillero = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNumero_liquidacion_compra = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRegistro_tique_bruto = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.Label()
        Me.cmdBusacarItem = New System.Windows.Forms.Button()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtNumero_lote = New System.Windows.Forms.TextBox()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelCargaManual.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumero_proveedor
        '
        Me.txtNumero_proveedor.Location = New System.Drawing.Point(147, 45)
        Me.txtNumero_proveedor.Name = "txtNumero_proveedor"
        Me.txtNumero_proveedor.Size = New System.Drawing.Size(99, 20)
        Me.txtNumero_proveedor.TabIndex = 1
        '
        'txtTitulo
        '
        Me.txtTitulo.BackColor = System.Drawing.Color.DarkSlateGray
        Me.txtTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitulo.ForeColor = System.Drawing.Color.White
        Me.txtTitulo.Location = New System.Drawing.Point(0, 0)
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Size = New System.Drawing.Size(663, 37)
        Me.txtTitulo.TabIndex = 10106
        Me.txtTitulo.Text = "TIQUE BASCULA"
        Me.txtTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 630)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(663, 24)
        Me.StatusStrip1.TabIndex = 10107
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(68, 19)
        Me.ToolStripStatusLabel1.Text = "ESC -> Salir"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(75, 19)
        Me.ToolStripStatusLabel2.Text = "OPERADOR:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(90, 45)
        Me.txtFecha.Mask = "00/00/0000"
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(76, 20)
        Me.txtFecha.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(465, 50)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(73, 13)
        Me.Label20.TabIndex = 10142
        Me.Label20.Text = "Nº DE TIQUE"
        '
        'dtpFecha
        '
        Me.dtpFecha.CustomFormat = "dd/MM/yyyy"
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFecha.Location = New System.Drawing.Point(170, 45)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(19, 20)
        Me.dtpFecha.TabIndex = 10137
        Me.dtpFecha.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(11, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 13)
        Me.Label17.TabIndex = 10141
        Me.Label17.Text = "FECHA"
        '
        'txtNumero_tique
        '
        Me.txtNumero_tique.Location = New System.Drawing.Point(547, 48)
        Me.txtNumero_tique.MaxLength = 8
        Me.txtNumero_tique.Name = "txtNumero_tique"
        Me.txtNumero_tique.Size = New System.Drawing.Size(101, 20)
        Me.txtNumero_tique.TabIndex = 2
        Me.txtNumero_tique.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPeso_entrada
        '
        Me.txtPeso_entrada.Location = New System.Drawing.Point(142, 277)
        Me.txtPeso_entrada.Name = "txtPeso_entrada"
        Me.txtPeso_entrada.Size = New System.Drawing.Size(80, 20)
        Me.txtPeso_entrada.TabIndex = 7
        Me.txtPeso_entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(9, 280)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 10153
        Me.Label2.Text = "PESO ENTRADA"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(9, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(607, 23)
        Me.Label4.TabIndex = 10158
        Me.Label4.Text = "Datos de entrada a báscula"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFecha_entrada
        '
        Me.txtFecha_entrada.Location = New System.Drawing.Point(508, 277)
        Me.txtFecha_entrada.Mask = "00/00/0000 00:00"
        Me.txtFecha_entrada.Name = "txtFecha_entrada"
        Me.txtFecha_entrada.Size = New System.Drawing.Size(108, 20)
        Me.txtFecha_entrada.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(453, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 10161
        Me.Label6.Text = "FECHA"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(9, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(609, 23)
        Me.Label9.TabIndex = 10165
        Me.Label9.Text = "Datos del transporte"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDominio
        '
        Me.txtDominio.Location = New System.Drawing.Point(143, 183)
        Me.txtDominio.MaxLength = 10
        Me.txtDominio.Name = "txtDominio"
        Me.txtDominio.Size = New System.Drawing.Size(250, 20)
        Me.txtDominio.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(9, 187)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 10167
        Me.Label10.Text = "DOMINIO"
        '
        'txtDominio_acoplado
        '
        Me.txtDominio_acoplado.Location = New System.Drawing.Point(508, 183)
        Me.txtDominio_acoplado.MaxLength = 10
        Me.txtDominio_acoplado.Name = "txtDominio_acoplado"
        Me.txtDominio_acoplado.Size = New System.Drawing.Size(108, 20)
        Me.txtDominio_acoplado.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(403, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 10169
        Me.Label11.Text = "DOM ACOPLADO"
        '
        'txtNumero_remito
        '
        Me.txtNumero_remito.Location = New System.Drawing.Point(143, 212)
        Me.txtNumero_remito.MaxLength = 15
        Me.txtNumero_remito.Name = "txtNumero_remito"
        Me.txtNumero_remito.Size = New System.Drawing.Size(473, 20)
        Me.txtNumero_remito.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(9, 215)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 10171
        Me.Label12.Text = "Nº DE REMITO"
        '
        'txtNumero_cuadrillero
        '
        Me.txtNumero_cuadrillero.Location = New System.Drawing.Point(153, 324)
        Me.txtNumero_cuadrillero.Name = "txtNumero_cuadrillero"
        Me.txtNumero_cuadrillero.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_cuadrillero.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(11, 329)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 13)
        Me.Label16.TabIndex = 10174
        Me.Label16.Text = "Nº DE CUADRILLERO"
        '
        'txtConductor
        '
        Me.txtConductor.Location = New System.Drawing.Point(143, 154)
        Me.txtConductor.MaxLength = 50
        Me.txtConductor.Name = "txtConductor"
        Me.txtConductor.Size = New System.Drawing.Size(473, 20)
        Me.txtConductor.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(9, 156)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 10181
        Me.Label22.Text = "CONDUCTOR"
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.ForeColor = System.Drawing.Color.Navy
        Me.lblProveedor.Location = New System.Drawing.Point(9, 48)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(125, 13)
        Me.lblProveedor.TabIndex = 10193
        Me.lblProveedor.Text = "Nº DE PRVEE/CHACRA"
        '
        'PanelCargaManual
        '
        Me.PanelCargaManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCargaManual.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCargaManual.Controls.Add(Me.cmdCancelar)
        Me.PanelCargaManual.Controls.Add(Me.cmdGrabar)
        Me.PanelCargaManual.Location = New System.Drawing.Point(0, 591)
        Me.PanelCargaManual.Name = "PanelCargaManual"
        Me.PanelCargaManual.Size = New System.Drawing.Size(663, 40)
        Me.PanelCargaManual.TabIndex = 10197
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(557, 5)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancelar.TabIndex = 105
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrabar.Location = New System.Drawing.Point(452, 5)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(99, 28)
        Me.cmdGrabar.TabIndex = 103
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGrabar.UseVisualStyleBackColor = True
        '
        'cmdBuscarCuadrillero
        '
        Me.cmdBuscarCuadrillero.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCuadrillero.BackgroundImage = CType(resources.GetObject("cmdBuscarCuadrillero.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarCuadrillero.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarCuadrillero.FlatAppearance.BorderSize = 0
        Me.cmdBuscarCuadrillero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarCuadrillero.ImageKey = "(ninguno)"
        Me.cmdBuscarCuadrillero.Location = New System.Drawing.Point(241, 325)
        Me.cmdBuscarCuadrillero.Name = "cmdBuscarCuadrillero"
        Me.cmdBuscarCuadrillero.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarCuadrillero.TabIndex = 10176
        Me.cmdBuscarCuadrillero.TabStop = False
        Me.cmdBuscarCuadrillero.UseVisualStyleBackColor = False
        '
        'cmdBuscarProveedor
        '
        Me.cmdBuscarProveedor.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProveedor.BackgroundImage = CType(resources.GetObject("cmdBuscarProveedor.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProveedor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProveedor.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProveedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProveedor.ImageKey = "(ninguno)"
        Me.cmdBuscarProveedor.Location = New System.Drawing.Point(250, 46)
        Me.cmdBuscarProveedor.Name = "cmdBuscarProveedor"
        Me.cmdBuscarProveedor.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProveedor.TabIndex = 10109
        Me.cmdBuscarProveedor.TabStop = False
        Me.cmdBuscarProveedor.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(11, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 13)
        Me.Label8.TabIndex = 10205
        Me.Label8.Text = "PRECIO MATERIA PRIMA"
        '
        'txtPrecio_materia_prima
        '
        Me.txtPrecio_materia_prima.Location = New System.Drawing.Point(154, 168)
        Me.txtPrecio_materia_prima.Name = "txtPrecio_materia_prima"
        Me.txtPrecio_materia_prima.Size = New System.Drawing.Size(91, 20)
        Me.txtPrecio_materia_prima.TabIndex = 5
        Me.txtPrecio_materia_prima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPrecio_materia_prima, "Indicar el precio completo sin deducir costo de csecha.")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(11, 299)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 13)
        Me.Label15.TabIndex = 10214
        Me.Label15.Text = "TIPO DE COSECHADOR"
        '
        'txtTipo_cosechador
        '
        Me.txtTipo_cosechador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_cosechador.FormattingEnabled = True
        Me.txtTipo_cosechador.Location = New System.Drawing.Point(153, 296)
        Me.txtTipo_cosechador.Name = "txtTipo_cosechador"
        Me.txtTipo_cosechador.Size = New System.Drawing.Size(467, 21)
        Me.txtTipo_cosechador.TabIndex = 7
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.ForeColor = System.Drawing.Color.Navy
        Me.Label26.Location = New System.Drawing.Point(213, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 13)
        Me.Label26.TabIndex = 10218
        Me.Label26.Text = "Nº DE BASCULA"
        '
        'txtNumero_bascula
        '
        Me.txtNumero_bascula.Location = New System.Drawing.Point(309, 46)
        Me.txtNumero_bascula.MaxLength = 2
        Me.txtNumero_bascula.Name = "txtNumero_bascula"
        Me.txtNumero_bascula.Size = New System.Drawing.Size(26, 20)
        Me.txtNumero_bascula.TabIndex = 1
        Me.txtNumero_bascula.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha_precio_materia_prima
        '
        Me.txtFecha_precio_materia_prima.Location = New System.Drawing.Point(342, 168)
        Me.txtFecha_precio_materia_prima.Mask = "00/00/0000"
        Me.txtFecha_precio_materia_prima.Name = "txtFecha_precio_materia_prima"
        Me.txtFecha_precio_materia_prima.Size = New System.Drawing.Size(76, 20)
        Me.txtFecha_precio_materia_prima.TabIndex = 6
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.ForeColor = System.Drawing.Color.Navy
        Me.Label33.Location = New System.Drawing.Point(251, 171)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(85, 13)
        Me.Label33.TabIndex = 10225
        Me.Label33.Text = "FECHA PRECIO"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.Location = New System.Drawing.Point(9, 107)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(611, 23)
        Me.Label34.TabIndex = 10226
        Me.Label34.Text = "Precio de materia prima"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.SystemColors.Control
        Me.Label35.Location = New System.Drawing.Point(9, 195)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(611, 23)
        Me.Label35.TabIndex = 10227
        Me.Label35.Text = "Importe devengado al productor"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Navy
        Me.Label36.Location = New System.Drawing.Point(11, 233)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(114, 13)
        Me.Label36.TabIndex = 10228
        Me.Label36.Text = "TOTAL PRODUCTOR"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Location = New System.Drawing.Point(9, 263)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(609, 23)
        Me.Label40.TabIndex = 10235
        Me.Label40.Text = "Liquidación a contratista/proveedor de servicio de cosecha"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtImporte_pagado_cuadrillero
        '
        Me.txtImporte_pagado_cuadrillero.BackColor = System.Drawing.SystemColors.Control
        Me.txtImporte_pagado_cuadrillero.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtImporte_pagado_cuadrillero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtImporte_pagado_cuadrillero.Location = New System.Drawing.Point(211, 198)
        Me.txtImporte_pagado_cuadrillero.Name = "txtImporte_pagado_cuadrillero"
        Me.txtImporte_pagado_cuadrillero.Size = New System.Drawing.Size(112, 20)
        Me.txtImporte_pagado_cuadrillero.TabIndex = 10237
        Me.txtImporte_pagado_cuadrillero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 120)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(643, 461)
        Me.TabControl1.TabIndex = 4
        Me.TabControl1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtNumero_operador)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.txtTipo_operador)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.txtTipo_productor)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtNombre)
        Me.TabPage2.Controls.Add(Me.txtPeso_entrada)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.txtNumero_proveedor)
        Me.TabPage2.Controls.Add(Me.txtFecha_entrada)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.cmdBuscarProveedor)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.lblProveedor)
        Me.TabPage2.Controls.Add(Me.txtDominio)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.txtDominio_acoplado)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.txtConductor)
        Me.TabPage2.Controls.Add(Me.txtNumero_remito)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(635, 435)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Entrada"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtNumero_operador
        '
        Me.txtNumero_operador.Location = New System.Drawing.Point(520, 69)
        Me.txtNumero_operador.MaxLength = 10
        Me.txtNumero_operador.Name = "txtNumero_operador"
        Me.txtNumero_operador.Size = New System.Drawing.Size(96, 20)
        Me.txtNumero_operador.TabIndex = 3
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.ForeColor = System.Drawing.Color.Navy
        Me.Label37.Location = New System.Drawing.Point(456, 74)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(49, 13)
        Me.Label37.TabIndex = 10231
        Me.Label37.Text = "Nº INYM"
        '
        'txtTipo_operador
        '
        Me.txtTipo_operador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_operador.FormattingEnabled = True
        Me.txtTipo_operador.Location = New System.Drawing.Point(147, 71)
        Me.txtTipo_operador.Name = "txtTipo_operador"
        Me.txtTipo_operador.Size = New System.Drawing.Size(303, 21)
        Me.txtTipo_operador.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.ForeColor = System.Drawing.Color.Navy
        Me.Label38.Location = New System.Drawing.Point(9, 76)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(114, 13)
        Me.Label38.TabIndex = 10230
        Me.Label38.Text = "TIPO DE OPERADOR"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(9, 21)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(122, 13)
        Me.Label23.TabIndex = 10219
        Me.Label23.Text = "TIPO DE PRODUCTOR"
        '
        'txtTipo_productor
        '
        Me.txtTipo_productor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_productor.FormattingEnabled = True
        Me.txtTipo_productor.Location = New System.Drawing.Point(147, 18)
        Me.txtTipo_productor.Name = "txtTipo_productor"
        Me.txtTipo_productor.Size = New System.Drawing.Size(469, 21)
        Me.txtTipo_productor.TabIndex = 0
        '
        'txtNombre
        '
        Me.txtNombre.BackColor = System.Drawing.Color.White
        Me.txtNombre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre.Location = New System.Drawing.Point(276, 44)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(340, 20)
        Me.txtNombre.TabIndex = 10227
        Me.txtNombre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtNumero_lote)
        Me.TabPage1.Controls.Add(Me.Label41)
        Me.TabPage1.Controls.Add(Me.Label39)
        Me.TabPage1.Controls.Add(Me.txtPorcentaje_desperdicio)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtPeso_neto2)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtFecha_salida)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtPeso_salida)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.txtTipo_precio_materia_prima)
        Me.TabPage1.Controls.Add(Me.txtNombre_cuadrillero)
        Me.TabPage1.Controls.Add(Me.txtImporte_total)
        Me.TabPage1.Controls.Add(Me.Label40)
        Me.TabPage1.Controls.Add(Me.Label34)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.cmdBuscarCuadrillero)
        Me.TabPage1.Controls.Add(Me.txtNumero_cuadrillero)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtPrecio_materia_prima)
        Me.TabPage1.Controls.Add(Me.txtTipo_cosechador)
        Me.TabPage1.Controls.Add(Me.Label33)
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.txtFecha_precio_materia_prima)
        Me.TabPage1.Controls.Add(Me.Label35)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(635, 435)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Salida"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.ForeColor = System.Drawing.Color.Navy
        Me.Label41.Location = New System.Drawing.Point(11, 397)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(68, 13)
        Me.Label41.TabIndex = 10257
        Me.Label41.Text = "Nº DE LOTE"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Location = New System.Drawing.Point(9, 358)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(609, 23)
        Me.Label39.TabIndex = 10256
        Me.Label39.Text = "Control de stock"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPorcentaje_desperdicio
        '
        Me.txtPorcentaje_desperdicio.Location = New System.Drawing.Point(140, 73)
        Me.txtPorcentaje_desperdicio.Name = "txtPorcentaje_desperdicio"
        Me.txtPorcentaje_desperdicio.Size = New System.Drawing.Size(92, 20)
        Me.txtPorcentaje_desperdicio.TabIndex = 2
        Me.txtPorcentaje_desperdicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Navy
        Me.Label32.Location = New System.Drawing.Point(11, 76)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(98, 13)
        Me.Label32.TabIndex = 10255
        Me.Label32.Text = "% DESPERDICIOS"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(395, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 10252
        Me.Label3.Text = "PESO NETO"
        '
        'txtPeso_neto2
        '
        Me.txtPeso_neto2.Location = New System.Drawing.Point(522, 71)
        Me.txtPeso_neto2.Name = "txtPeso_neto2"
        Me.txtPeso_neto2.Size = New System.Drawing.Size(92, 20)
        Me.txtPeso_neto2.TabIndex = 3
        Me.txtPeso_neto2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(11, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 10253
        Me.Label7.Text = "FECHA SALIDA"
        '
        'txtFecha_salida
        '
        Me.txtFecha_salida.Location = New System.Drawing.Point(140, 45)
        Me.txtFecha_salida.Mask = "00/00/0000 00:00"
        Me.txtFecha_salida.Name = "txtFecha_salida"
        Me.txtFecha_salida.Size = New System.Drawing.Size(106, 20)
        Me.txtFecha_salida.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(395, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 10249
        Me.Label1.Text = "PESO DE SALIDA"
        '
        'txtPeso_salida
        '
        Me.txtPeso_salida.Location = New System.Drawing.Point(522, 45)
        Me.txtPeso_salida.Name = "txtPeso_salida"
        Me.txtPeso_salida.Size = New System.Drawing.Size(92, 20)
        Me.txtPeso_salida.TabIndex = 1
        Me.txtPeso_salida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(9, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(611, 23)
        Me.Label5.TabIndex = 10247
        Me.Label5.Text = "Datos de salida de báscula"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Navy
        Me.Label29.Location = New System.Drawing.Point(11, 144)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(32, 13)
        Me.Label29.TabIndex = 10246
        Me.Label29.Text = "TIPO"
        '
        'txtTipo_precio_materia_prima
        '
        Me.txtTipo_precio_materia_prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_precio_materia_prima.FormattingEnabled = True
        Me.txtTipo_precio_materia_prima.Location = New System.Drawing.Point(153, 138)
        Me.txtTipo_precio_materia_prima.Name = "txtTipo_precio_materia_prima"
        Me.txtTipo_precio_materia_prima.Size = New System.Drawing.Size(465, 21)
        Me.txtTipo_precio_materia_prima.TabIndex = 4
        '
        'txtNombre_cuadrillero
        '
        Me.txtNombre_cuadrillero.BackColor = System.Drawing.Color.White
        Me.txtNombre_cuadrillero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_cuadrillero.Location = New System.Drawing.Point(267, 325)
        Me.txtNombre_cuadrillero.Name = "txtNombre_cuadrillero"
        Me.txtNombre_cuadrillero.Size = New System.Drawing.Size(357, 20)
        Me.txtNombre_cuadrillero.TabIndex = 10242
        Me.txtNombre_cuadrillero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtImporte_total
        '
        Me.txtImporte_total.BackColor = System.Drawing.SystemColors.Control
        Me.txtImporte_total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtImporte_total.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtImporte_total.Location = New System.Drawing.Point(154, 230)
        Me.txtImporte_total.Name = "txtImporte_total"
        Me.txtImporte_total.Size = New System.Drawing.Size(112, 20)
        Me.txtImporte_total.TabIndex = 10238
        Me.txtImporte_total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.txtFecha_vence_costo_cuadrillero)
        Me.TabPage4.Controls.Add(Me.Label30)
        Me.TabPage4.Controls.Add(Me.txtTipo_costo_cuadrillero)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.txtImporte_total_cuadrillero)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.txtFecha_costo_cuadrillero)
        Me.TabPage4.Controls.Add(Me.txtImporte_pagado_cuadrillero)
        Me.TabPage4.Controls.Add(Me.Label42)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.txtCosto_cuadrillero)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(635, 435)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Cuenta corriente cuadrilleros"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.ForeColor = System.Drawing.Color.Navy
        Me.Label31.Location = New System.Drawing.Point(9, 139)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(81, 13)
        Me.Label31.TabIndex = 10250
        Me.Label31.Text = "FECHA VENCE"
        '
        'txtFecha_vence_costo_cuadrillero
        '
        Me.txtFecha_vence_costo_cuadrillero.Location = New System.Drawing.Point(211, 135)
        Me.txtFecha_vence_costo_cuadrillero.Mask = "00/00/0000"
        Me.txtFecha_vence_costo_cuadrillero.Name = "txtFecha_vence_costo_cuadrillero"
        Me.txtFecha_vence_costo_cuadrillero.Size = New System.Drawing.Size(112, 20)
        Me.txtFecha_vence_costo_cuadrillero.TabIndex = 3
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Navy
        Me.Label30.Location = New System.Drawing.Point(9, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(102, 13)
        Me.Label30.TabIndex = 10248
        Me.Label30.Text = "TIPO DE CALCULO"
        '
        'txtTipo_costo_cuadrillero
        '
        Me.txtTipo_costo_cuadrillero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_costo_cuadrillero.FormattingEnabled = True
        Me.txtTipo_costo_cuadrillero.Location = New System.Drawing.Point(211, 53)
        Me.txtTipo_costo_cuadrillero.Name = "txtTipo_costo_cuadrillero"
        Me.txtTipo_costo_cuadrillero.Size = New System.Drawing.Size(407, 21)
        Me.txtTipo_costo_cuadrillero.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Location = New System.Drawing.Point(10, 243)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(611, 23)
        Me.Label28.TabIndex = 10242
        Me.Label28.Text = "Observacion para el operador"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 275)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(608, 56)
        Me.Label27.TabIndex = 10241
        Me.Label27.Text = resources.GetString("Label27.Text")
        '
        'txtImporte_total_cuadrillero
        '
        Me.txtImporte_total_cuadrillero.BackColor = System.Drawing.SystemColors.Control
        Me.txtImporte_total_cuadrillero.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtImporte_total_cuadrillero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtImporte_total_cuadrillero.Location = New System.Drawing.Point(211, 168)
        Me.txtImporte_total_cuadrillero.Name = "txtImporte_total_cuadrillero"
        Me.txtImporte_total_cuadrillero.Size = New System.Drawing.Size(112, 20)
        Me.txtImporte_total_cuadrillero.TabIndex = 10240
        Me.txtImporte_total_cuadrillero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Navy
        Me.Label25.Location = New System.Drawing.Point(9, 172)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(121, 13)
        Me.Label25.TabIndex = 10239
        Me.Label25.Text = "TOTAL CUADRILLERO"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(9, 113)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 10231
        Me.Label21.Text = "FECHA COSTO"
        '
        'txtFecha_costo_cuadrillero
        '
        Me.txtFecha_costo_cuadrillero.Location = New System.Drawing.Point(211, 109)
        Me.txtFecha_costo_cuadrillero.Mask = "00/00/0000"
        Me.txtFecha_costo_cuadrillero.Name = "txtFecha_costo_cuadrillero"
        Me.txtFecha_costo_cuadrillero.Size = New System.Drawing.Size(112, 20)
        Me.txtFecha_costo_cuadrillero.TabIndex = 2
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Navy
        Me.Label42.Location = New System.Drawing.Point(9, 202)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(104, 13)
        Me.Label42.TabIndex = 10236
        Me.Label42.Text = "IMPORTE PAGADO"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(9, 86)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(178, 13)
        Me.Label19.TabIndex = 10229
        Me.Label19.Text = "COSTO UNITARIO POR SERVICIO"
        '
        'txtCosto_cuadrillero
        '
        Me.txtCosto_cuadrillero.Location = New System.Drawing.Point(211, 83)
        Me.txtCosto_cuadrillero.Name = "txtCosto_cuadrillero"
        Me.txtCosto_cuadrillero.Size = New System.Drawing.Size(112, 20)
        Me.txtCosto_cuadrillero.TabIndex = 1
        Me.txtCosto_cuadrillero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCosto_cuadrillero, "Indicar el precio completo sin deducir costo de csecha.")
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Location = New System.Drawing.Point(7, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(611, 23)
        Me.Label14.TabIndex = 10227
        Me.Label14.Text = "Costo de servicios de cuadrillero"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.txtNumero_liquidacion_compra)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(635, 435)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Liquidación de compra"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Location = New System.Drawing.Point(8, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(612, 23)
        Me.Label13.TabIndex = 10247
        Me.Label13.Text = "Incluído en la liquidación de compra numero:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumero_liquidacion_compra
        '
        Me.txtNumero_liquidacion_compra.BackColor = System.Drawing.Color.White
        Me.txtNumero_liquidacion_compra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNumero_liquidacion_compra.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNumero_liquidacion_compra.Location = New System.Drawing.Point(11, 44)
        Me.txtNumero_liquidacion_compra.Name = "txtNumero_liquidacion_compra"
        Me.txtNumero_liquidacion_compra.Size = New System.Drawing.Size(607, 20)
        Me.txtNumero_liquidacion_compra.TabIndex = 10246
        Me.txtNumero_liquidacion_compra.Text = "No liquidado"
        Me.txtNumero_liquidacion_compra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.Controls.Add(Me.txtObservaciones)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(635, 435)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Observaciones"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Location = New System.Drawing.Point(9, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(613, 23)
        Me.Label24.TabIndex = 10184
        Me.Label24.Text = "Observaciones"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(7, 43)
        Me.txtObservaciones.MaxLength = 128
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(615, 20)
        Me.txtObservaciones.TabIndex = 6
        '
        'txtRegistro_tique_bruto
        '
        Me.txtRegistro_tique_bruto.AutoSize = True
        Me.txtRegistro_tique_bruto.Location = New System.Drawing.Point(492, 13)
        Me.txtRegistro_tique_bruto.Name = "txtRegistro_tique_bruto"
        Me.txtRegistro_tique_bruto.Size = New System.Drawing.Size(45, 13)
        Me.txtRegistro_tique_bruto.TabIndex = 10219
        Me.txtRegistro_tique_bruto.Text = "Label30"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.ForeColor = System.Drawing.Color.Black
        Me.txtDescripcion.Location = New System.Drawing.Point(231, 81)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(417, 20)
        Me.txtDescripcion.TabIndex = 10235
        Me.txtDescripcion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBusacarItem
        '
        Me.cmdBusacarItem.BackColor = System.Drawing.Color.Transparent
        Me.cmdBusacarItem.BackgroundImage = My.Resources.Resources.CP_09
        Me.cmdBusacarItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBusacarItem.FlatAppearance.BorderSize = 0
        Me.cmdBusacarItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBusacarItem.ImageKey = "CP 09.ico"
        Me.cmdBusacarItem.Location = New System.Drawing.Point(205, 82)
        Me.cmdBusacarItem.Name = "cmdBusacarItem"
        Me.cmdBusacarItem.Size = New System.Drawing.Size(20, 18)
        Me.cmdBusacarItem.TabIndex = 10234
        Me.cmdBusacarItem.TabStop = False
        Me.cmdBusacarItem.UseVisualStyleBackColor = False
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(90, 82)
        Me.txtCodigo.MaxLength = 12
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(108, 20)
        Me.txtCodigo.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(11, 86)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 10233
        Me.Label18.Text = "CODIGO"
        '
        'txtNumero_lote
        '
        Me.txtNumero_lote.Location = New System.Drawing.Point(153, 390)
        Me.txtNumero_lote.MaxLength = 12
        Me.txtNumero_lote.Name = "txtNumero_lote"
        Me.txtNumero_lote.Size = New System.Drawing.Size(133, 20)
        Me.txtNumero_lote.TabIndex = 10258
        '
        'frmMovimientos_tiques_bascula_grabar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(663, 654)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.cmdBusacarItem)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.PanelCargaManual)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.dtpFecha)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtNumero_tique)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.txtRegistro_tique_bruto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMovimientos_tiques_bascula_grabar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tique báscula"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelCargaManual.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumero_proveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtTitulo As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdBuscarProveedor As System.Windows.Forms.Button
    Friend WithEvents txtFecha As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_tique As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtPeso_entrada As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_entrada As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDominio As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDominio_acoplado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_remito As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarCuadrillero As System.Windows.Forms.Button
    Friend WithEvents txtNumero_cuadrillero As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtConductor As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents PanelCargaManual As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio_materia_prima As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_cosechador As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.TextBox
    Friend WithEvents txtFecha_precio_materia_prima As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtImporte_pagado_cuadrillero As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtImporte_total As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre_cuadrillero As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtCosto_cuadrillero As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_costo_cuadrillero As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtImporte_total_cuadrillero As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_productor As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_precio_materia_prima As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtRegistro_tique_bruto As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_costo_cuadrillero As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_vence_costo_cuadrillero As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_liquidacion_compra As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_neto2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_salida As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_salida As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtPorcentaje_desperdicio As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_operador As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_operador As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.Label
    Friend WithEvents cmdBusacarItem As System.Windows.Forms.Button
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_lote As System.Windows.Forms.TextBox
End Class
