<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientos_tiques_internos_manual_grabar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMovimientos_tiques_internos_manual_grabar))
        Me.txtTitulo = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtFecha = New System.Windows.Forms.MaskedTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtNumero_tique = New System.Windows.Forms.TextBox()
        Me.txtPeso_inicial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFecha_incial = New System.Windows.Forms.MaskedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDominio = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDominio_acoplado = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtConductor = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PanelCargaManual = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtNumero_bascula = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtDescripcion_materia_prima_destino = New System.Windows.Forms.Label()
        Me.cmdBuscarCodigoDestino = New System.Windows.Forms.Button()
        Me.txtCodigo_materia_prima_destino = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtNombre_proveedor_stock = New System.Windows.Forms.Label()
        Me.cmdBuscarProveedorStock = New System.Windows.Forms.Button()
        Me.txtNumero_proveedor_stock = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtTipo_destino = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtTipo_procedencia = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtNumero_remito = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNombre_destino = New System.Windows.Forms.Label()
        Me.cmdBuscarDestino = New System.Windows.Forms.Button()
        Me.txtNumero_destino = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNombre_procedencia = New System.Windows.Forms.Label()
        Me.cmdBuscarProcedencia = New System.Windows.Forms.Button()
        Me.txtNumero_procedencia = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNumero_lote = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtPorcentaje_desperdicio = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPeso_neto = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFecha_final = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPeso_final = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDescripcion = New System.Windows.Forms.Label()
        Me.cmdBusacarItem = New System.Windows.Forms.Button()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelCargaManual.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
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
        Me.txtTitulo.Text = "TIQUE BASCULA INTERNO"
        Me.txtTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 653)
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
        Me.txtFecha.Size = New System.Drawing.Size(87, 20)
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
        Me.dtpFecha.Location = New System.Drawing.Point(158, 45)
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
        'txtPeso_inicial
        '
        Me.txtPeso_inicial.Location = New System.Drawing.Point(139, 156)
        Me.txtPeso_inicial.Name = "txtPeso_inicial"
        Me.txtPeso_inicial.Size = New System.Drawing.Size(116, 20)
        Me.txtPeso_inicial.TabIndex = 7
        Me.txtPeso_inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(6, 159)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 10153
        Me.Label2.Text = "PESO INICIAL"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(6, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(607, 23)
        Me.Label4.TabIndex = 10158
        Me.Label4.Text = "Datos de entrada a báscula"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFecha_incial
        '
        Me.txtFecha_incial.Location = New System.Drawing.Point(505, 156)
        Me.txtFecha_incial.Mask = "00/00/0000 00:00"
        Me.txtFecha_incial.Name = "txtFecha_incial"
        Me.txtFecha_incial.Size = New System.Drawing.Size(108, 20)
        Me.txtFecha_incial.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(450, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 10161
        Me.Label6.Text = "FECHA"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(6, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(609, 23)
        Me.Label9.TabIndex = 10165
        Me.Label9.Text = "Datos del transporte"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDominio
        '
        Me.txtDominio.Location = New System.Drawing.Point(140, 87)
        Me.txtDominio.MaxLength = 10
        Me.txtDominio.Name = "txtDominio"
        Me.txtDominio.Size = New System.Drawing.Size(115, 20)
        Me.txtDominio.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(6, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 10167
        Me.Label10.Text = "DOMINIO"
        '
        'txtDominio_acoplado
        '
        Me.txtDominio_acoplado.Location = New System.Drawing.Point(505, 87)
        Me.txtDominio_acoplado.MaxLength = 10
        Me.txtDominio_acoplado.Name = "txtDominio_acoplado"
        Me.txtDominio_acoplado.Size = New System.Drawing.Size(108, 20)
        Me.txtDominio_acoplado.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(400, 91)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 10169
        Me.Label11.Text = "DOM ACOPLADO"
        '
        'txtConductor
        '
        Me.txtConductor.Location = New System.Drawing.Point(140, 58)
        Me.txtConductor.MaxLength = 50
        Me.txtConductor.Name = "txtConductor"
        Me.txtConductor.Size = New System.Drawing.Size(473, 20)
        Me.txtConductor.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(6, 60)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 10181
        Me.Label22.Text = "CONDUCTOR"
        '
        'PanelCargaManual
        '
        Me.PanelCargaManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCargaManual.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCargaManual.Controls.Add(Me.cmdCancelar)
        Me.PanelCargaManual.Controls.Add(Me.cmdGrabar)
        Me.PanelCargaManual.Location = New System.Drawing.Point(0, 614)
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
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 120)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(643, 484)
        Me.TabControl1.TabIndex = 4
        Me.TabControl1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtPeso_inicial)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.txtFecha_incial)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.txtDominio)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.txtDominio_acoplado)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.txtConductor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(635, 458)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Pesaje inicial"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtDescripcion_materia_prima_destino)
        Me.TabPage1.Controls.Add(Me.cmdBuscarCodigoDestino)
        Me.TabPage1.Controls.Add(Me.txtCodigo_materia_prima_destino)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.txtNombre_proveedor_stock)
        Me.TabPage1.Controls.Add(Me.cmdBuscarProveedorStock)
        Me.TabPage1.Controls.Add(Me.txtNumero_proveedor_stock)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.txtTipo_destino)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.txtTipo_procedencia)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.txtNumero_remito)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txtNombre_destino)
        Me.TabPage1.Controls.Add(Me.cmdBuscarDestino)
        Me.TabPage1.Controls.Add(Me.txtNumero_destino)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.txtNombre_procedencia)
        Me.TabPage1.Controls.Add(Me.cmdBuscarProcedencia)
        Me.TabPage1.Controls.Add(Me.txtNumero_procedencia)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtNumero_lote)
        Me.TabPage1.Controls.Add(Me.Label41)
        Me.TabPage1.Controls.Add(Me.Label39)
        Me.TabPage1.Controls.Add(Me.txtPorcentaje_desperdicio)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtPeso_neto)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtFecha_final)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtPeso_final)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(635, 458)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Pesaje final"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtDescripcion_materia_prima_destino
        '
        Me.txtDescripcion_materia_prima_destino.BackColor = System.Drawing.Color.White
        Me.txtDescripcion_materia_prima_destino.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDescripcion_materia_prima_destino.Location = New System.Drawing.Point(254, 281)
        Me.txtDescripcion_materia_prima_destino.Name = "txtDescripcion_materia_prima_destino"
        Me.txtDescripcion_materia_prima_destino.Size = New System.Drawing.Size(316, 20)
        Me.txtDescripcion_materia_prima_destino.TabIndex = 10302
        Me.txtDescripcion_materia_prima_destino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarCodigoDestino
        '
        Me.cmdBuscarCodigoDestino.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCodigoDestino.BackgroundImage = CType(resources.GetObject("cmdBuscarCodigoDestino.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarCodigoDestino.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarCodigoDestino.FlatAppearance.BorderSize = 0
        Me.cmdBuscarCodigoDestino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarCodigoDestino.ImageKey = "(ninguno)"
        Me.cmdBuscarCodigoDestino.Location = New System.Drawing.Point(228, 281)
        Me.cmdBuscarCodigoDestino.Name = "cmdBuscarCodigoDestino"
        Me.cmdBuscarCodigoDestino.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarCodigoDestino.TabIndex = 10301
        Me.cmdBuscarCodigoDestino.TabStop = False
        Me.cmdBuscarCodigoDestino.UseVisualStyleBackColor = False
        '
        'txtCodigo_materia_prima_destino
        '
        Me.txtCodigo_materia_prima_destino.Location = New System.Drawing.Point(140, 278)
        Me.txtCodigo_materia_prima_destino.Name = "txtCodigo_materia_prima_destino"
        Me.txtCodigo_materia_prima_destino.Size = New System.Drawing.Size(79, 20)
        Me.txtCodigo_materia_prima_destino.TabIndex = 90
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.Color.Navy
        Me.Label25.Location = New System.Drawing.Point(11, 281)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(49, 13)
        Me.Label25.TabIndex = 10300
        Me.Label25.Text = "CODIGO"
        '
        'txtNombre_proveedor_stock
        '
        Me.txtNombre_proveedor_stock.BackColor = System.Drawing.Color.White
        Me.txtNombre_proveedor_stock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_proveedor_stock.Location = New System.Drawing.Point(269, 427)
        Me.txtNombre_proveedor_stock.Name = "txtNombre_proveedor_stock"
        Me.txtNombre_proveedor_stock.Size = New System.Drawing.Size(345, 20)
        Me.txtNombre_proveedor_stock.TabIndex = 10290
        Me.txtNombre_proveedor_stock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarProveedorStock
        '
        Me.cmdBuscarProveedorStock.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProveedorStock.BackgroundImage = CType(resources.GetObject("cmdBuscarProveedorStock.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProveedorStock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProveedorStock.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProveedorStock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProveedorStock.ImageKey = "(ninguno)"
        Me.cmdBuscarProveedorStock.Location = New System.Drawing.Point(228, 429)
        Me.cmdBuscarProveedorStock.Name = "cmdBuscarProveedorStock"
        Me.cmdBuscarProveedorStock.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProveedorStock.TabIndex = 10289
        Me.cmdBuscarProveedorStock.TabStop = False
        Me.cmdBuscarProveedorStock.UseVisualStyleBackColor = False
        '
        'txtNumero_proveedor_stock
        '
        Me.txtNumero_proveedor_stock.Location = New System.Drawing.Point(140, 429)
        Me.txtNumero_proveedor_stock.Name = "txtNumero_proveedor_stock"
        Me.txtNumero_proveedor_stock.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_proveedor_stock.TabIndex = 120
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(11, 432)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 13)
        Me.Label23.TabIndex = 10287
        Me.Label23.Text = "Nº DE PROVEEDOR"
        '
        'txtTipo_destino
        '
        Me.txtTipo_destino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_destino.FormattingEnabled = True
        Me.txtTipo_destino.Location = New System.Drawing.Point(140, 225)
        Me.txtTipo_destino.Name = "txtTipo_destino"
        Me.txtTipo_destino.Size = New System.Drawing.Size(474, 21)
        Me.txtTipo_destino.TabIndex = 70
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(11, 229)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 13)
        Me.Label21.TabIndex = 10286
        Me.Label21.Text = "TIPO"
        '
        'txtTipo_procedencia
        '
        Me.txtTipo_procedencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_procedencia.FormattingEnabled = True
        Me.txtTipo_procedencia.Location = New System.Drawing.Point(140, 136)
        Me.txtTipo_procedencia.Name = "txtTipo_procedencia"
        Me.txtTipo_procedencia.Size = New System.Drawing.Size(474, 21)
        Me.txtTipo_procedencia.TabIndex = 50
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(11, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 13)
        Me.Label13.TabIndex = 10284
        Me.Label13.Text = "PROCEDENCIA"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Location = New System.Drawing.Point(11, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(609, 23)
        Me.Label19.TabIndex = 10282
        Me.Label19.Text = "Procedencia"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumero_remito
        '
        Me.txtNumero_remito.Location = New System.Drawing.Point(140, 339)
        Me.txtNumero_remito.MaxLength = 15
        Me.txtNumero_remito.Name = "txtNumero_remito"
        Me.txtNumero_remito.Size = New System.Drawing.Size(473, 20)
        Me.txtNumero_remito.TabIndex = 100
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(6, 342)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 10280
        Me.Label12.Text = "Nº DE REMITO"
        '
        'txtNombre_destino
        '
        Me.txtNombre_destino.BackColor = System.Drawing.Color.White
        Me.txtNombre_destino.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_destino.Location = New System.Drawing.Point(254, 254)
        Me.txtNombre_destino.Name = "txtNombre_destino"
        Me.txtNombre_destino.Size = New System.Drawing.Size(346, 20)
        Me.txtNombre_destino.TabIndex = 10278
        Me.txtNombre_destino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarDestino
        '
        Me.cmdBuscarDestino.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarDestino.BackgroundImage = CType(resources.GetObject("cmdBuscarDestino.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarDestino.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarDestino.FlatAppearance.BorderSize = 0
        Me.cmdBuscarDestino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarDestino.ImageKey = "(ninguno)"
        Me.cmdBuscarDestino.Location = New System.Drawing.Point(228, 253)
        Me.cmdBuscarDestino.Name = "cmdBuscarDestino"
        Me.cmdBuscarDestino.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarDestino.TabIndex = 10277
        Me.cmdBuscarDestino.TabStop = False
        Me.cmdBuscarDestino.UseVisualStyleBackColor = False
        '
        'txtNumero_destino
        '
        Me.txtNumero_destino.Location = New System.Drawing.Point(140, 252)
        Me.txtNumero_destino.Name = "txtNumero_destino"
        Me.txtNumero_destino.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_destino.TabIndex = 80
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(11, 255)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 13)
        Me.Label8.TabIndex = 10276
        Me.Label8.Text = "Nº ALMACEN/CTE"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Location = New System.Drawing.Point(12, 194)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(608, 23)
        Me.Label14.TabIndex = 10274
        Me.Label14.Text = "Destino de la materia prima"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNombre_procedencia
        '
        Me.txtNombre_procedencia.BackColor = System.Drawing.Color.White
        Me.txtNombre_procedencia.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_procedencia.Location = New System.Drawing.Point(254, 169)
        Me.txtNombre_procedencia.Name = "txtNombre_procedencia"
        Me.txtNombre_procedencia.Size = New System.Drawing.Size(345, 20)
        Me.txtNombre_procedencia.TabIndex = 10273
        Me.txtNombre_procedencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarProcedencia
        '
        Me.cmdBuscarProcedencia.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProcedencia.BackgroundImage = CType(resources.GetObject("cmdBuscarProcedencia.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProcedencia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProcedencia.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProcedencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProcedencia.ImageKey = "(ninguno)"
        Me.cmdBuscarProcedencia.Location = New System.Drawing.Point(228, 168)
        Me.cmdBuscarProcedencia.Name = "cmdBuscarProcedencia"
        Me.cmdBuscarProcedencia.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProcedencia.TabIndex = 10272
        Me.cmdBuscarProcedencia.TabStop = False
        Me.cmdBuscarProcedencia.UseVisualStyleBackColor = False
        '
        'txtNumero_procedencia
        '
        Me.txtNumero_procedencia.Location = New System.Drawing.Point(140, 167)
        Me.txtNumero_procedencia.Name = "txtNumero_procedencia"
        Me.txtNumero_procedencia.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_procedencia.TabIndex = 60
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(11, 170)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 13)
        Me.Label16.TabIndex = 10271
        Me.Label16.Text = "Nº PROCEDENCIA"
        '
        'txtNumero_lote
        '
        Me.txtNumero_lote.Location = New System.Drawing.Point(140, 400)
        Me.txtNumero_lote.MaxLength = 12
        Me.txtNumero_lote.Name = "txtNumero_lote"
        Me.txtNumero_lote.Size = New System.Drawing.Size(474, 20)
        Me.txtNumero_lote.TabIndex = 110
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.ForeColor = System.Drawing.Color.Navy
        Me.Label41.Location = New System.Drawing.Point(13, 405)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(68, 13)
        Me.Label41.TabIndex = 10257
        Me.Label41.Text = "Nº DE LOTE"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Location = New System.Drawing.Point(11, 366)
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
        Me.txtPorcentaje_desperdicio.TabIndex = 30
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
        'txtPeso_neto
        '
        Me.txtPeso_neto.Location = New System.Drawing.Point(522, 71)
        Me.txtPeso_neto.Name = "txtPeso_neto"
        Me.txtPeso_neto.Size = New System.Drawing.Size(92, 20)
        Me.txtPeso_neto.TabIndex = 40
        Me.txtPeso_neto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(11, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 10253
        Me.Label7.Text = "FECHA FINAL"
        '
        'txtFecha_final
        '
        Me.txtFecha_final.Location = New System.Drawing.Point(140, 45)
        Me.txtFecha_final.Mask = "00/00/0000 00:00"
        Me.txtFecha_final.Name = "txtFecha_final"
        Me.txtFecha_final.Size = New System.Drawing.Size(106, 20)
        Me.txtFecha_final.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(395, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 10249
        Me.Label1.Text = "PESO FINAL"
        '
        'txtPeso_final
        '
        Me.txtPeso_final.Location = New System.Drawing.Point(522, 45)
        Me.txtPeso_final.Name = "txtPeso_final"
        Me.txtPeso_final.Size = New System.Drawing.Size(92, 20)
        Me.txtPeso_final.TabIndex = 20
        Me.txtPeso_final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Location = New System.Drawing.Point(6, 307)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(608, 23)
        Me.Label15.TabIndex = 10281
        Me.Label15.Text = "Remito"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.Controls.Add(Me.txtObservaciones)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(635, 458)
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
        'txtDescripcion
        '
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.ForeColor = System.Drawing.Color.Black
        Me.txtDescripcion.Location = New System.Drawing.Point(231, 85)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(417, 20)
        Me.txtDescripcion.TabIndex = 10239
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
        Me.cmdBusacarItem.Location = New System.Drawing.Point(205, 86)
        Me.cmdBusacarItem.Name = "cmdBusacarItem"
        Me.cmdBusacarItem.Size = New System.Drawing.Size(20, 18)
        Me.cmdBusacarItem.TabIndex = 10238
        Me.cmdBusacarItem.TabStop = False
        Me.cmdBusacarItem.UseVisualStyleBackColor = False
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(90, 86)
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
        Me.Label18.Location = New System.Drawing.Point(11, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 10237
        Me.Label18.Text = "CODIGO"
        '
        'frmMovimientos_tiques_internos_manual_grabar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(663, 677)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.cmdBusacarItem)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.PanelCargaManual)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.dtpFecha)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtNumero_tique)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.txtFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMovimientos_tiques_internos_manual_grabar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tique báscula internos"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelCargaManual.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTitulo As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtFecha As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_tique As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtPeso_inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_incial As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDominio As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDominio_acoplado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtConductor As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PanelCargaManual As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_neto As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_final As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_final As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtPorcentaje_desperdicio As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_lote As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre_destino As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarDestino As System.Windows.Forms.Button
    Friend WithEvents txtNumero_destino As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_procedencia As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarProcedencia As System.Windows.Forms.Button
    Friend WithEvents txtNumero_procedencia As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_remito As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_procedencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_destino As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.Label
    Friend WithEvents cmdBusacarItem As System.Windows.Forms.Button
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarProveedorStock As System.Windows.Forms.Button
    Friend WithEvents txtNumero_proveedor_stock As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_proveedor_stock As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion_materia_prima_destino As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarCodigoDestino As System.Windows.Forms.Button
    Friend WithEvents txtCodigo_materia_prima_destino As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
End Class
