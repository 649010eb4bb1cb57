<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuPrincipal
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MenuPrincipal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Recargar = New System.Windows.Forms.ToolStripButton()
        Me.CambioPWD = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CerrarFormularios = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Calculadora = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Salir = New System.Windows.Forms.ToolStripButton()
        Me.cboSistemas = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.m_admin = New System.Windows.Forms.MenuStrip()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboEmpresa = New System.Windows.Forms.ComboBox()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboSucursal = New System.Windows.Forms.ComboBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.cmdCloseLeft = New System.Windows.Forms.Button()
        Me.menuLateral = New System.Windows.Forms.TreeView()
        Me.buttonLeftClose = New System.Windows.Forms.Button()
        Me.labelLeft = New System.Windows.Forms.Label()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.grdSistema = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolStrip.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        CType(Me.grdSistema, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintPreviewToolStripButton, Me.Recargar, Me.CambioPWD, Me.ToolStripSeparator3, Me.CerrarFormularios, Me.ToolStripSeparator2, Me.Calculadora, Me.HelpToolStripButton, Me.ToolStripSeparator4, Me.Salir, Me.cboSistemas})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(992, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.Text = "Menu Lateral"
        '
        'Recargar
        '
        Me.Recargar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Recargar.Image = CType(resources.GetObject("Recargar.Image"), System.Drawing.Image)
        Me.Recargar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Recargar.Name = "Recargar"
        Me.Recargar.Size = New System.Drawing.Size(23, 22)
        Me.Recargar.Text = "Actualizar"
        '
        'CambioPWD
        '
        Me.CambioPWD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CambioPWD.Image = CType(resources.GetObject("CambioPWD.Image"), System.Drawing.Image)
        Me.CambioPWD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CambioPWD.Name = "CambioPWD"
        Me.CambioPWD.Size = New System.Drawing.Size(23, 22)
        Me.CambioPWD.Text = "Cambiar Clave de Acceso"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'CerrarFormularios
        '
        Me.CerrarFormularios.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CerrarFormularios.Image = CType(resources.GetObject("CerrarFormularios.Image"), System.Drawing.Image)
        Me.CerrarFormularios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CerrarFormularios.Name = "CerrarFormularios"
        Me.CerrarFormularios.Size = New System.Drawing.Size(23, 22)
        Me.CerrarFormularios.Text = "Cerrar Todos los Formularios"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Calculadora
        '
        Me.Calculadora.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Calculadora.Image = CType(resources.GetObject("Calculadora.Image"), System.Drawing.Image)
        Me.Calculadora.ImageTransparentColor = System.Drawing.Color.Black
        Me.Calculadora.Name = "Calculadora"
        Me.Calculadora.Size = New System.Drawing.Size(23, 22)
        Me.Calculadora.Text = "Calculadora"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Ayuda"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'Salir
        '
        Me.Salir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Salir.Image = CType(resources.GetObject("Salir.Image"), System.Drawing.Image)
        Me.Salir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Salir.Name = "Salir"
        Me.Salir.Size = New System.Drawing.Size(23, 22)
        Me.Salir.Text = "Salir"
        '
        'cboSistemas
        '
        Me.cboSistemas.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cboSistemas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSistemas.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.cboSistemas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSistemas.Name = "cboSistemas"
        Me.cboSistemas.Size = New System.Drawing.Size(200, 25)
        Me.cboSistemas.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Splitter1.Location = New System.Drawing.Point(0, 49)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 404)
        Me.Splitter1.TabIndex = 10
        Me.Splitter1.TabStop = False
        '
        'm_admin
        '
        Me.m_admin.Location = New System.Drawing.Point(0, 0)
        Me.m_admin.Name = "m_admin"
        Me.m_admin.Size = New System.Drawing.Size(992, 24)
        Me.m_admin.TabIndex = 12
        Me.m_admin.Text = "MenuStrip1"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboEmpresa)
        Me.Panel1.Controls.Add(Me.lblUsuario)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cboSucursal)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(2, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(990, 25)
        Me.Panel1.TabIndex = 0
        '
        'cboEmpresa
        '
        Me.cboEmpresa.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboEmpresa.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpresa.FormattingEnabled = True
        Me.cboEmpresa.Location = New System.Drawing.Point(63, 1)
        Me.cboEmpresa.Name = "cboEmpresa"
        Me.cboEmpresa.Size = New System.Drawing.Size(336, 21)
        Me.cboEmpresa.TabIndex = 6
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblUsuario.Location = New System.Drawing.Point(801, 4)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(54, 13)
        Me.lblUsuario.TabIndex = 5
        Me.lblUsuario.Text = "Usuario:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label3.Location = New System.Drawing.Point(754, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Usuario:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(405, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Sucursal:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Empresa:"
        '
        'cboSucursal
        '
        Me.cboSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSucursal.FormattingEnabled = True
        Me.cboSucursal.Location = New System.Drawing.Point(462, 1)
        Me.cboSucursal.Name = "cboSucursal"
        Me.cboSucursal.Size = New System.Drawing.Size(269, 21)
        Me.cboSucursal.TabIndex = 1
        '
        'Splitter3
        '
        Me.Splitter3.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(2, 426)
        Me.Splitter3.MinExtra = 2
        Me.Splitter3.MinSize = 2
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(990, 2)
        Me.Splitter3.TabIndex = 1
        Me.Splitter3.TabStop = False
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.cmdCloseLeft)
        Me.PanelLeft.Controls.Add(Me.menuLateral)
        Me.PanelLeft.Controls.Add(Me.buttonLeftClose)
        Me.PanelLeft.Controls.Add(Me.labelLeft)
        Me.PanelLeft.Controls.Add(Me.Splitter2)
        Me.PanelLeft.Controls.Add(Me.grdSistema)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.PanelLeft.Location = New System.Drawing.Point(2, 49)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(272, 377)
        Me.PanelLeft.TabIndex = 17
        '
        'cmdCloseLeft
        '
        Me.cmdCloseLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseLeft.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.cmdCloseLeft.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.cmdCloseLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCloseLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseLeft.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCloseLeft.Location = New System.Drawing.Point(248, 1)
        Me.cmdCloseLeft.Name = "cmdCloseLeft"
        Me.cmdCloseLeft.Size = New System.Drawing.Size(21, 21)
        Me.cmdCloseLeft.TabIndex = 27
        Me.cmdCloseLeft.Text = "X"
        Me.cmdCloseLeft.UseVisualStyleBackColor = False
        '
        'menuLateral
        '
        Me.menuLateral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.menuLateral.Location = New System.Drawing.Point(0, 22)
        Me.menuLateral.Name = "menuLateral"
        Me.menuLateral.Size = New System.Drawing.Size(272, 330)
        Me.menuLateral.TabIndex = 26
        '
        'buttonLeftClose
        '
        Me.buttonLeftClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonLeftClose.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.buttonLeftClose.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.buttonLeftClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonLeftClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonLeftClose.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.buttonLeftClose.Location = New System.Drawing.Point(-358, 0)
        Me.buttonLeftClose.Name = "buttonLeftClose"
        Me.buttonLeftClose.Size = New System.Drawing.Size(21, 21)
        Me.buttonLeftClose.TabIndex = 24
        Me.buttonLeftClose.Text = "X"
        Me.buttonLeftClose.UseVisualStyleBackColor = False
        '
        'labelLeft
        '
        Me.labelLeft.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.labelLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLeft.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.labelLeft.Location = New System.Drawing.Point(0, 0)
        Me.labelLeft.Name = "labelLeft"
        Me.labelLeft.Size = New System.Drawing.Size(272, 22)
        Me.labelLeft.TabIndex = 25
        Me.labelLeft.Text = "Menú Lateral"
        Me.labelLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 352)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(272, 2)
        Me.Splitter2.TabIndex = 9
        Me.Splitter2.TabStop = False
        '
        'grdSistema
        '
        Me.grdSistema.AllowUserToAddRows = False
        Me.grdSistema.AllowUserToDeleteRows = False
        Me.grdSistema.AllowUserToResizeColumns = False
        Me.grdSistema.AllowUserToResizeRows = False
        Me.grdSistema.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdSistema.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSistema.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.grdSistema.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSistema.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSistema.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSistema.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column4})
        Me.grdSistema.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grdSistema.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdSistema.Location = New System.Drawing.Point(0, 354)
        Me.grdSistema.MultiSelect = False
        Me.grdSistema.Name = "grdSistema"
        Me.grdSistema.ReadOnly = True
        Me.grdSistema.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSistema.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSistema.RowHeadersVisible = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.GhostWhite
        Me.grdSistema.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdSistema.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSistema.ShowCellErrors = False
        Me.grdSistema.ShowCellToolTips = False
        Me.grdSistema.ShowEditingIcon = False
        Me.grdSistema.ShowRowErrors = False
        Me.grdSistema.Size = New System.Drawing.Size(272, 23)
        Me.grdSistema.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.FillWeight = 40.60914!
        Me.Column1.HeaderText = "Imagen"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 49
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn1.FillWeight = 159.3909!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Sistema"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 65
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn2.HeaderText = "ID_Sistema"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'Column4
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "strConexion"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "I:\Download\Html Help WorkShop\Manual Html Help WorkShop.chm"
        '
        'MenuPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(992, 453)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.m_admin)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.m_admin
        Me.Name = "MenuPrincipal"
        Me.Text = "ERP GDMaster"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelLeft.ResumeLayout(False)
        CType(Me.grdSistema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Calculadora As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents m_admin As System.Windows.Forms.MenuStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboSucursal As System.Windows.Forms.ComboBox
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Private WithEvents buttonLeftClose As System.Windows.Forms.Button
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents grdSistema As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Private WithEvents cmdCloseLeft As System.Windows.Forms.Button
    Private WithEvents menuLateral As System.Windows.Forms.TreeView
    Private WithEvents labelLeft As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CerrarFormularios As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Salir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Recargar As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboSistemas As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CambioPWD As System.Windows.Forms.ToolStripButton

End Class
