<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvioCoperados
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
    Me.txtQuincena = New System.Windows.Forms.TextBox()
    Me.txtPeriodo = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'txtQuincena
    '
    Me.txtQuincena.Location = New System.Drawing.Point(200, 55)
    Me.txtQuincena.MaxLength = 1
    Me.txtQuincena.Name = "txtQuincena"
    Me.txtQuincena.Size = New System.Drawing.Size(18, 20)
    Me.txtQuincena.TabIndex = 12
    Me.txtQuincena.Text = "0"
    '
    'txtPeriodo
    '
    Me.txtPeriodo.Location = New System.Drawing.Point(61, 54)
    Me.txtPeriodo.MaxLength = 6
    Me.txtPeriodo.Name = "txtPeriodo"
    Me.txtPeriodo.Size = New System.Drawing.Size(50, 20)
    Me.txtPeriodo.TabIndex = 11
    Me.txtPeriodo.Text = "0000-00"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(122, 58)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(73, 13)
    Me.Label2.TabIndex = 10
    Me.Label2.Text = "Nro Quincena"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(10, 57)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(43, 13)
    Me.Label1.TabIndex = 9
    Me.Label1.Text = "Periodo"
    '
    'btnCancelar
    '
    Me.btnCancelar.Location = New System.Drawing.Point(131, 97)
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
    Me.btnCancelar.TabIndex = 8
    Me.btnCancelar.Text = "Cancelar"
    Me.btnCancelar.UseVisualStyleBackColor = True
    '
    'btnAceptar
    '
    Me.btnAceptar.Location = New System.Drawing.Point(32, 97)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
    Me.btnAceptar.TabIndex = 7
    Me.btnAceptar.Text = "Aceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'EnvioCoperados
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(228, 124)
    Me.Controls.Add(Me.txtQuincena)
    Me.Controls.Add(Me.txtPeriodo)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnCancelar)
    Me.Controls.Add(Me.btnAceptar)
    Me.Name = "EnvioCoperados"
    Me.Text = "Notificación Cooperados"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtQuincena As System.Windows.Forms.TextBox
  Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnCancelar As System.Windows.Forms.Button
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
