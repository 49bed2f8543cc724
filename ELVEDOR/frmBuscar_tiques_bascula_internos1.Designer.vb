<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscar_tiques_bascula_internos1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscar_tiques_bascula_internos1))
        Me.txtNumero_bascula = New System.Windows.Forms.TextBox()
        Me.txtNumero_tique = New System.Windows.Forms.TextBox()
        Me.txtNumero_procedencia = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.txtNombre_procedencia = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFecha_hasta = New System.Windows.Forms.MaskedTextBox()
        Me.txtFecha_desde = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdBuscarProcedencia = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtConductor = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDominio_acoplado = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDominio = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCodigo_materia_prima = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTipo_procedencia = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumero_bascula
        '
        Me.txtNumero_bascula.Location = New System.Drawing.Point(152, 185)
        Me.txtNumero_bascula.Name = "txtNumero_bascula"
        Me.txtNumero_bascula.Size = New System.Drawing.Size(45, 20)
        Me.txtNumero_bascula.TabIndex = 7
        '
        'txtNumero_tique
        '
        Me.txtNumero_tique.Location = New System.Drawing.Point(204, 185)
        Me.txtNumero_tique.Name = "txtNumero_tique"
        Me.txtNumero_tique.Size = New System.Drawing.Size(94, 20)
        Me.txtNumero_tique.TabIndex = 8
        '
        'txtNumero_procedencia
        '
        Me.txtNumero_procedencia.Location = New System.Drawing.Point(152, 95)
        Me.txtNumero_procedencia.MaxLength = 10
        Me.txtNumero_procedencia.Name = "txtNumero_procedencia"
        Me.txtNumero_procedencia.Size = New System.Drawing.Size(80, 20)
        Me.txtNumero_procedencia.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(10, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 10106
        Me.Label5.Text = "Nº PROCEDENCIA"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.cmdCancelar)
        Me.Panel1.Controls.Add(Me.cmdAceptar)
        Me.Panel1.Location = New System.Drawing.Point(-2, 310)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(486, 50)
        Me.Panel1.TabIndex = 9999
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(369, 10)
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
        Me.cmdAceptar.Location = New System.Drawing.Point(252, 10)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(110, 28)
        Me.cmdAceptar.TabIndex = 0
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'txtNombre_procedencia
        '
        Me.txtNombre_procedencia.BackColor = System.Drawing.Color.Transparent
        Me.txtNombre_procedencia.Location = New System.Drawing.Point(283, 97)
        Me.txtNombre_procedencia.Name = "txtNombre_procedencia"
        Me.txtNombre_procedencia.Size = New System.Drawing.Size(193, 20)
        Me.txtNombre_procedencia.TabIndex = 10132
        Me.txtNombre_procedencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(10, 160)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 13)
        Me.Label20.TabIndex = 10140
        Me.Label20.Text = "DESDE"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(338, 163)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 10144
        Me.Label21.Text = "HASTA"
        '
        'txtFecha_hasta
        '
        Me.txtFecha_hasta.Location = New System.Drawing.Point(394, 160)
        Me.txtFecha_hasta.Mask = "00/00/0000"
        Me.txtFecha_hasta.Name = "txtFecha_hasta"
        Me.txtFecha_hasta.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_hasta.TabIndex = 5
        '
        'txtFecha_desde
        '
        Me.txtFecha_desde.Location = New System.Drawing.Point(152, 157)
        Me.txtFecha_desde.Mask = "00/00/0000"
        Me.txtFecha_desde.Name = "txtFecha_desde"
        Me.txtFecha_desde.Size = New System.Drawing.Size(78, 20)
        Me.txtFecha_desde.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(10, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 10163
        Me.Label1.Text = "Nº DE COMPROBANTE"
        '
        'cmdBuscarProcedencia
        '
        Me.cmdBuscarProcedencia.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProcedencia.BackgroundImage = CType(resources.GetObject("cmdBuscarProcedencia.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProcedencia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProcedencia.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProcedencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProcedencia.ImageKey = "(ninguno)"
        Me.cmdBuscarProcedencia.Location = New System.Drawing.Point(237, 95)
        Me.cmdBuscarProcedencia.Name = "cmdBuscarProcedencia"
        Me.cmdBuscarProcedencia.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProcedencia.TabIndex = 10104
        Me.cmdBuscarProcedencia.TabStop = False
        Me.cmdBuscarProcedencia.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 35)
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
        Me.Label19.Location = New System.Drawing.Point(6, 129)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(470, 23)
        Me.Label19.TabIndex = 10206
        Me.Label19.Text = "Datos del comprobante"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConductor
        '
        Me.txtConductor.Location = New System.Drawing.Point(134, 246)
        Me.txtConductor.MaxLength = 50
        Me.txtConductor.Name = "txtConductor"
        Me.txtConductor.Size = New System.Drawing.Size(342, 20)
        Me.txtConductor.TabIndex = 9
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(11, 246)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 10213
        Me.Label22.Text = "CONDUCTOR"
        '
        'txtDominio_acoplado
        '
        Me.txtDominio_acoplado.Location = New System.Drawing.Point(369, 275)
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
        Me.Label11.Location = New System.Drawing.Point(254, 279)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 10212
        Me.Label11.Text = "DOM ACOPLADO"
        '
        'txtDominio
        '
        Me.txtDominio.Location = New System.Drawing.Point(134, 275)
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
        Me.Label10.Location = New System.Drawing.Point(11, 279)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 10211
        Me.Label10.Text = "DOMINIO"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 214)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(467, 23)
        Me.Label9.TabIndex = 10210
        Me.Label9.Text = "Datos del transporte"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(10, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 13)
        Me.Label13.TabIndex = 10205
        Me.Label13.Text = "TIPO PROCEDENCIA"
        '
        'txtTipo_procedencia
        '
        Me.txtTipo_procedencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_procedencia.FormattingEnabled = True
        Me.txtTipo_procedencia.Location = New System.Drawing.Point(152, 66)
        Me.txtTipo_procedencia.Name = "txtTipo_procedencia"
        Me.txtTipo_procedencia.Size = New System.Drawing.Size(325, 21)
        Me.txtTipo_procedencia.TabIndex = 2
        '
        'frmBuscar_tiques_bascula_internos1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(486, 360)
        Me.Controls.Add(Me.txtCodigo_materia_prima)
        Me.Controls.Add(Me.Label18)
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
        Me.Controls.Add(Me.txtNombre_procedencia)
        Me.Controls.Add(Me.txtFecha_desde)
        Me.Controls.Add(Me.txtTipo_procedencia)
        Me.Controls.Add(Me.txtFecha_hasta)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtNumero_tique)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdBuscarProcedencia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNumero_procedencia)
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscar_tiques_bascula_internos1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Buscar Tiques neto"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_tique As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_procedencia As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarProcedencia As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents txtNombre_procedencia As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_hasta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFecha_desde As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtConductor As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDominio_acoplado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDominio As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo_materia_prima As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_procedencia As System.Windows.Forms.ComboBox
End Class
