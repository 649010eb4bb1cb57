Imports SelvaTec

''' <summary>The start: login behind the licence check, and the main menu that opens every form.</summary>
Public Class InicioTests
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    ''' <summary>
    ''' Only fills in the two fields; nothing is checked until the test presses cmdAceptar.
    ''' </summary>
    Private Function Ingresar(ByVal Usuario As String, ByVal Password As String) As ControlAcceso
        Dim Acceso As New ControlAcceso
        Acceso.txtUsuario.Text = Usuario
        Acceso.txtPassword.Text = Password
        Return Acceso
    End Function

    <Fact>
    Public Sub LoginPasaYMenuListaSistemas()
        Dim Acceso As ControlAcceso = Ingresar("admin", "admin")
        ' A correct login must pass without any message; every message shown during the click is
        ' collected here.
        Dim textos = Mensajes(Sub() Pulsar(Acceso.cmdAceptar))
        Assert.Empty(textos)
        Assert.Equal(DialogResult.OK, Acceso.DialogResult)
        ' A successful login leaves the user id in grl_IdUsuario, in the same case as it was
        ' typed.
        Assert.Equal("admin", grl_IdUsuario)
        ' The menu is the project's default instance, so the test reads the form that the login
        ' showed rather than a new one.
        Dim Menu As MenuPrincipal = SelvaTec.My.MyProject.Forms.MenuPrincipal
        Assert.True(Menu.Visible)
        ' Column 2 of grdSistema holds each system's name, and every row is read so that both
        ' systems can be looked for.
        Dim Sistemas = Enumerable.Range(0, Menu.grdSistema.Rows.Count).Select(Function(i) CStr(Menu.grdSistema.Item(2, i).Value)).ToList()
        Assert.Contains("SelvaTec", Sistemas)
        Assert.Contains("AlmeRio", Sistemas)
        ' Cerrar is set before the menu is closed, and the close is run with "No" passed to
        ' Mensajes; the close must produce no messages.
        Cerrar = True
        Assert.Empty(Mensajes(Sub() Menu.Close(), "No"))
    End Sub

    <Fact>
    Public Sub PasswordErradaRechazada()
        ' The user is typed in a different case than the successful login, with the wrong
        ' password, and exactly one "Acceso Denegado." is expected.
        Dim Acceso As ControlAcceso = Ingresar("ADMIN", "otra")
        Dim textos = Mensajes(Sub() Pulsar(Acceso.cmdAceptar))
        Assert.Equal({"Acceso Denegado."}, textos)
        ' The dialog must not return OK, so the login does not go on.
        Assert.NotEqual(DialogResult.OK, Acceso.DialogResult)
    End Sub

    ''' <summary>When the systems cannot be listed (here a damaged image), the menu says why and
    ''' closes instead of staying open and empty.</summary>
    <Fact>
    Public Sub MenuQueNoPuedeListarSistemasSeCierra()
        Dim Menu As MenuPrincipal = MenuIngresado()
        ' The original image value is kept so the Finally block can restore it, because the
        ' database is built once and shared by every test in the run.
        Dim Original As Object = Consulta("SELECT SIST_URL_IMAGEN FROM SISTEMA WHERE SIST_ID_SISTEMA = 'AlmeRio'").Rows(0)(0)
        Dim Imagen As String = grl_DirImagenes & "danada.gif"
        ' A file that holds text instead of an image makes loading AlmeRio's picture fail while
        ' the systems are listed.
        IO.File.WriteAllText(Imagen, "no es una imagen")
        Consulta("UPDATE SISTEMA SET SIST_URL_IMAGEN = 'danada.gif' WHERE SIST_ID_SISTEMA = 'AlmeRio'")
        Try
            ' Reloading must show exactly one message and leave the menu disposed.
            Assert.Single(Mensajes(Sub() Menu.Recargar.PerformClick()))
            Assert.True(Menu.IsDisposed)
        Finally
            ' The restore runs even when an assert fails, so later tests see AlmeRio's original
            ' image, and the damaged file is removed.
            Consulta("UPDATE SISTEMA SET SIST_URL_IMAGEN = ? WHERE SIST_ID_SISTEMA = 'AlmeRio'", Original)
            IO.File.Delete(Imagen)
        End Try
    End Sub

    <Fact>
    Public Sub MenuAbreCadaFormulario()
        Dim Menu As MenuPrincipal = MenuIngresado()
        Dim Abiertos As New List(Of String)
        ' For each system in cboSistemas, every one of its menu options is clicked, and each
        ' option must open an MDI child whose type name equals the item's name.
        For Sistema As Integer = 0 To Menu.cboSistemas.Items.Count - 1
            For Each Item As ToolStripMenuItem In Opciones(Menu, Sistema)
                Assert.Empty(Mensajes(Sub() Item.PerformClick()))
                ' The full name, including its namespace, is recorded so that the count below
                ' counts forms from both systems separately.
                Abiertos.Add(Menu.ActiveMdiChild.GetType().FullName)
                Assert.Equal(Item.Name, Menu.ActiveMdiChild.GetType().Name)
                ' Leaving a period field validates it (as coded, a yyyy-MM text is refused once).
                Mensajes(Sub() Menu.ActiveMdiChild.Dispose())
            Next
        Next
        ' 22 distinct forms across all systems: adding or removing a menu option changes this
        ' number.
        Assert.Equal(22, Abiertos.Distinct().Count())
        Assert.Contains("SelvaTec.MantPais", Abiertos)
        Assert.Contains("AlmeRio.ConfecLiquidacion", Abiertos)
    End Sub
End Class
