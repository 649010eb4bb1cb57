<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAcceso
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlAcceso))
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelFolio = New System.Windows.Forms.Panel()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.lblRUT = New System.Windows.Forms.Label()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.lblDerechos = New System.Windows.Forms.Label()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFolio.SuspendLayout()
        Me.SuspendLayout()
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.InitialImage = Nothing
        Me.Image1.Location = New System.Drawing.Point(12, 4)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(160, 121)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 7
        Me.Image1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(1, 131)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(655, 299)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'PanelFolio
        '
        Me.PanelFolio.BackColor = System.Drawing.Color.Transparent
        Me.PanelFolio.Controls.Add(Me.lblEmpresa)
        Me.PanelFolio.Controls.Add(Me.lblDireccion)
        Me.PanelFolio.Controls.Add(Me.lblRUT)
        Me.PanelFolio.Controls.Add(Me.cmdCancelar)
        Me.PanelFolio.Controls.Add(Me.cmdAceptar)
        Me.PanelFolio.Controls.Add(Me.lblVersion)
        Me.PanelFolio.Controls.Add(Me.Label1)
        Me.PanelFolio.Controls.Add(Me.txtPassword)
        Me.PanelFolio.Controls.Add(Me.lblUsuario)
        Me.PanelFolio.Controls.Add(Me.txtUsuario)
        Me.PanelFolio.Location = New System.Drawing.Point(170, 152)
        Me.PanelFolio.Name = "PanelFolio"
        Me.PanelFolio.Size = New System.Drawing.Size(305, 256)
        Me.PanelFolio.TabIndex = 11
        '
        'lblEmpresa
        '
        Me.lblEmpresa.BackColor = System.Drawing.Color.Transparent
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblEmpresa.Location = New System.Drawing.Point(-125, 169)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(556, 19)
        Me.lblEmpresa.TabIndex = 21
        Me.lblEmpresa.Text = "Empresa Modelo SpA"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDireccion
        '
        Me.lblDireccion.BackColor = System.Drawing.Color.Transparent
        Me.lblDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDireccion.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDireccion.Location = New System.Drawing.Point(-75, 184)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(460, 19)
        Me.lblDireccion.TabIndex = 20
        Me.lblDireccion.Text = "Calle Falsa 123, Ciudad Ejemplo "
        Me.lblDireccion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRUT
        '
        Me.lblRUT.BackColor = System.Drawing.Color.Transparent
        Me.lblRUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRUT.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRUT.Location = New System.Drawing.Point(-75, 199)
        Me.lblRUT.Name = "lblRUT"
        Me.lblRUT.Size = New System.Drawing.Size(460, 19)
        Me.lblRUT.TabIndex = 19
        Me.lblRUT.Text = "www.empresamodelo.example"
        Me.lblRUT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.cmdCancelar.Location = New System.Drawing.Point(166, 134)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(91, 23)
        Me.cmdCancelar.TabIndex = 18
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.cmdAceptar.Location = New System.Drawing.Point(50, 134)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(91, 23)
        Me.cmdAceptar.TabIndex = 17
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(-72, 231)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(457, 19)
        Me.lblVersion.TabIndex = 15
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(74, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtPassword.Location = New System.Drawing.Point(143, 103)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(84, 20)
        Me.txtPassword.TabIndex = 13
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.BackColor = System.Drawing.Color.Transparent
        Me.lblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Location = New System.Drawing.Point(85, 76)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(50, 13)
        Me.lblUsuario.TabIndex = 12
        Me.lblUsuario.Text = "Usuario"
        '
        'txtUsuario
        '
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtUsuario.Location = New System.Drawing.Point(143, 73)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(84, 20)
        Me.txtUsuario.TabIndex = 11
        '
        'lblDerechos
        '
        Me.lblDerechos.BackColor = System.Drawing.Color.Transparent
        Me.lblDerechos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDerechos.Location = New System.Drawing.Point(158, 450)
        Me.lblDerechos.Name = "lblDerechos"
        Me.lblDerechos.Size = New System.Drawing.Size(366, 34)
        Me.lblDerechos.TabIndex = 16
        Me.lblDerechos.Text = "2013 - Empresa Modelo SpA.  Todos los derechos reservados"
        Me.lblDerechos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ControlAcceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(668, 511)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDerechos)
        Me.Controls.Add(Me.PanelFolio)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ControlAcceso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Control de Acceso"
        Me.TransparencyKey = System.Drawing.Color.CornflowerBlue
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFolio.ResumeLayout(False)
        Me.PanelFolio.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelFolio As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Private WithEvents lblDerechos As System.Windows.Forms.Label
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Private WithEvents lblRUT As System.Windows.Forms.Label
    Private WithEvents lblEmpresa As System.Windows.Forms.Label
    Private WithEvents lblDireccion As System.Windows.Forms.Label

End Class
