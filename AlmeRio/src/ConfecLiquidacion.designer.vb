<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfecLiquidacion
    Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "
    
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfecLiquidacion))
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlBotonera = New System.Windows.Forms.Panel
        Me.Botonera = New System.Windows.Forms.ToolStrip
        Me.Imprimir = New System.Windows.Forms.ToolStripButton
        Me.Buscar = New System.Windows.Forms.ToolStripButton
        Me.Eliminar = New System.Windows.Forms.ToolStripButton
        Me.Grabar = New System.Windows.Forms.ToolStripButton
        Me.Cancelar = New System.Windows.Forms.ToolStripButton
        Me.txtPeriodo = New System.Windows.Forms.TextBox
        Me.txtQuincena = New System.Windows.Forms.TextBox
        Me.LblDescripcion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTotLiquidacion = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTotAbonos = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTotCargos = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTotOtrosDoc = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTotProduccion = New System.Windows.Forms.TextBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.tabControl = New System.Windows.Forms.TabControl
        Me.tabProduccion = New System.Windows.Forms.TabPage
        Me.dgvProduccion = New System.Windows.Forms.DataGridView
        Me.Planta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Lts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Anticipo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.APagar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabFacturas = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.dgvFacturas = New System.Windows.Forms.DataGridView
        Me.Seleccion = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.SALD_DESCRIPCION_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_NUMERO_DOCTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_FECHA_EMISION = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_FECHA_VENCIMIENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Prorroga = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_MONTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_MONTO_PAGO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_LIQUIDA = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.SALD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PROD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_PRORROGA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SALD_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdProrroga = New System.Windows.Forms.Button
        Me.cmdCuotas = New System.Windows.Forms.Button
        Me.tabCargos = New System.Windows.Forms.TabPage
        Me.dgvCargos = New System.Windows.Forms.DataGridView
        Me.tabAbonos = New System.Windows.Forms.TabPage
        Me.dgvAbonos = New System.Windows.Forms.DataGridView
        Me.cmdBuscarCooper = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRazonSocial = New System.Windows.Forms.TextBox
        Me.lblRut = New System.Windows.Forms.Label
        Me.txtrutCooper = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCodCooper = New System.Windows.Forms.TextBox
        Me.gpbProrroga = New System.Windows.Forms.GroupBox
        Me.dtpFechaProrroga = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnCancelarProrroga = New System.Windows.Forms.Button
        Me.btnLimpiarFecha = New System.Windows.Forms.Button
        Me.btnAcepatarProrroga = New System.Windows.Forms.Button
        Me.MCAD_DESCRIPCIONC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CalculoC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_VALORC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_PORCENTAJEC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_TOTALC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_NRO_DOCTOC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_LIQUIDAC = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.MCAD_IND_TIPO_CALCULOC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_IDC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICAD_IDC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_DESCRIPCIONA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CalculoA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_VALORA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_PORCENTAJEA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_TOTALA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_NRO_DOCTOA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICA_LIQUIDAA = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.MCAD_IND_TIPO_CALCULOA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MCAD_IDA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LICAD_IDA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabProduccion.SuspendLayout()
        CType(Me.dgvProduccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFacturas.SuspendLayout()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCargos.SuspendLayout()
        CType(Me.dgvCargos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbonos.SuspendLayout()
        CType(Me.dgvAbonos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbProrroga.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(676, 6)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(234, 38)
        Me.pnlBotonera.TabIndex = 24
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
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(101, 8)
        Me.txtPeriodo.MaxLength = 7
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.ReadOnly = True
        Me.txtPeriodo.Size = New System.Drawing.Size(50, 20)
        Me.txtPeriodo.TabIndex = 1
        Me.txtPeriodo.Text = "0000-00"
        '
        'txtQuincena
        '
        Me.txtQuincena.Location = New System.Drawing.Point(295, 8)
        Me.txtQuincena.MaxLength = 1
        Me.txtQuincena.Name = "txtQuincena"
        Me.txtQuincena.ReadOnly = True
        Me.txtQuincena.Size = New System.Drawing.Size(20, 20)
        Me.txtQuincena.TabIndex = 2
        Me.txtQuincena.Text = "0"
        '
        'LblDescripcion
        '
        Me.LblDescripcion.AutoSize = True
        Me.LblDescripcion.ForeColor = System.Drawing.Color.Black
        Me.LblDescripcion.Location = New System.Drawing.Point(220, 11)
        Me.LblDescripcion.Name = "LblDescripcion"
        Me.LblDescripcion.Size = New System.Drawing.Size(73, 13)
        Me.LblDescripcion.TabIndex = 11
        Me.LblDescripcion.Text = "Nro Quincena"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(55, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Período"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.tabControl)
        Me.Panel1.Controls.Add(Me.cmdBuscarCooper)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtRazonSocial)
        Me.Panel1.Controls.Add(Me.lblRut)
        Me.Panel1.Controls.Add(Me.txtrutCooper)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtCodCooper)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LblDescripcion)
        Me.Panel1.Controls.Add(Me.txtQuincena)
        Me.Panel1.Controls.Add(Me.txtPeriodo)
        Me.Panel1.Location = New System.Drawing.Point(12, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(901, 515)
        Me.Panel1.TabIndex = 25
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtTotLiquidacion)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtTotAbonos)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtTotCargos)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtTotOtrosDoc)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTotProduccion)
        Me.GroupBox1.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(615, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 136)
        Me.GroupBox1.TabIndex = 133
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Totales"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Liquidación"
        '
        'txtTotLiquidacion
        '
        Me.txtTotLiquidacion.Location = New System.Drawing.Point(87, 110)
        Me.txtTotLiquidacion.MaxLength = 1
        Me.txtTotLiquidacion.Name = "txtTotLiquidacion"
        Me.txtTotLiquidacion.ReadOnly = True
        Me.txtTotLiquidacion.Size = New System.Drawing.Size(160, 20)
        Me.txtTotLiquidacion.TabIndex = 20
        Me.txtTotLiquidacion.Text = "0"
        Me.txtTotLiquidacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(12, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Abonos"
        '
        'txtTotAbonos
        '
        Me.txtTotAbonos.Location = New System.Drawing.Point(87, 79)
        Me.txtTotAbonos.MaxLength = 1
        Me.txtTotAbonos.Name = "txtTotAbonos"
        Me.txtTotAbonos.ReadOnly = True
        Me.txtTotAbonos.Size = New System.Drawing.Size(160, 20)
        Me.txtTotAbonos.TabIndex = 18
        Me.txtTotAbonos.Text = "0"
        Me.txtTotAbonos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(12, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Cargos"
        '
        'txtTotCargos
        '
        Me.txtTotCargos.Location = New System.Drawing.Point(87, 57)
        Me.txtTotCargos.MaxLength = 1
        Me.txtTotCargos.Name = "txtTotCargos"
        Me.txtTotCargos.ReadOnly = True
        Me.txtTotCargos.Size = New System.Drawing.Size(160, 20)
        Me.txtTotCargos.TabIndex = 16
        Me.txtTotCargos.Text = "0"
        Me.txtTotCargos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Otros Doctos"
        '
        'txtTotOtrosDoc
        '
        Me.txtTotOtrosDoc.Location = New System.Drawing.Point(87, 35)
        Me.txtTotOtrosDoc.MaxLength = 1
        Me.txtTotOtrosDoc.Name = "txtTotOtrosDoc"
        Me.txtTotOtrosDoc.ReadOnly = True
        Me.txtTotOtrosDoc.Size = New System.Drawing.Size(160, 20)
        Me.txtTotOtrosDoc.TabIndex = 14
        Me.txtTotOtrosDoc.Text = "0"
        Me.txtTotOtrosDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Producción"
        '
        'txtTotProduccion
        '
        Me.txtTotProduccion.Location = New System.Drawing.Point(87, 13)
        Me.txtTotProduccion.MaxLength = 1
        Me.txtTotProduccion.Name = "txtTotProduccion"
        Me.txtTotProduccion.ReadOnly = True
        Me.txtTotProduccion.Size = New System.Drawing.Size(160, 20)
        Me.txtTotProduccion.TabIndex = 12
        Me.txtTotProduccion.Text = "0"
        Me.txtTotProduccion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(264, 117)
        Me.ShapeContainer1.TabIndex = 22
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderWidth = 3
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 69
        Me.LineShape1.X2 = 252
        Me.LineShape1.Y1 = 88
        Me.LineShape1.Y2 = 88
        '
        'tabControl
        '
        Me.tabControl.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabControl.Controls.Add(Me.tabProduccion)
        Me.tabControl.Controls.Add(Me.tabFacturas)
        Me.tabControl.Controls.Add(Me.tabCargos)
        Me.tabControl.Controls.Add(Me.tabAbonos)
        Me.tabControl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabControl.Location = New System.Drawing.Point(3, 126)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(893, 382)
        Me.tabControl.TabIndex = 132
        '
        'tabProduccion
        '
        Me.tabProduccion.Controls.Add(Me.dgvProduccion)
        Me.tabProduccion.Location = New System.Drawing.Point(4, 25)
        Me.tabProduccion.Name = "tabProduccion"
        Me.tabProduccion.Size = New System.Drawing.Size(885, 353)
        Me.tabProduccion.TabIndex = 3
        Me.tabProduccion.Text = "Producción"
        Me.tabProduccion.UseVisualStyleBackColor = True
        '
        'dgvProduccion
        '
        Me.dgvProduccion.AllowUserToAddRows = False
        Me.dgvProduccion.AllowUserToDeleteRows = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProduccion.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvProduccion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProduccion.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Planta, Me.Precio, Me.Lts, Me.Total, Me.Anticipo, Me.APagar, Me.ID})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProduccion.DefaultCellStyle = DataGridViewCellStyle22
        Me.dgvProduccion.Location = New System.Drawing.Point(4, 6)
        Me.dgvProduccion.Name = "dgvProduccion"
        Me.dgvProduccion.ReadOnly = True
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProduccion.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvProduccion.RowHeadersVisible = False
        Me.dgvProduccion.Size = New System.Drawing.Size(874, 309)
        Me.dgvProduccion.TabIndex = 3
        '
        'Planta
        '
        Me.Planta.DataPropertyName = "DescPlanta"
        Me.Planta.Frozen = True
        Me.Planta.HeaderText = "Planta"
        Me.Planta.Name = "Planta"
        Me.Planta.ReadOnly = True
        Me.Planta.Width = 260
        '
        'Precio
        '
        Me.Precio.DataPropertyName = "Precio"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle16.Format = "N2"
        Me.Precio.DefaultCellStyle = DataGridViewCellStyle16
        Me.Precio.HeaderText = "Precio"
        Me.Precio.Name = "Precio"
        Me.Precio.ReadOnly = True
        Me.Precio.Width = 120
        '
        'Lts
        '
        Me.Lts.DataPropertyName = "Lts"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N0"
        Me.Lts.DefaultCellStyle = DataGridViewCellStyle20
        Me.Lts.HeaderText = "Litros"
        Me.Lts.Name = "Lts"
        Me.Lts.ReadOnly = True
        '
        'Total
        '
        Me.Total.DataPropertyName = "Total"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N0"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle21
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 120
        '
        'Anticipo
        '
        Me.Anticipo.DataPropertyName = "Anticipo"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N0"
        Me.Anticipo.DefaultCellStyle = DataGridViewCellStyle19
        Me.Anticipo.HeaderText = "Anticipo"
        Me.Anticipo.Name = "Anticipo"
        Me.Anticipo.ReadOnly = True
        Me.Anticipo.Width = 120
        '
        'APagar
        '
        Me.APagar.DataPropertyName = "APagar"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N0"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.APagar.DefaultCellStyle = DataGridViewCellStyle18
        Me.APagar.HeaderText = "A Pagar"
        Me.APagar.Name = "APagar"
        Me.APagar.ReadOnly = True
        Me.APagar.Width = 120
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'tabFacturas
        '
        Me.tabFacturas.Controls.Add(Me.Button1)
        Me.tabFacturas.Controls.Add(Me.dgvFacturas)
        Me.tabFacturas.Controls.Add(Me.cmdProrroga)
        Me.tabFacturas.Controls.Add(Me.cmdCuotas)
        Me.tabFacturas.Location = New System.Drawing.Point(4, 25)
        Me.tabFacturas.Name = "tabFacturas"
        Me.tabFacturas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFacturas.Size = New System.Drawing.Size(885, 353)
        Me.tabFacturas.TabIndex = 0
        Me.tabFacturas.Text = "Facturas"
        Me.tabFacturas.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(542, 321)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(129, 23)
        Me.Button1.TabIndex = 133
        Me.Button1.Text = "Asignación Facturas"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'dgvFacturas
        '
        Me.dgvFacturas.AllowUserToAddRows = False
        Me.dgvFacturas.AllowUserToDeleteRows = False
        Me.dgvFacturas.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvFacturas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFacturas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Seleccion, Me.SALD_DESCRIPCION_DOCUMENTO, Me.SALD_NUMERO_DOCTO, Me.SALD_FECHA_EMISION, Me.SALD_FECHA_VENCIMIENTO, Me.Prorroga, Me.SALD_MONTO, Me.SALD_MONTO_PAGO, Me.SALD_LIQUIDA, Me.SALD_ID, Me.PROD_ID, Me.SALD_PRORROGA, Me.SALD_TIPO_DOCUMENTO})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFacturas.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFacturas.Location = New System.Drawing.Point(4, 6)
        Me.dgvFacturas.MultiSelect = False
        Me.dgvFacturas.Name = "dgvFacturas"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFacturas.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvFacturas.RowHeadersVisible = False
        Me.dgvFacturas.Size = New System.Drawing.Size(874, 309)
        Me.dgvFacturas.TabIndex = 132
        '
        'Seleccion
        '
        Me.Seleccion.HeaderText = "Sel"
        Me.Seleccion.Name = "Seleccion"
        Me.Seleccion.Width = 40
        '
        'SALD_DESCRIPCION_DOCUMENTO
        '
        Me.SALD_DESCRIPCION_DOCUMENTO.DataPropertyName = "SALD_DESCRIPCION_DOCUMENTO"
        Me.SALD_DESCRIPCION_DOCUMENTO.HeaderText = "Tipo Documento"
        Me.SALD_DESCRIPCION_DOCUMENTO.Name = "SALD_DESCRIPCION_DOCUMENTO"
        Me.SALD_DESCRIPCION_DOCUMENTO.ReadOnly = True
        Me.SALD_DESCRIPCION_DOCUMENTO.Width = 200
        '
        'SALD_NUMERO_DOCTO
        '
        Me.SALD_NUMERO_DOCTO.DataPropertyName = "SALD_NUMERO_DOCTO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.SALD_NUMERO_DOCTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.SALD_NUMERO_DOCTO.HeaderText = "N° Documento"
        Me.SALD_NUMERO_DOCTO.Name = "SALD_NUMERO_DOCTO"
        Me.SALD_NUMERO_DOCTO.ReadOnly = True
        Me.SALD_NUMERO_DOCTO.Width = 80
        '
        'SALD_FECHA_EMISION
        '
        Me.SALD_FECHA_EMISION.DataPropertyName = "SALD_FECHA_EMISION"
        Me.SALD_FECHA_EMISION.HeaderText = "Fecha Emisión"
        Me.SALD_FECHA_EMISION.Name = "SALD_FECHA_EMISION"
        Me.SALD_FECHA_EMISION.ReadOnly = True
        Me.SALD_FECHA_EMISION.Width = 80
        '
        'SALD_FECHA_VENCIMIENTO
        '
        Me.SALD_FECHA_VENCIMIENTO.DataPropertyName = "SALD_FECHA_VENCIMIENTO"
        Me.SALD_FECHA_VENCIMIENTO.HeaderText = "Fecha Vcto."
        Me.SALD_FECHA_VENCIMIENTO.Name = "SALD_FECHA_VENCIMIENTO"
        Me.SALD_FECHA_VENCIMIENTO.ReadOnly = True
        Me.SALD_FECHA_VENCIMIENTO.Width = 80
        '
        'Prorroga
        '
        Me.Prorroga.DataPropertyName = "SALD_FECHA_PRORROGA"
        Me.Prorroga.HeaderText = "Fecha Prorroga"
        Me.Prorroga.Name = "Prorroga"
        '
        'SALD_MONTO
        '
        Me.SALD_MONTO.DataPropertyName = "SALD_MONTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N0"
        Me.SALD_MONTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.SALD_MONTO.HeaderText = "Total"
        Me.SALD_MONTO.Name = "SALD_MONTO"
        Me.SALD_MONTO.ReadOnly = True
        '
        'SALD_MONTO_PAGO
        '
        Me.SALD_MONTO_PAGO.DataPropertyName = "SALD_MONTO_PAGO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        Me.SALD_MONTO_PAGO.DefaultCellStyle = DataGridViewCellStyle5
        Me.SALD_MONTO_PAGO.HeaderText = "Monto Liquida"
        Me.SALD_MONTO_PAGO.Name = "SALD_MONTO_PAGO"
        Me.SALD_MONTO_PAGO.ReadOnly = True
        '
        'SALD_LIQUIDA
        '
        Me.SALD_LIQUIDA.DataPropertyName = "SALD_LIQUIDA"
        Me.SALD_LIQUIDA.HeaderText = "Liquida"
        Me.SALD_LIQUIDA.Name = "SALD_LIQUIDA"
        Me.SALD_LIQUIDA.Width = 60
        '
        'SALD_ID
        '
        Me.SALD_ID.DataPropertyName = "SALD_ID"
        Me.SALD_ID.HeaderText = "SALD_ID"
        Me.SALD_ID.Name = "SALD_ID"
        Me.SALD_ID.Visible = False
        '
        'PROD_ID
        '
        Me.PROD_ID.DataPropertyName = "PROD_ID"
        Me.PROD_ID.HeaderText = "PROD_ID"
        Me.PROD_ID.Name = "PROD_ID"
        Me.PROD_ID.Visible = False
        '
        'SALD_PRORROGA
        '
        Me.SALD_PRORROGA.DataPropertyName = "SALD_PRORROGA"
        Me.SALD_PRORROGA.HeaderText = "SALD_PRORROGA"
        Me.SALD_PRORROGA.Name = "SALD_PRORROGA"
        Me.SALD_PRORROGA.Visible = False
        '
        'SALD_TIPO_DOCUMENTO
        '
        Me.SALD_TIPO_DOCUMENTO.DataPropertyName = "SALD_TIPO_DOCUMENTO"
        Me.SALD_TIPO_DOCUMENTO.HeaderText = "SALD_TIPO_DOCUMENTO"
        Me.SALD_TIPO_DOCUMENTO.Name = "SALD_TIPO_DOCUMENTO"
        Me.SALD_TIPO_DOCUMENTO.Visible = False
        '
        'cmdProrroga
        '
        Me.cmdProrroga.Location = New System.Drawing.Point(118, 321)
        Me.cmdProrroga.Name = "cmdProrroga"
        Me.cmdProrroga.Size = New System.Drawing.Size(75, 23)
        Me.cmdProrroga.TabIndex = 27
        Me.cmdProrroga.Text = "Prorroga"
        Me.cmdProrroga.UseVisualStyleBackColor = True
        '
        'cmdCuotas
        '
        Me.cmdCuotas.Location = New System.Drawing.Point(24, 321)
        Me.cmdCuotas.Name = "cmdCuotas"
        Me.cmdCuotas.Size = New System.Drawing.Size(75, 23)
        Me.cmdCuotas.TabIndex = 26
        Me.cmdCuotas.Text = "Cuotas"
        Me.cmdCuotas.UseVisualStyleBackColor = True
        '
        'tabCargos
        '
        Me.tabCargos.Controls.Add(Me.dgvCargos)
        Me.tabCargos.Location = New System.Drawing.Point(4, 25)
        Me.tabCargos.Name = "tabCargos"
        Me.tabCargos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCargos.Size = New System.Drawing.Size(885, 353)
        Me.tabCargos.TabIndex = 1
        Me.tabCargos.Text = "Cargos"
        Me.tabCargos.UseVisualStyleBackColor = True
        '
        'dgvCargos
        '
        Me.dgvCargos.AllowUserToAddRows = False
        Me.dgvCargos.AllowUserToDeleteRows = False
        Me.dgvCargos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCargos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCargos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCargos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MCAD_DESCRIPCIONC, Me.CalculoC, Me.MCAD_VALORC, Me.MCAD_PORCENTAJEC, Me.LICA_TOTALC, Me.LICA_NRO_DOCTOC, Me.LICA_LIQUIDAC, Me.MCAD_IND_TIPO_CALCULOC, Me.MCAD_IDC, Me.LICAD_IDC})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCargos.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvCargos.Location = New System.Drawing.Point(4, 6)
        Me.dgvCargos.MultiSelect = False
        Me.dgvCargos.Name = "dgvCargos"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCargos.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvCargos.RowHeadersVisible = False
        Me.dgvCargos.Size = New System.Drawing.Size(874, 309)
        Me.dgvCargos.TabIndex = 131
        '
        'tabAbonos
        '
        Me.tabAbonos.Controls.Add(Me.dgvAbonos)
        Me.tabAbonos.Location = New System.Drawing.Point(4, 25)
        Me.tabAbonos.Name = "tabAbonos"
        Me.tabAbonos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbonos.Size = New System.Drawing.Size(885, 353)
        Me.tabAbonos.TabIndex = 2
        Me.tabAbonos.Text = "Abonos"
        Me.tabAbonos.UseVisualStyleBackColor = True
        '
        'dgvAbonos
        '
        Me.dgvAbonos.AllowUserToAddRows = False
        Me.dgvAbonos.AllowUserToDeleteRows = False
        Me.dgvAbonos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAbonos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvAbonos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAbonos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MCAD_DESCRIPCIONA, Me.CalculoA, Me.MCAD_VALORA, Me.MCAD_PORCENTAJEA, Me.LICA_TOTALA, Me.LICA_NRO_DOCTOA, Me.LICA_LIQUIDAA, Me.MCAD_IND_TIPO_CALCULOA, Me.MCAD_IDA, Me.LICAD_IDA})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAbonos.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvAbonos.Location = New System.Drawing.Point(4, 6)
        Me.dgvAbonos.MultiSelect = False
        Me.dgvAbonos.Name = "dgvAbonos"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAbonos.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvAbonos.RowHeadersVisible = False
        Me.dgvAbonos.Size = New System.Drawing.Size(874, 309)
        Me.dgvAbonos.TabIndex = 132
        '
        'cmdBuscarCooper
        '
        Me.cmdBuscarCooper.Image = CType(resources.GetObject("cmdBuscarCooper.Image"), System.Drawing.Image)
        Me.cmdBuscarCooper.Location = New System.Drawing.Point(150, 41)
        Me.cmdBuscarCooper.Name = "cmdBuscarCooper"
        Me.cmdBuscarCooper.Size = New System.Drawing.Size(22, 22)
        Me.cmdBuscarCooper.TabIndex = 130
        Me.cmdBuscarCooper.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(25, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Razón Social"
        '
        'txtRazonSocial
        '
        Me.txtRazonSocial.Location = New System.Drawing.Point(101, 94)
        Me.txtRazonSocial.MaxLength = 60
        Me.txtRazonSocial.Name = "txtRazonSocial"
        Me.txtRazonSocial.ReadOnly = True
        Me.txtRazonSocial.Size = New System.Drawing.Size(374, 20)
        Me.txtRazonSocial.TabIndex = 20
        Me.txtRazonSocial.Text = "000000000000000000000000000000000000000000000000000000000000"
        '
        'lblRut
        '
        Me.lblRut.AutoSize = True
        Me.lblRut.ForeColor = System.Drawing.Color.Black
        Me.lblRut.Location = New System.Drawing.Point(71, 71)
        Me.lblRut.Name = "lblRut"
        Me.lblRut.Size = New System.Drawing.Size(24, 13)
        Me.lblRut.TabIndex = 21
        Me.lblRut.Text = "Rut"
        '
        'txtrutCooper
        '
        Me.txtrutCooper.Location = New System.Drawing.Point(101, 68)
        Me.txtrutCooper.MaxLength = 10
        Me.txtrutCooper.Name = "txtrutCooper"
        Me.txtrutCooper.ReadOnly = True
        Me.txtrutCooper.Size = New System.Drawing.Size(81, 20)
        Me.txtrutCooper.TabIndex = 19
        Me.txtrutCooper.Text = "00000000-0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(36, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Cooperado"
        '
        'txtCodCooper
        '
        Me.txtCodCooper.Location = New System.Drawing.Point(101, 42)
        Me.txtCodCooper.MaxLength = 7
        Me.txtCodCooper.Name = "txtCodCooper"
        Me.txtCodCooper.Size = New System.Drawing.Size(50, 20)
        Me.txtCodCooper.TabIndex = 12
        Me.txtCodCooper.Text = "0000-00"
        '
        'gpbProrroga
        '
        Me.gpbProrroga.Controls.Add(Me.dtpFechaProrroga)
        Me.gpbProrroga.Controls.Add(Me.Label9)
        Me.gpbProrroga.Controls.Add(Me.btnCancelarProrroga)
        Me.gpbProrroga.Controls.Add(Me.btnLimpiarFecha)
        Me.gpbProrroga.Controls.Add(Me.btnAcepatarProrroga)
        Me.gpbProrroga.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gpbProrroga.Location = New System.Drawing.Point(349, 7)
        Me.gpbProrroga.Name = "gpbProrroga"
        Me.gpbProrroga.Size = New System.Drawing.Size(306, 108)
        Me.gpbProrroga.TabIndex = 134
        Me.gpbProrroga.TabStop = False
        Me.gpbProrroga.Text = "Prorroga"
        '
        'dtpFechaProrroga
        '
        Me.dtpFechaProrroga.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaProrroga.Location = New System.Drawing.Point(144, 34)
        Me.dtpFechaProrroga.Name = "dtpFechaProrroga"
        Me.dtpFechaProrroga.Size = New System.Drawing.Size(83, 20)
        Me.dtpFechaProrroga.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(70, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Nueva Fecha"
        '
        'btnCancelarProrroga
        '
        Me.btnCancelarProrroga.Location = New System.Drawing.Point(214, 71)
        Me.btnCancelarProrroga.Name = "btnCancelarProrroga"
        Me.btnCancelarProrroga.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelarProrroga.TabIndex = 2
        Me.btnCancelarProrroga.Text = "Cancelar"
        Me.btnCancelarProrroga.UseVisualStyleBackColor = True
        '
        'btnLimpiarFecha
        '
        Me.btnLimpiarFecha.Location = New System.Drawing.Point(105, 71)
        Me.btnLimpiarFecha.Name = "btnLimpiarFecha"
        Me.btnLimpiarFecha.Size = New System.Drawing.Size(103, 23)
        Me.btnLimpiarFecha.TabIndex = 1
        Me.btnLimpiarFecha.Text = "Limpiar Fecha"
        Me.btnLimpiarFecha.UseVisualStyleBackColor = True
        '
        'btnAcepatarProrroga
        '
        Me.btnAcepatarProrroga.Location = New System.Drawing.Point(24, 71)
        Me.btnAcepatarProrroga.Name = "btnAcepatarProrroga"
        Me.btnAcepatarProrroga.Size = New System.Drawing.Size(75, 23)
        Me.btnAcepatarProrroga.TabIndex = 0
        Me.btnAcepatarProrroga.Text = "Aceptar"
        Me.btnAcepatarProrroga.UseVisualStyleBackColor = True
        '
        'MCAD_DESCRIPCIONC
        '
        Me.MCAD_DESCRIPCIONC.DataPropertyName = "MCAD_DESCRIPCION"
        Me.MCAD_DESCRIPCIONC.HeaderText = "Descripción del Cargo"
        Me.MCAD_DESCRIPCIONC.Name = "MCAD_DESCRIPCIONC"
        Me.MCAD_DESCRIPCIONC.ReadOnly = True
        Me.MCAD_DESCRIPCIONC.Width = 235
        '
        'CalculoC
        '
        Me.CalculoC.DataPropertyName = "Calculo"
        Me.CalculoC.HeaderText = "Tipo calculo"
        Me.CalculoC.Name = "CalculoC"
        Me.CalculoC.ReadOnly = True
        Me.CalculoC.Width = 180
        '
        'MCAD_VALORC
        '
        Me.MCAD_VALORC.DataPropertyName = "MCAD_VALOR"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N0"
        Me.MCAD_VALORC.DefaultCellStyle = DataGridViewCellStyle12
        Me.MCAD_VALORC.HeaderText = "Valor"
        Me.MCAD_VALORC.Name = "MCAD_VALORC"
        Me.MCAD_VALORC.ReadOnly = True
        '
        'MCAD_PORCENTAJEC
        '
        Me.MCAD_PORCENTAJEC.DataPropertyName = "MCAD_PORCENTAJE"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.MCAD_PORCENTAJEC.DefaultCellStyle = DataGridViewCellStyle13
        Me.MCAD_PORCENTAJEC.HeaderText = "Porcentaje %"
        Me.MCAD_PORCENTAJEC.Name = "MCAD_PORCENTAJEC"
        Me.MCAD_PORCENTAJEC.ReadOnly = True
        '
        'LICA_TOTALC
        '
        Me.LICA_TOTALC.DataPropertyName = "LICA_TOTAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N0"
        Me.LICA_TOTALC.DefaultCellStyle = DataGridViewCellStyle14
        Me.LICA_TOTALC.HeaderText = "Total"
        Me.LICA_TOTALC.Name = "LICA_TOTALC"
        Me.LICA_TOTALC.ReadOnly = True
        '
        'LICA_NRO_DOCTOC
        '
        Me.LICA_NRO_DOCTOC.DataPropertyName = "LICA_NRO_DOCTO"
        Me.LICA_NRO_DOCTOC.HeaderText = "Nro Documento"
        Me.LICA_NRO_DOCTOC.Name = "LICA_NRO_DOCTOC"
        Me.LICA_NRO_DOCTOC.Width = 80
        '
        'LICA_LIQUIDAC
        '
        Me.LICA_LIQUIDAC.DataPropertyName = "LICA_LIQUIDA"
        Me.LICA_LIQUIDAC.HeaderText = "Liquida"
        Me.LICA_LIQUIDAC.Name = "LICA_LIQUIDAC"
        Me.LICA_LIQUIDAC.Width = 50
        '
        'MCAD_IND_TIPO_CALCULOC
        '
        Me.MCAD_IND_TIPO_CALCULOC.DataPropertyName = "MCAD_IND_TIPO_CALCULO"
        Me.MCAD_IND_TIPO_CALCULOC.HeaderText = "TpCalculo"
        Me.MCAD_IND_TIPO_CALCULOC.Name = "MCAD_IND_TIPO_CALCULOC"
        Me.MCAD_IND_TIPO_CALCULOC.Visible = False
        '
        'MCAD_IDC
        '
        Me.MCAD_IDC.DataPropertyName = "MCAD_ID"
        Me.MCAD_IDC.HeaderText = "ID"
        Me.MCAD_IDC.Name = "MCAD_IDC"
        Me.MCAD_IDC.Visible = False
        '
        'LICAD_IDC
        '
        Me.LICAD_IDC.DataPropertyName = "LICAD_ID"
        Me.LICAD_IDC.HeaderText = "Column2"
        Me.LICAD_IDC.Name = "LICAD_IDC"
        Me.LICAD_IDC.Visible = False
        '
        'MCAD_DESCRIPCIONA
        '
        Me.MCAD_DESCRIPCIONA.DataPropertyName = "MCAD_DESCRIPCION"
        Me.MCAD_DESCRIPCIONA.HeaderText = "Descripción del Abono"
        Me.MCAD_DESCRIPCIONA.Name = "MCAD_DESCRIPCIONA"
        Me.MCAD_DESCRIPCIONA.ReadOnly = True
        Me.MCAD_DESCRIPCIONA.Width = 235
        '
        'CalculoA
        '
        Me.CalculoA.DataPropertyName = "Calculo"
        Me.CalculoA.HeaderText = "Tipo calculo"
        Me.CalculoA.Name = "CalculoA"
        Me.CalculoA.ReadOnly = True
        Me.CalculoA.Width = 180
        '
        'MCAD_VALORA
        '
        Me.MCAD_VALORA.DataPropertyName = "MCAD_VALOR"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N0"
        Me.MCAD_VALORA.DefaultCellStyle = DataGridViewCellStyle24
        Me.MCAD_VALORA.HeaderText = "Valor"
        Me.MCAD_VALORA.Name = "MCAD_VALORA"
        Me.MCAD_VALORA.ReadOnly = True
        '
        'MCAD_PORCENTAJEA
        '
        Me.MCAD_PORCENTAJEA.DataPropertyName = "MCAD_PORCENTAJE"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N2"
        DataGridViewCellStyle25.NullValue = Nothing
        Me.MCAD_PORCENTAJEA.DefaultCellStyle = DataGridViewCellStyle25
        Me.MCAD_PORCENTAJEA.HeaderText = "Porcentaje %"
        Me.MCAD_PORCENTAJEA.Name = "MCAD_PORCENTAJEA"
        Me.MCAD_PORCENTAJEA.ReadOnly = True
        '
        'LICA_TOTALA
        '
        Me.LICA_TOTALA.DataPropertyName = "LICA_TOTAL"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "N0"
        Me.LICA_TOTALA.DefaultCellStyle = DataGridViewCellStyle26
        Me.LICA_TOTALA.HeaderText = "Total"
        Me.LICA_TOTALA.Name = "LICA_TOTALA"
        Me.LICA_TOTALA.ReadOnly = True
        '
        'LICA_NRO_DOCTOA
        '
        Me.LICA_NRO_DOCTOA.DataPropertyName = "LICA_NRO_DOCTO"
        Me.LICA_NRO_DOCTOA.HeaderText = "Nro Documento"
        Me.LICA_NRO_DOCTOA.Name = "LICA_NRO_DOCTOA"
        Me.LICA_NRO_DOCTOA.Width = 80
        '
        'LICA_LIQUIDAA
        '
        Me.LICA_LIQUIDAA.DataPropertyName = "LICA_LIQUIDA"
        Me.LICA_LIQUIDAA.HeaderText = "Liquida"
        Me.LICA_LIQUIDAA.Name = "LICA_LIQUIDAA"
        Me.LICA_LIQUIDAA.Width = 50
        '
        'MCAD_IND_TIPO_CALCULOA
        '
        Me.MCAD_IND_TIPO_CALCULOA.DataPropertyName = "MCAD_IND_TIPO_CALCULO"
        Me.MCAD_IND_TIPO_CALCULOA.HeaderText = "TPCalculo"
        Me.MCAD_IND_TIPO_CALCULOA.Name = "MCAD_IND_TIPO_CALCULOA"
        Me.MCAD_IND_TIPO_CALCULOA.Visible = False
        '
        'MCAD_IDA
        '
        Me.MCAD_IDA.DataPropertyName = "MCAD_ID"
        Me.MCAD_IDA.HeaderText = "ID"
        Me.MCAD_IDA.Name = "MCAD_IDA"
        Me.MCAD_IDA.Visible = False
        '
        'LICAD_IDA
        '
        Me.LICAD_IDA.DataPropertyName = "LICAD_ID"
        Me.LICAD_IDA.HeaderText = "Column2"
        Me.LICAD_IDA.Name = "LICAD_IDA"
        Me.LICAD_IDA.Visible = False
        '
        'ConfecLiquidacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(993, 577)
        Me.Controls.Add(Me.gpbProrroga)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "ConfecLiquidacion"
        Me.Text = "Confección Liquidaciones"
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabProduccion.ResumeLayout(False)
        CType(Me.dgvProduccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFacturas.ResumeLayout(False)
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCargos.ResumeLayout(False)
        CType(Me.dgvCargos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbonos.ResumeLayout(False)
        CType(Me.dgvAbonos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbProrroga.ResumeLayout(False)
        Me.gpbProrroga.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents txtQuincena As System.Windows.Forms.TextBox
    Friend WithEvents LblDescripcion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodCooper As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRazonSocial As System.Windows.Forms.TextBox
    Friend WithEvents lblRut As System.Windows.Forms.Label
    Friend WithEvents txtrutCooper As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarCooper As System.Windows.Forms.Button
    Friend WithEvents dgvCargos As System.Windows.Forms.DataGridView
    Friend WithEvents cmdCuotas As System.Windows.Forms.Button
    Friend WithEvents cmdProrroga As System.Windows.Forms.Button
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabFacturas As System.Windows.Forms.TabPage
    Friend WithEvents tabCargos As System.Windows.Forms.TabPage
    Friend WithEvents dgvFacturas As System.Windows.Forms.DataGridView
    Friend WithEvents tabAbonos As System.Windows.Forms.TabPage
    Friend WithEvents dgvAbonos As System.Windows.Forms.DataGridView
    Friend WithEvents tabProduccion As System.Windows.Forms.TabPage
    Friend WithEvents dgvProduccion As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTotLiquidacion As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotAbonos As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotCargos As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTotOtrosDoc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTotProduccion As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents gpbProrroga As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelarProrroga As System.Windows.Forms.Button
    Friend WithEvents btnLimpiarFecha As System.Windows.Forms.Button
    Friend WithEvents btnAcepatarProrroga As System.Windows.Forms.Button
    Friend WithEvents dtpFechaProrroga As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Seleccion As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SALD_DESCRIPCION_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_NUMERO_DOCTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_FECHA_EMISION As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_FECHA_VENCIMIENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prorroga As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_MONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_MONTO_PAGO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_LIQUIDA As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SALD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_PRORROGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SALD_TIPO_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Planta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Anticipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents APagar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_DESCRIPCIONC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalculoC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_VALORC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_PORCENTAJEC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_TOTALC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_NRO_DOCTOC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_LIQUIDAC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MCAD_IND_TIPO_CALCULOC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_IDC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICAD_IDC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_DESCRIPCIONA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalculoA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_VALORA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_PORCENTAJEA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_TOTALA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_NRO_DOCTOA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICA_LIQUIDAA As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MCAD_IND_TIPO_CALCULOA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCAD_IDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LICAD_IDA As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
