<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Produccion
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Produccion))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvManual = New System.Windows.Forms.DataGridView()
        Me.dgvCarga = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnManual = New System.Windows.Forms.Button()
        Me.btnCarga = New System.Windows.Forms.Button()
        Me.txtNroPeriodo = New System.Windows.Forms.TextBox()
        Me.txtQuincena = New System.Windows.Forms.TextBox()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Buscar = New System.Windows.Forms.ToolStripButton()
        Me.Eliminar = New System.Windows.Forms.ToolStripButton()
        Me.Grabar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.Planta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Coperado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Precio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Neto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Anticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.APagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManPlanta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManCoperado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManRut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManLts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManNeto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManAnticipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvManual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCarga, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.dgvCarga)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(2, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1018, 382)
        Me.Panel1.TabIndex = 23
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvManual)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1003, 166)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Manuales"
        '
        'dgvManual
        '
        Me.dgvManual.AllowUserToAddRows = False
        Me.dgvManual.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManual.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvManual.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvManual.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ManPlanta, Me.ManCoperado, Me.ManNombre, Me.ManRut, Me.ManPrecio, Me.ManLts, Me.ManNeto, Me.ManIVA, Me.ManTotal, Me.ManAnticipo, Me.ManAPagar, Me.ManID})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvManual.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvManual.Location = New System.Drawing.Point(3, 19)
        Me.dgvManual.Name = "dgvManual"
        Me.dgvManual.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManual.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvManual.RowHeadersVisible = False
        Me.dgvManual.Size = New System.Drawing.Size(994, 141)
        Me.dgvManual.TabIndex = 5
        '
        'dgvCarga
        '
        Me.dgvCarga.AllowUserToAddRows = False
        Me.dgvCarga.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCarga.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvCarga.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCarga.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Planta, Me.Coperado, Me.Nombre, Me.Rut, Me.Precio, Me.Lts, Me.Neto, Me.IVA, Me.Total, Me.Anticipo, Me.APagar, Me.ID})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCarga.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvCarga.Location = New System.Drawing.Point(3, 80)
        Me.dgvCarga.Name = "dgvCarga"
        Me.dgvCarga.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCarga.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvCarga.RowHeadersVisible = False
        Me.dgvCarga.Size = New System.Drawing.Size(1005, 123)
        Me.dgvCarga.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnManual)
        Me.GroupBox1.Controls.Add(Me.btnCarga)
        Me.GroupBox1.Controls.Add(Me.txtNroPeriodo)
        Me.GroupBox1.Controls.Add(Me.txtQuincena)
        Me.GroupBox1.Controls.Add(Me.txtPeriodo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnManual
        '
        Me.btnManual.Location = New System.Drawing.Point(380, 42)
        Me.btnManual.Name = "btnManual"
        Me.btnManual.Size = New System.Drawing.Size(66, 23)
        Me.btnManual.TabIndex = 5
        Me.btnManual.Text = "Manuales"
        Me.btnManual.UseVisualStyleBackColor = True
        '
        'btnCarga
        '
        Me.btnCarga.Location = New System.Drawing.Point(269, 42)
        Me.btnCarga.Name = "btnCarga"
        Me.btnCarga.Size = New System.Drawing.Size(105, 23)
        Me.btnCarga.TabIndex = 4
        Me.btnCarga.Text = "Cargar Producción"
        Me.btnCarga.UseVisualStyleBackColor = True
        '
        'txtNroPeriodo
        '
        Me.txtNroPeriodo.Location = New System.Drawing.Point(80, 42)
        Me.txtNroPeriodo.MaxLength = 7
        Me.txtNroPeriodo.Name = "txtNroPeriodo"
        Me.txtNroPeriodo.Size = New System.Drawing.Size(50, 20)
        Me.txtNroPeriodo.TabIndex = 3
        Me.txtNroPeriodo.Text = "0000000"
        '
        'txtQuincena
        '
        Me.txtQuincena.Location = New System.Drawing.Point(214, 18)
        Me.txtQuincena.MaxLength = 1
        Me.txtQuincena.Name = "txtQuincena"
        Me.txtQuincena.Size = New System.Drawing.Size(18, 20)
        Me.txtQuincena.TabIndex = 2
        Me.txtQuincena.Text = "0"
        '
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(80, 17)
        Me.txtPeriodo.MaxLength = 6
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(50, 20)
        Me.txtPeriodo.TabIndex = 1
        Me.txtPeriodo.Text = "0000-00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nro Periodo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(136, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nro Quincena"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Periodo"
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(786, 3)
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
        'Planta
        '
        Me.Planta.DataPropertyName = "Planta"
        Me.Planta.Frozen = True
        Me.Planta.HeaderText = "Planta"
        Me.Planta.Name = "Planta"
        Me.Planta.ReadOnly = True
        '
        'Coperado
        '
        Me.Coperado.DataPropertyName = "Coperado"
        Me.Coperado.Frozen = True
        Me.Coperado.HeaderText = "Coperado"
        Me.Coperado.Name = "Coperado"
        Me.Coperado.ReadOnly = True
        '
        'Nombre
        '
        Me.Nombre.DataPropertyName = "Nombre"
        Me.Nombre.Frozen = True
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        '
        'Rut
        '
        Me.Rut.DataPropertyName = "Rut"
        Me.Rut.Frozen = True
        Me.Rut.HeaderText = "R.U.T"
        Me.Rut.Name = "Rut"
        Me.Rut.ReadOnly = True
        '
        'Precio
        '
        Me.Precio.DataPropertyName = "Precio"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Precio.DefaultCellStyle = DataGridViewCellStyle3
        Me.Precio.HeaderText = "Precio"
        Me.Precio.Name = "Precio"
        Me.Precio.ReadOnly = True
        '
        'Lts
        '
        Me.Lts.DataPropertyName = "Lts"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Lts.DefaultCellStyle = DataGridViewCellStyle4
        Me.Lts.HeaderText = "Litros"
        Me.Lts.Name = "Lts"
        Me.Lts.ReadOnly = True
        '
        'Neto
        '
        Me.Neto.DataPropertyName = "Neto"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        Me.Neto.DefaultCellStyle = DataGridViewCellStyle5
        Me.Neto.HeaderText = "Neto"
        Me.Neto.Name = "Neto"
        Me.Neto.ReadOnly = True
        '
        'IVA
        '
        Me.IVA.DataPropertyName = "IVA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        Me.IVA.DefaultCellStyle = DataGridViewCellStyle6
        Me.IVA.HeaderText = "IVA"
        Me.IVA.Name = "IVA"
        Me.IVA.ReadOnly = True
        '
        'Total
        '
        Me.Total.DataPropertyName = "Total"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle9
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        '
        'Anticipo
        '
        Me.Anticipo.DataPropertyName = "Anticipo"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.Anticipo.DefaultCellStyle = DataGridViewCellStyle10
        Me.Anticipo.HeaderText = "Anticipo"
        Me.Anticipo.Name = "Anticipo"
        Me.Anticipo.ReadOnly = True
        '
        'APagar
        '
        Me.APagar.DataPropertyName = "APagar"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.APagar.DefaultCellStyle = DataGridViewCellStyle12
        Me.APagar.HeaderText = "A Pagar"
        Me.APagar.Name = "APagar"
        Me.APagar.ReadOnly = True
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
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
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.ManPrecio.DefaultCellStyle = DataGridViewCellStyle14
        Me.ManPrecio.HeaderText = "Precio"
        Me.ManPrecio.Name = "ManPrecio"
        Me.ManPrecio.ReadOnly = True
        '
        'ManLts
        '
        Me.ManLts.DataPropertyName = "Lts"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Format = "N2"
        Me.ManLts.DefaultCellStyle = DataGridViewCellStyle15
        Me.ManLts.HeaderText = "Litros"
        Me.ManLts.Name = "ManLts"
        Me.ManLts.ReadOnly = True
        '
        'ManNeto
        '
        Me.ManNeto.DataPropertyName = "Neto"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        Me.ManNeto.DefaultCellStyle = DataGridViewCellStyle16
        Me.ManNeto.HeaderText = "Neto"
        Me.ManNeto.Name = "ManNeto"
        Me.ManNeto.ReadOnly = True
        '
        'ManIVA
        '
        Me.ManIVA.DataPropertyName = "IVA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        Me.ManIVA.DefaultCellStyle = DataGridViewCellStyle17
        Me.ManIVA.HeaderText = "IVA"
        Me.ManIVA.Name = "ManIVA"
        Me.ManIVA.ReadOnly = True
        '
        'ManTotal
        '
        Me.ManTotal.DataPropertyName = "Total"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        Me.ManTotal.DefaultCellStyle = DataGridViewCellStyle18
        Me.ManTotal.HeaderText = "Total"
        Me.ManTotal.Name = "ManTotal"
        Me.ManTotal.ReadOnly = True
        '
        'ManAnticipo
        '
        Me.ManAnticipo.DataPropertyName = "Anticipo"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        Me.ManAnticipo.DefaultCellStyle = DataGridViewCellStyle19
        Me.ManAnticipo.HeaderText = "Anticipo"
        Me.ManAnticipo.Name = "ManAnticipo"
        Me.ManAnticipo.ReadOnly = True
        '
        'ManAPagar
        '
        Me.ManAPagar.DataPropertyName = "APagar"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        Me.ManAPagar.DefaultCellStyle = DataGridViewCellStyle20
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
        'Produccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 432)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "Produccion"
        Me.Text = "Producción"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvManual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCarga, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCarga As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnManual As System.Windows.Forms.Button
    Friend WithEvents btnCarga As System.Windows.Forms.Button
    Friend WithEvents txtNroPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents txtQuincena As System.Windows.Forms.TextBox
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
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
