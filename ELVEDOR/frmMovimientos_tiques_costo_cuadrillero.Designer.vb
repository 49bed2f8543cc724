<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientos_tiques_costo_cuadrillero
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
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.cmdCancelar = New System.Windows.Forms.Button()
		Me.cmdAceptar = New System.Windows.Forms.Button()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.txtCosto_cuadrillero = New System.Windows.Forms.TextBox()
		Me.Label33 = New System.Windows.Forms.Label()
		Me.txtFecha_costo_cuadrillero = New System.Windows.Forms.MaskedTextBox()
		Me.Label29 = New System.Windows.Forms.Label()
		Me.txtTipo_costo_cuadrillero = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtFecha_vence_costo_cuadrillero = New System.Windows.Forms.MaskedTextBox()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Panel1.Controls.Add(Me.cmdCancelar)
		Me.Panel1.Controls.Add(Me.cmdAceptar)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 208)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(631, 41)
		Me.Panel1.TabIndex = 21
		'
		'cmdCancelar
		'
		Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancelar.Location = New System.Drawing.Point(520, 6)
		Me.cmdCancelar.Name = "cmdCancelar"
		Me.cmdCancelar.Size = New System.Drawing.Size(105, 28)
		Me.cmdCancelar.TabIndex = 11
		Me.cmdCancelar.Text = "&Cancelar"
		Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCancelar.UseVisualStyleBackColor = True
		'
		'cmdAceptar
		'
		Me.cmdAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdAceptar.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAceptar.Location = New System.Drawing.Point(409, 6)
		Me.cmdAceptar.Name = "cmdAceptar"
		Me.cmdAceptar.Size = New System.Drawing.Size(105, 28)
		Me.cmdAceptar.TabIndex = 10
		Me.cmdAceptar.Text = "&Aceptar"
		Me.cmdAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdAceptar.UseVisualStyleBackColor = True
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.ForeColor = System.Drawing.Color.Navy
		Me.Label8.Location = New System.Drawing.Point(12, 79)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(141, 13)
		Me.Label8.TabIndex = 10228
		Me.Label8.Text = "COSTO DE CUADRILLERO"
		'
		'txtCosto_cuadrillero
		'
		Me.txtCosto_cuadrillero.Location = New System.Drawing.Point(167, 76)
		Me.txtCosto_cuadrillero.Name = "txtCosto_cuadrillero"
		Me.txtCosto_cuadrillero.Size = New System.Drawing.Size(108, 20)
		Me.txtCosto_cuadrillero.TabIndex = 1
		Me.txtCosto_cuadrillero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label33
		'
		Me.Label33.AutoSize = True
		Me.Label33.BackColor = System.Drawing.Color.Transparent
		Me.Label33.ForeColor = System.Drawing.Color.Navy
		Me.Label33.Location = New System.Drawing.Point(12, 116)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(85, 13)
		Me.Label33.TabIndex = 10229
		Me.Label33.Text = "FECHA PRECIO"
		'
		'txtFecha_costo_cuadrillero
		'
		Me.txtFecha_costo_cuadrillero.Location = New System.Drawing.Point(167, 112)
		Me.txtFecha_costo_cuadrillero.Mask = "00/00/0000"
		Me.txtFecha_costo_cuadrillero.Name = "txtFecha_costo_cuadrillero"
		Me.txtFecha_costo_cuadrillero.Size = New System.Drawing.Size(76, 20)
		Me.txtFecha_costo_cuadrillero.TabIndex = 2
		'
		'Label29
		'
		Me.Label29.AutoSize = True
		Me.Label29.ForeColor = System.Drawing.Color.Navy
		Me.Label29.Location = New System.Drawing.Point(12, 48)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(102, 13)
		Me.Label29.TabIndex = 10250
		Me.Label29.Text = "TIPO DE CALCULO"
		'
		'txtTipo_costo_cuadrillero
		'
		Me.txtTipo_costo_cuadrillero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.txtTipo_costo_cuadrillero.FormattingEnabled = True
		Me.txtTipo_costo_cuadrillero.Location = New System.Drawing.Point(167, 45)
		Me.txtTipo_costo_cuadrillero.Name = "txtTipo_costo_cuadrillero"
		Me.txtTipo_costo_cuadrillero.Size = New System.Drawing.Size(417, 21)
		Me.txtTipo_costo_cuadrillero.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(12, 9)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(508, 13)
		Me.Label2.TabIndex = 10251
		Me.Label2.Text = "Esta acción actua sobre cada uno de los registros en pantalla que están selecciona" & _
    "dos."
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.Color.Navy
		Me.Label1.Location = New System.Drawing.Point(12, 142)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(119, 13)
		Me.Label1.TabIndex = 10253
		Me.Label1.Text = "FECHA VENCIMIENTO"
		'
		'txtFecha_vence_costo_cuadrillero
		'
		Me.txtFecha_vence_costo_cuadrillero.Location = New System.Drawing.Point(167, 138)
		Me.txtFecha_vence_costo_cuadrillero.Mask = "00/00/0000"
		Me.txtFecha_vence_costo_cuadrillero.Name = "txtFecha_vence_costo_cuadrillero"
		Me.txtFecha_vence_costo_cuadrillero.Size = New System.Drawing.Size(76, 20)
		Me.txtFecha_vence_costo_cuadrillero.TabIndex = 3
		'
		'frmMovimientos_tiques_costo_cuadrillero
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdCancelar
		Me.ClientSize = New System.Drawing.Size(631, 249)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtFecha_vence_costo_cuadrillero)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label29)
		Me.Controls.Add(Me.txtTipo_costo_cuadrillero)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.txtCosto_cuadrillero)
		Me.Controls.Add(Me.Label33)
		Me.Controls.Add(Me.txtFecha_costo_cuadrillero)
		Me.Controls.Add(Me.Panel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMovimientos_tiques_costo_cuadrillero"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Modificar costo de cuadrillero"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents cmdCancelar As System.Windows.Forms.Button
	Friend WithEvents cmdAceptar As System.Windows.Forms.Button
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents txtCosto_cuadrillero As System.Windows.Forms.TextBox
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents txtFecha_costo_cuadrillero As System.Windows.Forms.MaskedTextBox
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents txtTipo_costo_cuadrillero As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtFecha_vence_costo_cuadrillero As System.Windows.Forms.MaskedTextBox
End Class
