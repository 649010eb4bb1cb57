<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cuotas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cuotas))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabTotal = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkIgualesTot = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.dtpVencimientoTot = New System.Windows.Forms.DateTimePicker
        Me.dgvCuotasTot = New System.Windows.Forms.DataGridView
        Me.btnCalcularTot = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkMensualTot = New System.Windows.Forms.CheckBox
        Me.chkQuincenaTot = New System.Windows.Forms.CheckBox
        Me.txtCuotasTot = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tabNeto = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkIgualesNeto = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.dtpVencimientoNeto = New System.Windows.Forms.DateTimePicker
        Me.dgvCuotasNeto = New System.Windows.Forms.DataGridView
        Me.btnCalcularNeto = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkMensualNeto = New System.Windows.Forms.CheckBox
        Me.chkQuincenaNeto = New System.Windows.Forms.CheckBox
        Me.txtCuotasNeto = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.tabIVA = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chkIgualesIva = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.dtpVencimientoIva = New System.Windows.Forms.DateTimePicker
        Me.dgvCuotasIVA = New System.Windows.Forms.DataGridView
        Me.btnCalcularIVA = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chkMensualIVA = New System.Windows.Forms.CheckBox
        Me.chkQuincenaIva = New System.Windows.Forms.CheckBox
        Me.txtCuotasIva = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkTotal = New System.Windows.Forms.CheckBox
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.chkNeto = New System.Windows.Forms.CheckBox
        Me.txtIva = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNroFactura = New System.Windows.Forms.TextBox
        Me.txtNeto = New System.Windows.Forms.TextBox
        Me.LblDescripcion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBotonera = New System.Windows.Forms.Panel
        Me.Botonera = New System.Windows.Forms.ToolStrip
        Me.Imprimir = New System.Windows.Forms.ToolStripButton
        Me.Buscar = New System.Windows.Forms.ToolStripButton
        Me.Eliminar = New System.Windows.Forms.ToolStripButton
        Me.Grabar = New System.Windows.Forms.ToolStripButton
        Me.Cancelar = New System.Windows.Forms.ToolStripButton
        Me.CUTE_NROtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_FECHA_VENtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_MONTOtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_SALDOtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_ESTADOtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUDE_IDtot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_NROiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_FECHA_VENiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_MONTOiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_SALDOiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_ESTADOiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUDE_IDiva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_NROneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_FECHA_VENneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_MONTOneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_SALDOneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUTE_ESTADOneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CUDE_IDneto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabTotal.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvCuotasTot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.tabNeto.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvCuotasNeto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.tabIVA.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.dgvCuotasIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(4, 44)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(582, 390)
        Me.Panel1.TabIndex = 23
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabTotal)
        Me.TabControl1.Controls.Add(Me.tabNeto)
        Me.TabControl1.Controls.Add(Me.tabIVA)
        Me.TabControl1.Location = New System.Drawing.Point(8, 85)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(563, 299)
        Me.TabControl1.TabIndex = 16
        '
        'tabTotal
        '
        Me.tabTotal.Controls.Add(Me.GroupBox2)
        Me.tabTotal.Location = New System.Drawing.Point(4, 22)
        Me.tabTotal.Name = "tabTotal"
        Me.tabTotal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTotal.Size = New System.Drawing.Size(555, 273)
        Me.tabTotal.TabIndex = 0
        Me.tabTotal.Text = "Total"
        Me.tabTotal.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkIgualesTot)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.dtpVencimientoTot)
        Me.GroupBox2.Controls.Add(Me.dgvCuotasTot)
        Me.GroupBox2.Controls.Add(Me.btnCalcularTot)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.txtCuotasTot)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(542, 262)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'chkIgualesTot
        '
        Me.chkIgualesTot.AutoSize = True
        Me.chkIgualesTot.Location = New System.Drawing.Point(127, 23)
        Me.chkIgualesTot.Name = "chkIgualesTot"
        Me.chkIgualesTot.Size = New System.Drawing.Size(15, 14)
        Me.chkIgualesTot.TabIndex = 18
        Me.chkIgualesTot.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Fecha 1º Vencimiento"
        '
        'dtpVencimientoTot
        '
        Me.dtpVencimientoTot.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVencimientoTot.Location = New System.Drawing.Point(124, 69)
        Me.dtpVencimientoTot.Name = "dtpVencimientoTot"
        Me.dtpVencimientoTot.Size = New System.Drawing.Size(79, 20)
        Me.dtpVencimientoTot.TabIndex = 23
        '
        'dgvCuotasTot
        '
        Me.dgvCuotasTot.AllowUserToAddRows = False
        Me.dgvCuotasTot.AllowUserToDeleteRows = False
        Me.dgvCuotasTot.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuotasTot.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CUTE_NROtot, Me.CUTE_FECHA_VENtot, Me.CUTE_MONTOtot, Me.CUTE_SALDOtot, Me.CUTE_ESTADOtot, Me.CUDE_IDtot})
        Me.dgvCuotasTot.Location = New System.Drawing.Point(6, 103)
        Me.dgvCuotasTot.Name = "dgvCuotasTot"
        Me.dgvCuotasTot.RowHeadersVisible = False
        Me.dgvCuotasTot.Size = New System.Drawing.Size(524, 158)
        Me.dgvCuotasTot.TabIndex = 22
        '
        'btnCalcularTot
        '
        Me.btnCalcularTot.Location = New System.Drawing.Point(455, 70)
        Me.btnCalcularTot.Name = "btnCalcularTot"
        Me.btnCalcularTot.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcularTot.TabIndex = 21
        Me.btnCalcularTot.Text = "Calcular"
        Me.btnCalcularTot.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkMensualTot)
        Me.GroupBox3.Controls.Add(Me.chkQuincenaTot)
        Me.GroupBox3.Location = New System.Drawing.Point(238, 24)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(168, 40)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pago"
        '
        'chkMensualTot
        '
        Me.chkMensualTot.AutoSize = True
        Me.chkMensualTot.Location = New System.Drawing.Point(98, 17)
        Me.chkMensualTot.Name = "chkMensualTot"
        Me.chkMensualTot.Size = New System.Drawing.Size(66, 17)
        Me.chkMensualTot.TabIndex = 1
        Me.chkMensualTot.Text = "Mensual"
        Me.chkMensualTot.UseVisualStyleBackColor = True
        '
        'chkQuincenaTot
        '
        Me.chkQuincenaTot.AutoSize = True
        Me.chkQuincenaTot.Location = New System.Drawing.Point(11, 17)
        Me.chkQuincenaTot.Name = "chkQuincenaTot"
        Me.chkQuincenaTot.Size = New System.Drawing.Size(74, 17)
        Me.chkQuincenaTot.TabIndex = 0
        Me.chkQuincenaTot.Text = "Quincenal"
        Me.chkQuincenaTot.UseVisualStyleBackColor = True
        '
        'txtCuotasTot
        '
        Me.txtCuotasTot.Location = New System.Drawing.Point(124, 43)
        Me.txtCuotasTot.MaxLength = 7
        Me.txtCuotasTot.Name = "txtCuotasTot"
        Me.txtCuotasTot.Size = New System.Drawing.Size(78, 20)
        Me.txtCuotasTot.TabIndex = 18
        Me.txtCuotasTot.Text = "000000"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(60, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Nro Cuotas"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(44, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Cuotas Iguales"
        '
        'tabNeto
        '
        Me.tabNeto.Controls.Add(Me.GroupBox4)
        Me.tabNeto.Location = New System.Drawing.Point(4, 22)
        Me.tabNeto.Name = "tabNeto"
        Me.tabNeto.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNeto.Size = New System.Drawing.Size(555, 273)
        Me.tabNeto.TabIndex = 1
        Me.tabNeto.Text = "Neto"
        Me.tabNeto.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkIgualesNeto)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.dtpVencimientoNeto)
        Me.GroupBox4.Controls.Add(Me.dgvCuotasNeto)
        Me.GroupBox4.Controls.Add(Me.btnCalcularNeto)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.txtCuotasNeto)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(542, 262)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        '
        'chkIgualesNeto
        '
        Me.chkIgualesNeto.AutoSize = True
        Me.chkIgualesNeto.Location = New System.Drawing.Point(127, 23)
        Me.chkIgualesNeto.Name = "chkIgualesNeto"
        Me.chkIgualesNeto.Size = New System.Drawing.Size(15, 14)
        Me.chkIgualesNeto.TabIndex = 18
        Me.chkIgualesNeto.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(10, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Fecha 1º Vencimiento"
        '
        'dtpVencimientoNeto
        '
        Me.dtpVencimientoNeto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVencimientoNeto.Location = New System.Drawing.Point(124, 69)
        Me.dtpVencimientoNeto.Name = "dtpVencimientoNeto"
        Me.dtpVencimientoNeto.Size = New System.Drawing.Size(79, 20)
        Me.dtpVencimientoNeto.TabIndex = 23
        '
        'dgvCuotasNeto
        '
        Me.dgvCuotasNeto.AllowUserToAddRows = False
        Me.dgvCuotasNeto.AllowUserToDeleteRows = False
        Me.dgvCuotasNeto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuotasNeto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CUTE_NROneto, Me.CUTE_FECHA_VENneto, Me.CUTE_MONTOneto, Me.CUTE_SALDOneto, Me.CUTE_ESTADOneto, Me.CUDE_IDneto})
        Me.dgvCuotasNeto.Location = New System.Drawing.Point(6, 103)
        Me.dgvCuotasNeto.Name = "dgvCuotasNeto"
        Me.dgvCuotasNeto.RowHeadersVisible = False
        Me.dgvCuotasNeto.Size = New System.Drawing.Size(524, 158)
        Me.dgvCuotasNeto.TabIndex = 22
        '
        'btnCalcularNeto
        '
        Me.btnCalcularNeto.Location = New System.Drawing.Point(455, 70)
        Me.btnCalcularNeto.Name = "btnCalcularNeto"
        Me.btnCalcularNeto.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcularNeto.TabIndex = 21
        Me.btnCalcularNeto.Text = "Calcular"
        Me.btnCalcularNeto.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkMensualNeto)
        Me.GroupBox5.Controls.Add(Me.chkQuincenaNeto)
        Me.GroupBox5.Location = New System.Drawing.Point(238, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 40)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Pago"
        '
        'chkMensualNeto
        '
        Me.chkMensualNeto.AutoSize = True
        Me.chkMensualNeto.Location = New System.Drawing.Point(98, 17)
        Me.chkMensualNeto.Name = "chkMensualNeto"
        Me.chkMensualNeto.Size = New System.Drawing.Size(66, 17)
        Me.chkMensualNeto.TabIndex = 1
        Me.chkMensualNeto.Text = "Mensual"
        Me.chkMensualNeto.UseVisualStyleBackColor = True
        '
        'chkQuincenaNeto
        '
        Me.chkQuincenaNeto.AutoSize = True
        Me.chkQuincenaNeto.Location = New System.Drawing.Point(11, 17)
        Me.chkQuincenaNeto.Name = "chkQuincenaNeto"
        Me.chkQuincenaNeto.Size = New System.Drawing.Size(74, 17)
        Me.chkQuincenaNeto.TabIndex = 0
        Me.chkQuincenaNeto.Text = "Quincenal"
        Me.chkQuincenaNeto.UseVisualStyleBackColor = True
        '
        'txtCuotasNeto
        '
        Me.txtCuotasNeto.Location = New System.Drawing.Point(124, 43)
        Me.txtCuotasNeto.MaxLength = 7
        Me.txtCuotasNeto.Name = "txtCuotasNeto"
        Me.txtCuotasNeto.Size = New System.Drawing.Size(78, 20)
        Me.txtCuotasNeto.TabIndex = 18
        Me.txtCuotasNeto.Text = "000000"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(60, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Nro Cuotas"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(44, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Cuotas Iguales"
        '
        'tabIVA
        '
        Me.tabIVA.Controls.Add(Me.GroupBox6)
        Me.tabIVA.Location = New System.Drawing.Point(4, 22)
        Me.tabIVA.Name = "tabIVA"
        Me.tabIVA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIVA.Size = New System.Drawing.Size(555, 273)
        Me.tabIVA.TabIndex = 2
        Me.tabIVA.Text = "IVA"
        Me.tabIVA.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkIgualesIva)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.dtpVencimientoIva)
        Me.GroupBox6.Controls.Add(Me.dgvCuotasIVA)
        Me.GroupBox6.Controls.Add(Me.btnCalcularIVA)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.txtCuotasIva)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(542, 262)
        Me.GroupBox6.TabIndex = 16
        Me.GroupBox6.TabStop = False
        '
        'chkIgualesIva
        '
        Me.chkIgualesIva.AutoSize = True
        Me.chkIgualesIva.Location = New System.Drawing.Point(127, 23)
        Me.chkIgualesIva.Name = "chkIgualesIva"
        Me.chkIgualesIva.Size = New System.Drawing.Size(15, 14)
        Me.chkIgualesIva.TabIndex = 18
        Me.chkIgualesIva.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Fecha 1º Vencimiento"
        '
        'dtpVencimientoIva
        '
        Me.dtpVencimientoIva.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVencimientoIva.Location = New System.Drawing.Point(124, 69)
        Me.dtpVencimientoIva.Name = "dtpVencimientoIva"
        Me.dtpVencimientoIva.Size = New System.Drawing.Size(79, 20)
        Me.dtpVencimientoIva.TabIndex = 23
        '
        'dgvCuotasIVA
        '
        Me.dgvCuotasIVA.AllowUserToAddRows = False
        Me.dgvCuotasIVA.AllowUserToDeleteRows = False
        Me.dgvCuotasIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuotasIVA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CUTE_NROiva, Me.CUTE_FECHA_VENiva, Me.CUTE_MONTOiva, Me.CUTE_SALDOiva, Me.CUTE_ESTADOiva, Me.CUDE_IDiva})
        Me.dgvCuotasIVA.Location = New System.Drawing.Point(6, 103)
        Me.dgvCuotasIVA.Name = "dgvCuotasIVA"
        Me.dgvCuotasIVA.RowHeadersVisible = False
        Me.dgvCuotasIVA.Size = New System.Drawing.Size(524, 158)
        Me.dgvCuotasIVA.TabIndex = 22
        '
        'btnCalcularIVA
        '
        Me.btnCalcularIVA.Location = New System.Drawing.Point(455, 70)
        Me.btnCalcularIVA.Name = "btnCalcularIVA"
        Me.btnCalcularIVA.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcularIVA.TabIndex = 21
        Me.btnCalcularIVA.Text = "Calcular"
        Me.btnCalcularIVA.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkMensualIVA)
        Me.GroupBox7.Controls.Add(Me.chkQuincenaIva)
        Me.GroupBox7.Location = New System.Drawing.Point(238, 24)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(168, 40)
        Me.GroupBox7.TabIndex = 20
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Pago"
        '
        'chkMensualIVA
        '
        Me.chkMensualIVA.AutoSize = True
        Me.chkMensualIVA.Location = New System.Drawing.Point(98, 17)
        Me.chkMensualIVA.Name = "chkMensualIVA"
        Me.chkMensualIVA.Size = New System.Drawing.Size(66, 17)
        Me.chkMensualIVA.TabIndex = 1
        Me.chkMensualIVA.Text = "Mensual"
        Me.chkMensualIVA.UseVisualStyleBackColor = True
        '
        'chkQuincenaIva
        '
        Me.chkQuincenaIva.AutoSize = True
        Me.chkQuincenaIva.Location = New System.Drawing.Point(11, 17)
        Me.chkQuincenaIva.Name = "chkQuincenaIva"
        Me.chkQuincenaIva.Size = New System.Drawing.Size(74, 17)
        Me.chkQuincenaIva.TabIndex = 0
        Me.chkQuincenaIva.Text = "Quincenal"
        Me.chkQuincenaIva.UseVisualStyleBackColor = True
        '
        'txtCuotasIva
        '
        Me.txtCuotasIva.Location = New System.Drawing.Point(124, 43)
        Me.txtCuotasIva.MaxLength = 7
        Me.txtCuotasIva.Name = "txtCuotasIva"
        Me.txtCuotasIva.Size = New System.Drawing.Size(78, 20)
        Me.txtCuotasIva.TabIndex = 18
        Me.txtCuotasIva.Text = "000000"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(60, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Nro Cuotas"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(44, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Cuotas Iguales"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkTotal)
        Me.GroupBox1.Controls.Add(Me.chkIva)
        Me.GroupBox1.Controls.Add(Me.chkNeto)
        Me.GroupBox1.Controls.Add(Me.txtIva)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtTotal)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtNroFactura)
        Me.GroupBox1.Controls.Add(Me.txtNeto)
        Me.GroupBox1.Controls.Add(Me.LblDescripcion)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(542, 66)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'chkTotal
        '
        Me.chkTotal.AutoSize = True
        Me.chkTotal.Location = New System.Drawing.Point(518, 21)
        Me.chkTotal.Name = "chkTotal"
        Me.chkTotal.Size = New System.Drawing.Size(15, 14)
        Me.chkTotal.TabIndex = 17
        Me.chkTotal.UseVisualStyleBackColor = True
        '
        'chkIva
        '
        Me.chkIva.AutoSize = True
        Me.chkIva.Location = New System.Drawing.Point(356, 39)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(15, 14)
        Me.chkIva.TabIndex = 16
        Me.chkIva.UseVisualStyleBackColor = True
        '
        'chkNeto
        '
        Me.chkNeto.AutoSize = True
        Me.chkNeto.Location = New System.Drawing.Point(356, 18)
        Me.chkNeto.Name = "chkNeto"
        Me.chkNeto.Size = New System.Drawing.Size(15, 14)
        Me.chkNeto.TabIndex = 2
        Me.chkNeto.UseVisualStyleBackColor = True
        '
        'txtIva
        '
        Me.txtIva.Location = New System.Drawing.Point(262, 36)
        Me.txtIva.MaxLength = 100
        Me.txtIva.Name = "txtIva"
        Me.txtIva.ReadOnly = True
        Me.txtIva.Size = New System.Drawing.Size(91, 20)
        Me.txtIva.TabIndex = 14
        Me.txtIva.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(226, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Iva"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(412, 18)
        Me.txtTotal.MaxLength = 100
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(103, 20)
        Me.txtTotal.TabIndex = 12
        Me.txtTotal.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(375, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Total"
        '
        'txtNroFactura
        '
        Me.txtNroFactura.Location = New System.Drawing.Point(84, 16)
        Me.txtNroFactura.MaxLength = 7
        Me.txtNroFactura.Name = "txtNroFactura"
        Me.txtNroFactura.ReadOnly = True
        Me.txtNroFactura.Size = New System.Drawing.Size(119, 20)
        Me.txtNroFactura.TabIndex = 1
        Me.txtNroFactura.Text = "000000"
        '
        'txtNeto
        '
        Me.txtNeto.Location = New System.Drawing.Point(262, 15)
        Me.txtNeto.MaxLength = 100
        Me.txtNeto.Name = "txtNeto"
        Me.txtNeto.ReadOnly = True
        Me.txtNeto.Size = New System.Drawing.Size(91, 20)
        Me.txtNeto.TabIndex = 2
        Me.txtNeto.Text = "0"
        '
        'LblDescripcion
        '
        Me.LblDescripcion.AutoSize = True
        Me.LblDescripcion.ForeColor = System.Drawing.Color.Black
        Me.LblDescripcion.Location = New System.Drawing.Point(226, 18)
        Me.LblDescripcion.Name = "LblDescripcion"
        Me.LblDescripcion.Size = New System.Drawing.Size(30, 13)
        Me.LblDescripcion.TabIndex = 11
        Me.LblDescripcion.Text = "Neto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(18, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Nro Factura"
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(350, 0)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(234, 38)
        Me.pnlBotonera.TabIndex = 22
        '
        'Botonera
        '
        Me.Botonera.BackColor = System.Drawing.Color.Transparent
        Me.Botonera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Botonera.Dock = System.Windows.Forms.DockStyle.Right
        Me.Botonera.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Botonera.GripMargin = New System.Windows.Forms.Padding(0)
        Me.Botonera.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Botonera.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Imprimir, Me.Buscar, Me.Eliminar, Me.Grabar, Me.Cancelar})
        Me.Botonera.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Botonera.Location = New System.Drawing.Point(54, 0)
        Me.Botonera.Name = "Botonera"
        Me.Botonera.Padding = New System.Windows.Forms.Padding(0)
        Me.Botonera.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Botonera.Size = New System.Drawing.Size(180, 38)
        Me.Botonera.TabIndex = 8
        '
        'Imprimir
        '
        Me.Imprimir.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Imprimir.Image = CType(resources.GetObject("Imprimir.Image"), System.Drawing.Image)
        Me.Imprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.Size = New System.Drawing.Size(36, 36)
        Me.Imprimir.Text = "ToolStripButton6"
        '
        'Buscar
        '
        Me.Buscar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Buscar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Buscar.Image = CType(resources.GetObject("Buscar.Image"), System.Drawing.Image)
        Me.Buscar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Buscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Buscar.Name = "Buscar"
        Me.Buscar.Size = New System.Drawing.Size(36, 36)
        Me.Buscar.Text = "ToolStripButton5"
        '
        'Eliminar
        '
        Me.Eliminar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Eliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Eliminar.Image = CType(resources.GetObject("Eliminar.Image"), System.Drawing.Image)
        Me.Eliminar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Eliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.Size = New System.Drawing.Size(36, 36)
        Me.Eliminar.Text = "ToolStripButton4"
        '
        'Grabar
        '
        Me.Grabar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Grabar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Grabar.Image = CType(resources.GetObject("Grabar.Image"), System.Drawing.Image)
        Me.Grabar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Grabar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Grabar.Name = "Grabar"
        Me.Grabar.Size = New System.Drawing.Size(36, 36)
        Me.Grabar.Text = "ToolStripButton3"
        '
        'Cancelar
        '
        Me.Cancelar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cancelar.Image = CType(resources.GetObject("Cancelar.Image"), System.Drawing.Image)
        Me.Cancelar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.Size = New System.Drawing.Size(36, 36)
        Me.Cancelar.Text = "ToolStripButton2"
        '
        'CUTE_NROtot
        '
        Me.CUTE_NROtot.DataPropertyName = "CUTE_NRO"
        Me.CUTE_NROtot.HeaderText = "Nro Cuota"
        Me.CUTE_NROtot.Name = "CUTE_NROtot"
        Me.CUTE_NROtot.ReadOnly = True
        '
        'CUTE_FECHA_VENtot
        '
        Me.CUTE_FECHA_VENtot.DataPropertyName = "CUTE_FECHA_VEN"
        Me.CUTE_FECHA_VENtot.HeaderText = "Fecha Vencimiento"
        Me.CUTE_FECHA_VENtot.Name = "CUTE_FECHA_VENtot"
        '
        'CUTE_MONTOtot
        '
        Me.CUTE_MONTOtot.DataPropertyName = "CUTE_MONTO"
        Me.CUTE_MONTOtot.HeaderText = "Valor"
        Me.CUTE_MONTOtot.Name = "CUTE_MONTOtot"
        '
        'CUTE_SALDOtot
        '
        Me.CUTE_SALDOtot.DataPropertyName = "CUTE_SALDO"
        Me.CUTE_SALDOtot.HeaderText = "Saldo"
        Me.CUTE_SALDOtot.Name = "CUTE_SALDOtot"
        Me.CUTE_SALDOtot.ReadOnly = True
        '
        'CUTE_ESTADOtot
        '
        Me.CUTE_ESTADOtot.DataPropertyName = "CUTE_ESTADO"
        Me.CUTE_ESTADOtot.HeaderText = "Estado"
        Me.CUTE_ESTADOtot.Name = "CUTE_ESTADOtot"
        Me.CUTE_ESTADOtot.ReadOnly = True
        '
        'CUDE_IDtot
        '
        Me.CUDE_IDtot.DataPropertyName = "CUDE_ID"
        Me.CUDE_IDtot.HeaderText = "CUDE_ID"
        Me.CUDE_IDtot.Name = "CUDE_IDtot"
        Me.CUDE_IDtot.Visible = False
        '
        'CUTE_NROiva
        '
        Me.CUTE_NROiva.DataPropertyName = "CUTE_NRO"
        Me.CUTE_NROiva.HeaderText = "Nro Cuota"
        Me.CUTE_NROiva.Name = "CUTE_NROiva"
        Me.CUTE_NROiva.ReadOnly = True
        '
        'CUTE_FECHA_VENiva
        '
        Me.CUTE_FECHA_VENiva.DataPropertyName = "CUTE_FECHA_VEN"
        Me.CUTE_FECHA_VENiva.HeaderText = "Fecha Vencimiento"
        Me.CUTE_FECHA_VENiva.Name = "CUTE_FECHA_VENiva"
        '
        'CUTE_MONTOiva
        '
        Me.CUTE_MONTOiva.DataPropertyName = "CUTE_MONTO"
        Me.CUTE_MONTOiva.HeaderText = "Valor"
        Me.CUTE_MONTOiva.Name = "CUTE_MONTOiva"
        '
        'CUTE_SALDOiva
        '
        Me.CUTE_SALDOiva.DataPropertyName = "CUTE_SALDO"
        Me.CUTE_SALDOiva.HeaderText = "Saldo"
        Me.CUTE_SALDOiva.Name = "CUTE_SALDOiva"
        Me.CUTE_SALDOiva.ReadOnly = True
        '
        'CUTE_ESTADOiva
        '
        Me.CUTE_ESTADOiva.DataPropertyName = "CUTE_ESTADO"
        Me.CUTE_ESTADOiva.HeaderText = "Estado"
        Me.CUTE_ESTADOiva.Name = "CUTE_ESTADOiva"
        Me.CUTE_ESTADOiva.ReadOnly = True
        '
        'CUDE_IDiva
        '
        Me.CUDE_IDiva.DataPropertyName = "CUDE_ID"
        Me.CUDE_IDiva.HeaderText = "CUDE_ID"
        Me.CUDE_IDiva.Name = "CUDE_IDiva"
        Me.CUDE_IDiva.Visible = False
        '
        'CUTE_NROneto
        '
        Me.CUTE_NROneto.DataPropertyName = "CUTE_NRO"
        Me.CUTE_NROneto.HeaderText = "Nro Cuota"
        Me.CUTE_NROneto.Name = "CUTE_NROneto"
        Me.CUTE_NROneto.ReadOnly = True
        '
        'CUTE_FECHA_VENneto
        '
        Me.CUTE_FECHA_VENneto.DataPropertyName = "CUTE_FECHA_VEN"
        Me.CUTE_FECHA_VENneto.HeaderText = "Fecha Vencimiento"
        Me.CUTE_FECHA_VENneto.Name = "CUTE_FECHA_VENneto"
        '
        'CUTE_MONTOneto
        '
        Me.CUTE_MONTOneto.DataPropertyName = "CUTE_MONTO"
        Me.CUTE_MONTOneto.HeaderText = "Valor"
        Me.CUTE_MONTOneto.Name = "CUTE_MONTOneto"
        '
        'CUTE_SALDOneto
        '
        Me.CUTE_SALDOneto.DataPropertyName = "CUTE_SALDO"
        Me.CUTE_SALDOneto.HeaderText = "Saldo"
        Me.CUTE_SALDOneto.Name = "CUTE_SALDOneto"
        Me.CUTE_SALDOneto.ReadOnly = True
        '
        'CUTE_ESTADOneto
        '
        Me.CUTE_ESTADOneto.DataPropertyName = "CUTE_ESTADO"
        Me.CUTE_ESTADOneto.HeaderText = "Estado"
        Me.CUTE_ESTADOneto.Name = "CUTE_ESTADOneto"
        Me.CUTE_ESTADOneto.ReadOnly = True
        '
        'CUDE_IDneto
        '
        Me.CUDE_IDneto.DataPropertyName = "CUDE_ID"
        Me.CUDE_IDneto.HeaderText = "CUDE_ID"
        Me.CUDE_IDneto.Name = "CUDE_IDneto"
        Me.CUDE_IDneto.Visible = False
        '
        'Cuotas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 442)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "Cuotas"
        Me.Text = "Cuotas"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabTotal.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvCuotasTot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabNeto.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvCuotasNeto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabIVA.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.dgvCuotasIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNroFactura As System.Windows.Forms.TextBox
    Friend WithEvents txtNeto As System.Windows.Forms.TextBox
    Friend WithEvents LblDescripcion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtIva As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpVencimientoTot As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvCuotasTot As System.Windows.Forms.DataGridView
    Friend WithEvents btnCalcularTot As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMensualTot As System.Windows.Forms.CheckBox
    Friend WithEvents chkQuincenaTot As System.Windows.Forms.CheckBox
    Friend WithEvents txtCuotasTot As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkIgualesTot As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotal As System.Windows.Forms.CheckBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents chkNeto As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabTotal As System.Windows.Forms.TabPage
    Friend WithEvents tabNeto As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIgualesNeto As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpVencimientoNeto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvCuotasNeto As System.Windows.Forms.DataGridView
    Friend WithEvents btnCalcularNeto As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMensualNeto As System.Windows.Forms.CheckBox
    Friend WithEvents chkQuincenaNeto As System.Windows.Forms.CheckBox
    Friend WithEvents txtCuotasNeto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tabIVA As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIgualesIva As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtpVencimientoIva As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvCuotasIVA As System.Windows.Forms.DataGridView
    Friend WithEvents btnCalcularIVA As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMensualIVA As System.Windows.Forms.CheckBox
    Friend WithEvents chkQuincenaIva As System.Windows.Forms.CheckBox
    Friend WithEvents txtCuotasIva As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CUTE_NROtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_FECHA_VENtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_MONTOtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_SALDOtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_ESTADOtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUDE_IDtot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_NROneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_FECHA_VENneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_MONTOneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_SALDOneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_ESTADOneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUDE_IDneto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_NROiva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_FECHA_VENiva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_MONTOiva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_SALDOiva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUTE_ESTADOiva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CUDE_IDiva As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
