Imports SelvaTec

''' <summary>The start: login behind the licence check, and the main menu that opens every form.</summary>
Public Class InicioTests
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    Private Function Ingresar(ByVal Usuario As String, ByVal Password As String) As ControlAcceso
        Dim Acceso As New ControlAcceso
        Acceso.txtUsuario.Text = Usuario
        Acceso.txtPassword.Text = Password
        Return Acceso
    End Function

    <Fact>
    Public Sub LoginPasaYMenuListaSistemas()
        Dim Acceso As ControlAcceso = Ingresar("admin", "admin")
        Dim textos = Mensajes(Sub() Pulsar(Acceso.cmdAceptar))
        Assert.Empty(textos)
        Assert.Equal(DialogResult.OK, Acceso.DialogResult)
        Assert.Equal("admin", grl_IdUsuario)
        Dim Menu As MenuPrincipal = SelvaTec.My.MyProject.Forms.MenuPrincipal
        Assert.True(Menu.Visible)
        Dim Sistemas = Enumerable.Range(0, Menu.grdSistema.Rows.Count).Select(Function(i) CStr(Menu.grdSistema.Item(2, i).Value)).ToList()
        Assert.Contains("SelvaTec", Sistemas)
        Assert.Contains("AlmeRio", Sistemas)
        Cerrar = True
        Assert.Empty(Mensajes(Sub() Menu.Close(), "No"))
    End Sub

    <Fact>
    Public Sub PasswordErradaRechazada()
        Dim Acceso As ControlAcceso = Ingresar("ADMIN", "otra")
        Dim textos = Mensajes(Sub() Pulsar(Acceso.cmdAceptar))
        Assert.Equal({"Acceso Denegado."}, textos)
        Assert.NotEqual(DialogResult.OK, Acceso.DialogResult)
    End Sub
End Class
