<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProduccionManual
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dgvManual = New System.Windows.Forms.DataGridView
        Me.btnConfirmar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.btnCancelarIngreso = New System.Windows.Forms.Button
        Me.dgvManualIngreso = New System.Windows.Forms.DataGridView
        Me.txtCooperado = New System.Windows.Forms.TextBox
        Me.txtPlanta = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Planta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Coperado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Lts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Neto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IVA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Anticipo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.APagar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManPlanta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManCoperado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManRut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManLts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManNeto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManIVA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManTotal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ManID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        CType(Me.dgvManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvManualIngreso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.dgvManual)
        Me.Panel1.Controls.Add(Me.btnConfirmar)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1018, 436)
        Me.Panel1.TabIndex = 25
        '
        'dgvManual
        '
        Me.dgvManual.AllowUserToAddRows = False
        Me.dgvManual.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManual.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvManual.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvManual.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ManPlanta, Me.ManCoperado, Me.ManNombre, Me.ManRut, Me.ManPrecio, Me.ManLts, Me.ManNeto, Me.ManIVA, Me.ManTotal, Me.ManAnticipo, Me.ManAPagar, Me.ManID})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvManual.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvManual.Location = New System.Drawing.Point(6, 230)
        Me.dgvManual.Name = "dgvManual"
        Me.dgvManual.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManual.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvManual.RowHeadersVisible = False
        Me.dgvManual.Size = New System.Drawing.Size(1002, 170)
        Me.dgvManual.TabIndex = 7
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Location = New System.Drawing.Point(854, 406)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(75, 23)
        Me.btnConfirmar.TabIndex = 6
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(935, 406)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnAgregar)
        Me.GroupBox1.Controls.Add(Me.btnCancelarIngreso)
        Me.GroupBox1.Controls.Add(Me.dgvManualIngreso)
        Me.GroupBox1.Controls.Add(Me.txtCooperado)
        Me.GroupBox1.Controls.Add(Me.txtPlanta)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 221)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(212, 16)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(52, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(841, 14)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 5
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnCancelarIngreso
        '
        Me.btnCancelarIngreso.Location = New System.Drawing.Point(922, 14)
        Me.btnCancelarIngreso.Name = "btnCancelarIngreso"
        Me.btnCancelarIngreso.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelarIngreso.TabIndex = 4
        Me.btnCancelarIngreso.Text = "Cancelar"
        Me.btnCancelarIngreso.UseVisualStyleBackColor = True
        '
        'dgvManualIngreso
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManualIngreso.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvManualIngreso.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvManualIngreso.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Planta, Me.Coperado, Me.Nombre, Me.Rut, Me.Precio, Me.Lts, Me.Neto, Me.IVA, Me.Total, Me.Anticipo, Me.APagar, Me.ID})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvManualIngreso.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvManualIngreso.Location = New System.Drawing.Point(3, 43)
        Me.dgvManualIngreso.Name = "dgvManualIngreso"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManualIngreso.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvManualIngreso.RowHeadersVisible = False
        Me.dgvManualIngreso.Size = New System.Drawing.Size(994, 169)
        Me.dgvManualIngreso.TabIndex = 3
        '
        'txtCooperado
        '
        Me.txtCooperado.Location = New System.Drawing.Point(152, 17)
        Me.txtCooperado.MaxLength = 7
        Me.txtCooperado.Name = "txtCooperado"
        Me.txtCooperado.Size = New System.Drawing.Size(54, 20)
        Me.txtCooperado.TabIndex = 2
        Me.txtCooperado.Text = "0000000"
        '
        'txtPlanta
        '
        Me.txtPlanta.Location = New System.Drawing.Point(56, 17)
        Me.txtPlanta.MaxLength = 4
        Me.txtPlanta.Name = "txtPlanta"
        Me.txtPlanta.Size = New System.Drawing.Size(31, 20)
        Me.txtPlanta.TabIndex = 1
        Me.txtPlanta.Text = "0000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(93, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Cooperado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Planta"
        '
        'Planta
        '
        Me.Planta.DataPropertyName = "Planta"
        Me.Planta.HeaderText = "Planta"
        Me.Planta.Name = "Planta"
        Me.Planta.ReadOnly = True
        '
        'Coperado
        '
        Me.Coperado.DataPropertyName = "Coperado"
        Me.Coperado.HeaderText = "Cooperado"
        Me.Coperado.Name = "Coperado"
        Me.Coperado.ReadOnly = True
        '
        'Nombre
        '
        Me.Nombre.DataPropertyName = "Nombre"
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        '
        'Rut
        '
        Me.Rut.DataPropertyName = "Rut"
        Me.Rut.HeaderText = "R.U.T"
        Me.Rut.Name = "Rut"
        '
        'Precio
        '
        Me.Precio.DataPropertyName = "Precio"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.Precio.DefaultCellStyle = DataGridViewCellStyle2
        Me.Precio.HeaderText = "Precio"
        Me.Precio.Name = "Precio"
        '
        'Lts
        '
        Me.Lts.DataPropertyName = "Lts"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.Lts.DefaultCellStyle = DataGridViewCellStyle3
        Me.Lts.HeaderText = "Litros"
        Me.Lts.Name = "Lts"
        '
        'Neto
        '
        Me.Neto.DataPropertyName = "Neto"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        Me.Neto.DefaultCellStyle = DataGridViewCellStyle4
        Me.Neto.HeaderText = "Neto"
        Me.Neto.Name = "Neto"
        '
        'IVA
        '
        Me.IVA.DataPropertyName = "IVA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.IVA.DefaultCellStyle = DataGridViewCellStyle10
        Me.IVA.HeaderText = "IVA"
        Me.IVA.Name = "IVA"
        '
        'Total
        '
        Me.Total.DataPropertyName = "Total"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle11
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        '
        'Anticipo
        '
        Me.Anticipo.DataPropertyName = "Anticipo"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.Anticipo.DefaultCellStyle = DataGridViewCellStyle12
        Me.Anticipo.HeaderText = "Anticipo"
        Me.Anticipo.Name = "Anticipo"
        '
        'APagar
        '
        Me.APagar.DataPropertyName = "APagar"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.APagar.DefaultCellStyle = DataGridViewCellStyle13
        Me.APagar.HeaderText = "A Pagar"
        Me.APagar.Name = "APagar"
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        DataGridViewCellStyle14.NullValue = "0"
        Me.ID.DefaultCellStyle = DataGridViewCellStyle14
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'ManPlanta
        '
        Me.ManPlanta.DataPropertyName = "Planta"
        Me.ManPlanta.Frozen = True
        Me.ManPlanta.HeaderText = "Planta"
        Me.ManPlanta.Name = "ManPlanta"
        Me.ManPlanta.ReadOnly = True
        '
        'ManCoperado
        '
        Me.ManCoperado.DataPropertyName = "Coperado"
        Me.ManCoperado.Frozen = True
        Me.ManCoperado.HeaderText = "Coperado"
        Me.ManCoperado.Name = "ManCoperado"
        Me.ManCoperado.ReadOnly = True
        '
        'ManNombre
        '
        Me.ManNombre.DataPropertyName = "Nombre"
        Me.ManNombre.Frozen = True
        Me.ManNombre.HeaderText = "Nombre"
        Me.ManNombre.Name = "ManNombre"
        Me.ManNombre.ReadOnly = True
        '
        'ManRut
        '
        Me.ManRut.DataPropertyName = "Rut"
        Me.ManRut.Frozen = True
        Me.ManRut.HeaderText = "R.U.T"
        Me.ManRut.Name = "ManRut"
        Me.ManRut.ReadOnly = True
        '
        'ManPrecio
        '
        Me.ManPrecio.DataPropertyName = "Precio"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        Me.ManPrecio.DefaultCellStyle = DataGridViewCellStyle15
        Me.ManPrecio.HeaderText = "Precio"
        Me.ManPrecio.Name = "ManPrecio"
        Me.ManPrecio.ReadOnly = True
        '
        'ManLts
        '
        Me.ManLts.DataPropertyName = "Lts"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        Me.ManLts.DefaultCellStyle = DataGridViewCellStyle16
        Me.ManLts.HeaderText = "Litros"
        Me.ManLts.Name = "ManLts"
        Me.ManLts.ReadOnly = True
        '
        'ManNeto
        '
        Me.ManNeto.DataPropertyName = "Neto"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        Me.ManNeto.DefaultCellStyle = DataGridViewCellStyle17
        Me.ManNeto.HeaderText = "Neto"
        Me.ManNeto.Name = "ManNeto"
        Me.ManNeto.ReadOnly = True
        '
        'ManIVA
        '
        Me.ManIVA.DataPropertyName = "IVA"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        Me.ManIVA.DefaultCellStyle = DataGridViewCellStyle18
        Me.ManIVA.HeaderText = "IVA"
        Me.ManIVA.Name = "ManIVA"
        Me.ManIVA.ReadOnly = True
        '
        'ManTotal
        '
        Me.ManTotal.DataPropertyName = "Total"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        Me.ManTotal.DefaultCellStyle = DataGridViewCellStyle19
        Me.ManTotal.HeaderText = "Total"
        Me.ManTotal.Name = "ManTotal"
        Me.ManTotal.ReadOnly = True
        '
        'ManAnticipo
        '
        Me.ManAnticipo.DataPropertyName = "Anticipo"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        Me.ManAnticipo.DefaultCellStyle = DataGridViewCellStyle20
        Me.ManAnticipo.HeaderText = "Anticipo"
        Me.ManAnticipo.Name = "ManAnticipo"
        Me.ManAnticipo.ReadOnly = True
        '
        'ManAPagar
        '
        Me.ManAPagar.DataPropertyName = "APagar"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        Me.ManAPagar.DefaultCellStyle = DataGridViewCellStyle21
        Me.ManAPagar.HeaderText = "A Pagar"
        Me.ManAPagar.Name = "ManAPagar"
        Me.ManAPagar.ReadOnly = True
        '
        'ManID
        '
        Me.ManID.DataPropertyName = "ManID"
        Me.ManID.HeaderText = "ID"
        Me.ManID.Name = "ManID"
        Me.ManID.ReadOnly = True
        Me.ManID.Visible = False
        '
        'ProduccionManual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 440)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ProduccionManual"
        Me.Text = "Manuales"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvManualIngreso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgvManualIngreso As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCooperado As System.Windows.Forms.TextBox
    Friend WithEvents txtPlanta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnCancelarIngreso As System.Windows.Forms.Button
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents dgvManual As System.Windows.Forms.DataGridView
    Friend WithEvents ManPlanta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManCoperado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManRut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManPrecio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManLts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManNeto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManIVA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManAnticipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManAPagar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Planta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Coperado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Neto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IVA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Anticipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents APagar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
