Imports System.ComponentModel
Imports SelvaTec

''' <summary>Users, profiles, permissions, password, company report and search windows, each opened from
''' the main menu and used as a user does.</summary>
Public Class SeguridadTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so Preparar runs before every test in this class.
    ''' </summary>
    Public Sub New()
        Instalacion.Preparar()
    End Sub

#Region "Como lo usa un usuario"
    ' Mensajes answers each message box with its first button: Yes to a question, OK to a notice.
    Private Shared Function Ingresar(ByVal usuario As String, ByVal clave As String) As MenuPrincipal
        ' Entrar hands back the texts of the messages shown while logging in, so an empty list
        ' means the login went through without a notice.
        Assert.Empty(Entrar(usuario, clave))
        ' The menu returned is the My.Forms default instance that the tests then drive.
        Return SelvaTec.My.MyProject.Forms.MenuPrincipal
    End Function

    ''' <summary>Closes the main menu and its windows; a notice they show on closing is answered.</summary>
    Private Shared Sub Salir(ByVal Menu As MenuPrincipal)
        ' The flag is set before the menu closes, and the close runs inside Mensajes so that a box
        ' raised by the menu or its children is answered rather than left waiting.
        Cerrar = True
        Mensajes(Sub() Menu.Close())
    End Sub

    ''' <summary>Other tests find the administrator logged in.</summary>
    Private Shared Sub VolverAdmin()
        Salir(Ingresar("admin", "admin"))
    End Sub

    ''' <summary>Clicks SelvaTec in the systems list: its menu takes the menu bar.</summary>
    Private Shared Sub ElegirSelvaTec(ByVal Menu As MenuPrincipal)
        ' Column 2 holds the system name. The loop does not stop at a match, so every row named
        ' SelvaTec is clicked.
        For i As Integer = 0 To Menu.grdSistema.Rows.Count - 1
            If CStr(Menu.grdSistema.Item(2, i).Value) = "SelvaTec" Then
                ' The current cell is moved to the same column and row that the event arguments
                ' carry, so the click handler sees a consistent cell.
                Menu.grdSistema.CurrentCell = Menu.grdSistema.Item(1, i)
                Evento(Menu.grdSistema, "OnCellClick", New DataGridViewCellEventArgs(1, i))
            End If
        Next
    End Sub

    ''' <summary>Double-clicks the row whose first cell is valor.</summary>
    Private Shared Sub Elegir(ByVal g As DataGridView, ByVal valor As String)
        ' First throws when no row has that value, which fails the test at this point.
        Dim fila As DataGridViewRow = g.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = valor)
        ' Both the current cell and the selection are set to this row before the double-click
        ' event is raised.
        g.CurrentCell = fila.Cells(0)
        fila.Selected = True
        Evento(g, "OnDoubleClick", EventArgs.Empty)
        ' Pending window messages are processed here; the search tests assert IsDisposed right
        ' after Elegir.
        Application.DoEvents()
    End Sub

    Private Shared Sub Validar(ByVal c As Control)
        ' This raises Validating as leaving the control would. A Cancel set by the handler is not
        ' looked at.
        Evento(c, "OnValidating", New CancelEventArgs())
    End Sub

    Private Shared Sub Escoger(ByVal cbo As ComboBox, ByVal valor As Object)
        ' Assigning SelectedValue in code does not raise SelectionChangeCommitted, which WinForms
        ' raises only for user changes, so the event is raised by hand.
        cbo.SelectedValue = valor
        Evento(cbo, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    ''' <summary>A user of the company's first branch, saved from MantUsuario.</summary>
    Private Shared Sub CrearUsuario(ByVal Menu As MenuPrincipal, ByVal codigo As String, ByVal clave As String, ByVal perfil As Integer, Optional ByVal acceso As Boolean = True)
        ' The menu parameter is not read. Each call opens a fresh MantUsuario and closes it once
        ' the save succeeds.
        Dim F As MantUsuario = Abrir(Of MantUsuario)()
        F.txtCodigo.Text = codigo
        ' A code not yet in use must validate without a message; otherwise the form would be
        ' loading an existing user.
        Assert.Empty(Mensajes(Sub() Validar(F.txtCodigo)))
        ' 12345678-5 carries a correct check digit, as the RUT tests work out.
        F.txtRUT.Text = "12345678-5"
        Assert.Empty(Mensajes(Sub() Validar(F.txtRUT)))
        F.txtNombre.Text = "Ana"
        F.txtApePat.Text = "Rojas"
        F.txtApeMat.Text = "Diaz"
        F.cboPerfil.SelectedValue = perfil
        ' Only the company goes through Escoger so that its commit handler runs. Profile and
        ' branch are set by value alone.
        Escoger(F.cboEmpresa, "76123456-0")
        F.cboSucursal.SelectedValue = 1
        F.txtPWD.Text = clave
        F.txtConfPWD.Text = clave
        F.chkVigente.Checked = True
        F.dtpDesde.Value = New Date(2026, 1, 5)
        F.dtpHasta.Value = New Date(2030, 3, 4)
        ' In the access grid, column 3 is the company RUT, column 4 the branch and column 0 the
        ' tick. The acceso flag ticks or clears the row for branch 1 of that company.
        F.grdEmpresa.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(3).Value) = "76123456-0" AndAlso CInt(r.Cells(4).Value) = 1).Cells(0).Value = acceso
        ' An empty message list is the success condition; any validation text fails the helper.
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        F.Close()
    End Sub

    Private Shared Sub CrearPerfil(ByVal Menu As MenuPrincipal, ByVal codigo As Integer, ByVal descripcion As String)
        Dim F As MantPerfil = Abrir(Of MantPerfil)()
        ' Profile codes must lie between 1 and 98, as PerfilMalIngresado shows, and the tests use
        ' 61 to 63.
        F.txtCodigo.Text = CStr(codigo)
        Assert.Empty(Mensajes(Sub() Validar(F.txtCodigo)))
        F.txtDescripcion.Text = descripcion
        F.chkVigente.Checked = True
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        F.Close()
    End Sub

    Private Shared Function Textos(ByVal items As ToolStripItemCollection) As String()
        ' The item texts are returned in display order, so menus can be compared as whole arrays.
        Return items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray()
    End Function
#End Region

    <Fact>
    Public Sub UsuarioNuevoEntraConSuClave()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        ' No tick in the access grid: the user's own company and branch are enough to enter.
        CrearUsuario(Menu, "t8nuevo", "clave8", 1, False)
        Salir(Menu)
        ' The dates are formatted in SQL with MySQL's DATE_FORMAT, so the comparison does not
        ' depend on the test culture.
        Dim u As DataRow = Consulta("SELECT USER_RUT, USER_DV, USER_VIGENCIA, DATE_FORMAT(USER_VIGENCIA_DESDE, '%Y-%m-%d') D, " &
                                    "DATE_FORMAT(USER_VIGENCIA_HASTA, '%Y-%m-%d') H FROM USUARIO WHERE USER_CUENTA = ?", "t8nuevo").Rows(0)
        ' The RUT is stored without its check digit, which sits in its own column, and user
        ' validity is recorded as V.
        Assert.Equal({"12345678", "5", "V", "2026-01-05", "2030-03-04"}, u.ItemArray.Select(Function(x) x.ToString()))
        Assert.Equal(1, Consulta("SELECT * FROM USUARIO_EMPRESA WHERE USER_CUENTA = ? AND SUCU_ID_SUCURSAL = 1", "t8nuevo").Rows.Count)

        Menu = Ingresar("t8nuevo", "clave8")
        ' The session name is the first name and both surnames joined by single spaces.
        Assert.Equal("Ana Rojas Diaz", grl_NombreUsuario)
        Assert.Equal("Lecheria del Sur SpA", CStr(Menu.cboEmpresa.Text))
        Salir(Menu)
        VolverAdmin()
    End Sub

    <Fact>
    Public Sub UsuarioSeBuscaCambiaYElimina()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        CrearUsuario(Menu, "t8buscar", "clave8", 1)
        ' The stored password is captured so the save below can be shown to leave it untouched.
        Dim clave As Object = Consulta("SELECT USER_PASSWORD FROM USUARIO WHERE USER_CUENTA = ?", "t8buscar").Rows(0)(0)
        Dim F As MantUsuario = Abrir(Of MantUsuario)()
        Dialogo(Of BUsuario)(Sub() F.Buscar.PerformClick(), Sub(B)
                                                                ' A prefix of the account is enough to find it.
                                                                B.txtBuscar.Text = "t8busc"
                                                                B.btnBuscar.PerformClick()
                                                                ' The search grid lists the account upper-case,
                                                                ' although it was created lower-case.
                                                                Elegir(B.grdBuscar, "T8BUSCAR")
                                                            End Sub)
        Assert.Equal("Ana", F.txtNombre.Text)
        Assert.Equal(1, CInt(F.cboPerfil.SelectedValue))
        Assert.Equal(New Date(2026, 1, 5), F.dtpDesde.Value.Date)
        ' Reopening shows the access tick that CrearUsuario set, because acceso defaults to True.
        Assert.True(F.grdEmpresa.Rows.Cast(Of DataGridViewRow)().Any(Function(r) CStr(r.Cells(3).Value) = "76123456-0" AndAlso CBool(r.Cells(0).Value)))
        Assert.True(F.Eliminar.Enabled)

        ' Saved again without a password: the name changes, the password stays.
        F.txtNombre.Text = "Anita"
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        ' The name changes while the stored password equals the value captured before the save.
        Assert.Equal({"Anita", clave}, Consulta("SELECT USER_NOMBRE, USER_PASSWORD FROM USUARIO WHERE USER_CUENTA = ?", "t8buscar").Rows(0).ItemArray)

        ' A save refused and then a delete: only the delete's question is shown.
        F.txtCodigo.Text = "t8buscar"
        ' Validating the code again reloads the saved user before the next attempt.
        Validar(F.txtCodigo)
        ' A password without its confirmation is refused with exactly one message, and the record
        ' stays.
        F.txtPWD.Text = "otra"
        Assert.Single(Mensajes(Sub() F.Grabar.PerformClick()))
        ' Mensajes answers the question with Yes, so the delete goes ahead.
        Assert.Equal({"¿Seguro que desea eliminar este Usuario?"}, Mensajes(Sub() F.Eliminar.PerformClick()))
        Assert.Equal(0, Consulta("SELECT * FROM USUARIO WHERE USER_CUENTA = ?", "t8buscar").Rows.Count)
        ' After a delete the form is cleared.
        Assert.Equal("", F.txtCodigo.Text)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub UsuarioMalIngresado()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        Dim F As MantUsuario = Abrir(Of MantUsuario)()
        F.txtCodigo.Text = "t8errores"
        ' An unknown code leaves the form in new-record mode, with delete disabled.
        Validar(F.txtCodigo)
        Assert.False(F.Eliminar.Enabled)
        ' Every missing required field is listed in one message, each line ending in vbCrLf. The
        ' surnames are not among them.
        Assert.Equal({"- Debe ingresar el nombre del Usuario." & vbCrLf & "- Debe ingresar el R.U.T." & vbCrLf &
                      "- Debe ingresar la Empresa." & vbCrLf & "- Debe ingresar la Sucursal." & vbCrLf & "- Debe ingresar el Perfil." & vbCrLf},
                     Mensajes(Sub() F.Grabar.PerformClick()))

        F.txtRUT.Text = "12345678-6"
        ' The form shows the same text RUT.RutValidar throws, input included.
        Assert.Equal({"El dígito verificador no corresponde.(12345678-6)"}, Mensajes(Sub() Validar(F.txtRUT)))
        F.txtRUT.Text = "12345678-5"
        Validar(F.txtRUT)
        F.txtNombre.Text = "Ana"
        F.cboPerfil.SelectedValue = 1
        Escoger(F.cboEmpresa, "76123456-0")
        F.cboSucursal.SelectedValue = 1
        F.txtPWD.Text = "clave8"
        ' The confirmation differs from the password by one character.
        F.txtConfPWD.Text = "clave9"
        ' Once the other fields are filled, only the mismatch is reported.
        Assert.Equal({"- La Confirmación de la Password no corresponde." & vbCrLf}, Mensajes(Sub() F.Grabar.PerformClick()))
        ' A refused save writes nothing.
        Assert.Equal(0, Consulta("SELECT * FROM USUARIO WHERE USER_CUENTA = ?", "t8errores").Rows.Count)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub PerfilSeGrabaBuscaYElimina()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        Dim F As MantPerfil = Abrir(Of MantPerfil)()
        F.txtCodigo.Text = "61"
        Validar(F.txtCodigo)
        Assert.False(F.Eliminar.Enabled)
        F.txtDescripcion.Text = "T8 Auditor"
        F.chkVigente.Checked = True
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        ' A successful save clears the form.
        Assert.Equal("", F.txtCodigo.Text)
        ' Profiles store validity as S, not the V used for users.
        Assert.Equal({"T8 Auditor", "S"}, Consulta("SELECT PERF_DESCRIPCION, PERF_VIGENCIA FROM PERFIL WHERE PERF_ID_PERFIL = 61").Rows(0).ItemArray)

        Dialogo(Of BPerfil)(Sub() F.Buscar.PerformClick(), Sub(B)
                                                               B.TxtDescripcion.Text = "Audit"
                                                               ' With index 1 the current profile does not appear;
                                                               ' with index 0 it is listed, showing Vigente in the
                                                               ' third column.
                                                               B.cboVigente.SelectedIndex = 1
                                                               B.btnBuscar.PerformClick()
                                                               ' The placeholder row for new entries is skipped, so
                                                               ' empty means no result rows.
                                                               Assert.Empty(B.grdBuscar.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow))
                                                               B.cboVigente.SelectedIndex = 0
                                                               B.btnBuscar.PerformClick()
                                                               Assert.Equal("Vigente", CStr(B.grdBuscar.Item(2, 0).Value))
                                                               Elegir(B.grdBuscar, "61")
                                                           End Sub)
        Assert.Equal("T8 Auditor", F.txtDescripcion.Text)
        Assert.True(F.chkVigente.Checked)
        F.txtDescripcion.Text = ""
        ' An empty description is refused with a single message, and the record is kept for the
        ' delete that follows.
        Assert.Single(Mensajes(Sub() F.Grabar.PerformClick()))
        Assert.Equal({"¿Seguro que desea eliminar este Perfil?"}, Mensajes(Sub() F.Eliminar.PerformClick()))
        Assert.Equal(0, Consulta("SELECT * FROM PERFIL WHERE PERF_ID_PERFIL = 61").Rows.Count)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub PerfilMalIngresado()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        CrearPerfil(Menu, 62, "T8 En uso")
        CrearUsuario(Menu, "t8perfil", "clave8", 62)
        Dim F As MantPerfil = Abrir(Of MantPerfil)()
        F.txtCodigo.Text = "99"
        ' Code 99 is just outside the accepted range of 1 to 98.
        Assert.Equal({"- Debe ingresar el Código del Perfil (numerico de dos digitos enteros entr 1 y 98 inclusive)." & vbCrLf},
                     Mensajes(Sub() Validar(F.txtCodigo)))
        F.txtCodigo.Text = "62"
        Validar(F.txtCodigo)
        F.txtDescripcion.Text = ""
        Assert.Equal({"- Debe ingresar la Descripción del Perfil" & vbCrLf}, Mensajes(Sub() F.Grabar.PerformClick()))
        ' The question is answered Yes, but the delete is then refused because t8perfil holds
        ' profile 62.
        Assert.Equal({"¿Seguro que desea eliminar este Perfil?", "El Perfil tiene Usuarios asociados, no se puede eliminar."},
                     Mensajes(Sub() F.Eliminar.PerformClick()))
        ' The profile survives the refused delete.
        Assert.Equal(1, Consulta("SELECT * FROM PERFIL WHERE PERF_ID_PERFIL = 62").Rows.Count)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub OpcionesDelPerfilSonElMenuDelUsuario()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        CrearPerfil(Menu, 63, "T8 Consulta")
        Dim F As MantPerfOpciones = Abrir(Of MantPerfOpciones)()
        F.cboPerfil.SelectedValue = 63
        Escoger(F.cboSistema, "SelvaTec")
        ' SelvaTec contributes 15 option rows to the grid.
        Assert.Equal(15, F.grdOpciones.Rows.Count)
        For Each fila As DataGridViewRow In F.grdOpciones.Rows
            ' In a single-line If, both assignments after Then depend on the condition. The codes
            ' starting with 02 are Seguridad and its four entries, which gives the 5 rows counted
            ' below.
            If CStr(fila.Cells(0).Value).StartsWith("02") Then fila.Cells(4).Value = True : fila.Cells(7).Value = True
        Next
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        ' The grid is locked after a successful save.
        Assert.False(F.grdOpciones.Enabled)
        ' Only those five options are stored as current and searchable for profile 63.
        Assert.Equal(5, Consulta("SELECT * FROM OPCION_PERFIL WHERE PERF_ID_PERFIL = 63 AND OPPE_VIGENCIA = 'S' AND OPPE_BUSCAR = 'S'").Rows.Count)
        F.Close()
        CrearUsuario(Menu, "t8menu", "clave8", 63)
        Salir(Menu)

        Menu = Ingresar("t8menu", "clave8")
        ' A profile with rights in one system shows the user one row in the systems list.
        Assert.Equal(1, Menu.grdSistema.Rows.Count)
        Assert.Equal({"Seguridad"}, Textos(Menu.m_admin.Items))
        ' The menu is built from the ticked options, in the order the grid lists them.
        Assert.Equal({"Perfiles", "Usuarios", "Opciones por Perfil", "Opciones por Usuario"}, Textos(CType(Menu.m_admin.Items(0), ToolStripMenuItem).DropDownItems))
        Dim P As MantPerfil = Abrir(Of MantPerfil)()
        Assert.True(P.Buscar.Visible)
        ' With only the search right, Buscar is visible while Grabar and Eliminar are hidden.
        Assert.False(P.Grabar.Visible Or P.Eliminar.Visible)
        Salir(Menu)

        Menu = Ingresar("admin", "admin")
        F = Abrir(Of MantPerfOpciones)()
        F.cboPerfil.SelectedValue = 63
        Escoger(F.cboSistema, "SelvaTec")
        ' Deleting the profile's permissions removes all of its rows, so the profile itself can be
        ' reused.
        Assert.Equal({"¿Seguro que desea eliminar los permisos de este Perfil?"}, Mensajes(Sub() F.Eliminar.PerformClick()))
        Assert.Equal(0, Consulta("SELECT * FROM OPCION_PERFIL WHERE PERF_ID_PERFIL = 63").Rows.Count)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub OpcionesDelUsuarioSobreLasDelPerfil()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        CrearUsuario(Menu, "t8propio", "clave8", 1)
        Dim F As MantUsuarioOpciones = Abrir(Of MantUsuarioOpciones)()
        F.txtUsuario.Text = "t8nadie"
        ' An unknown account is rejected during Validating.
        Assert.Equal({"Usuario NO existe, vuelva a intentarlo."}, Mensajes(Sub() Validar(F.txtUsuario)))
        F.txtUsuario.Text = "t8propio"
        Validar(F.txtUsuario)
        ' Validation of a known account shows its full name.
        Assert.Equal("Ana Rojas Diaz", F.lblUsuario.Text)
        Escoger(F.cboSistema, "SelvaTec")
        ' Only Perfiles, and there only Buscar: the user's own rights for that option.
        Dim fila As DataGridViewRow = F.grdOpciones.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "0201000000")
        fila.Cells(4).Value = True
        fila.Cells(7).Value = True
        Assert.Empty(Mensajes(Sub() F.Grabar.PerformClick()))
        ' All 15 SelvaTec options are written for the user, not just the ticked one.
        Assert.Equal(15, Consulta("SELECT * FROM USUARIO_OPCION WHERE USER_CUENTA = ?", "t8propio").Rows.Count)
        Salir(Menu)

        Menu = Ingresar("t8propio", "clave8")
        ' The user's menu is built only after SelvaTec is chosen from the systems list.
        ElegirSelvaTec(Menu)
        ' The menu bar still shows the options of profile 1.
        Assert.Equal({"Tablas Generales", "Seguridad", "Empresas"}, Textos(Menu.m_admin.Items))
        Dim P As MantPerfil = Abrir(Of MantPerfil)()
        Assert.True(P.Buscar.Visible)
        ' For Perfiles, the user's own rights replace those of the profile and leave search alone,
        ' while Usuarios keeps the save right from profile 1.
        Assert.False(P.Grabar.Visible)
        Assert.True(Abrir(Of MantUsuario)().Grabar.Visible)
        Salir(Menu)

        Menu = Ingresar("admin", "admin")
        F = Abrir(Of MantUsuarioOpciones)()
        F.txtUsuario.Text = "t8propio"
        Validar(F.txtUsuario)
        Escoger(F.cboSistema, "SelvaTec")
        Assert.Equal({"¿Seguro que desea eliminar los permisos de este Usuario?"}, Mensajes(Sub() F.Eliminar.PerformClick()))
        ' Deleting removes every user option of that account.
        Assert.Equal(0, Consulta("SELECT * FROM USUARIO_OPCION WHERE USER_CUENTA = ?", "t8propio").Rows.Count)
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub CambioDeClave()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        CrearUsuario(Menu, "t8clave", "antigua1", 1)
        Salir(Menu)
        Menu = Ingresar("t8clave", "antigua1")
        Dim textos As List(Of String) = Nothing
        ' Mensajes wraps the whole dialog, so every box shown during the four attempts is
        ' collected in order.
        textos = Mensajes(Sub() Dialogo(Of CambiaPWD)(Sub() Menu.CambioPWD.PerformClick(),
            Sub(C)
                Assert.Contains("Ana", C.lblSaludo.Text)
                C.txtClaveActual.Text = "antigua1"
                ' A 5-character password is below the 6-character minimum, and together with the
                ' empty confirmation both errors come in one message.
                C.txtClaveNueva.Text = "corta"
                C.txtConfirmacion.Text = ""
                C.btnAceptar.PerformClick()
                C.txtClaveNueva.Text = "nueva123"
                C.txtConfirmacion.Text = "nueva124"
                C.btnAceptar.PerformClick()
                ' A wrong current password with a matching confirmation yields Clave actual no
                ' corresponde, so the mismatch is checked before the current password.
                C.txtClaveActual.Text = "otra"
                C.txtConfirmacion.Text = "nueva123"
                C.btnAceptar.PerformClick()
                C.txtClaveActual.Text = "antigua1"
                C.btnAceptar.PerformClick()
            End Sub))
        Assert.Equal({"Se detectaron los siguientes errores:" & vbNewLine & vbNewLine &
                      vbTab & "- La nueva clave debe contener como minimo 6 caracteres." & vbNewLine &
                      vbTab & "- Debe ingresar la confirmacion de la nueva clave." & vbNewLine,
                      "La nueva clave ingresada no coincide con la confirmación. Vuelva a intentarlo.",
                      "Clave actual no corresponde.",
                      "Su clave ha sido cambiada con exito."}, textos)
        Salir(Menu)
        ' The old password no longer logs in.
        Assert.Equal({"Acceso Denegado."}, Entrar("t8clave", "antigua1"))
        Salir(Ingresar("t8clave", "nueva123"))
        VolverAdmin()
    End Sub

    <Fact>
    Public Sub InformeDeEmpresas()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        Dim F As selEmpresas = Abrir(Of selEmpresas)()
        ' Each print opens a new viewer, and Last picks the newest MDI child.
        Dim Informe = Function() As infEmpresas
                          Assert.Empty(Mensajes(Sub() F.Imprimir.PerformClick()))
                          Dim Visor As VisorReporte = Menu.MdiChildren.OfType(Of VisorReporte)().Last()
                          Assert.Equal("Reporte de Empresas", Visor.Text)
                          Return CType(Visor.crvReportes.ReportSource, infEmpresas)
                      End Function
        Dim R As infEmpresas = Informe()
        ' By default only companies with validity V are listed, sorted by name, with both detail
        ' sections suppressed.
        Assert.Equal("{EMPRESA.EMPR_VIGENCIA}=""V""", R.RecordSelectionFormula)
        Assert.Equal("EMPR_RAZON_SOCIAL", R.DataDefinition.SortFields(0).Field.Name)
        Assert.True(R.ReportDefinition.Sections("DetEmpSucursal").SectionFormat.EnableSuppress)
        Assert.True(R.ReportDefinition.Sections("DetEmpSistemas").SectionFormat.EnableSuppress)

        Evento(F.optDetalle, "OnClick", EventArgs.Empty)
        Evento(F.chkSistema, "OnClick", EventArgs.Empty)
        Evento(F.chkCodigo, "OnClick", EventArgs.Empty)
        ' optTodos drops the validity filter, optDetalle shows the branch section, and chkCodigo
        ' switches sorting to the company ID.
        Evento(F.optTodos, "OnClick", EventArgs.Empty)
        F.txtDesde.Text = "7"
        R = Informe()
        ' The range is compared as text, and an empty upper bound is filled with a high text
        ' value.
        Assert.Equal("{EMPRESA.EMPR_ID_EMPRESA}>=""7"" AND {EMPRESA.EMPR_ID_EMPRESA}<=""zzzzzzzzzzzzzzzzzzzzzzzzz""", R.RecordSelectionFormula)
        Assert.Equal("EMPR_ID_EMPRESA", R.DataDefinition.SortFields(0).Field.Name)
        Assert.False(R.ReportDefinition.Sections("DetEmpSucursal").SectionFormat.EnableSuppress)
        Assert.True(R.ReportDefinition.Sections("DetEmpSistemas").SectionFormat.EnableSuppress)
        ' The report heading receives the session company's name.
        Assert.Equal("Lecheria del Sur SpA", CStr(R.DataDefinition.ParameterFields("Razon_Social").Value))
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub InformesDeSeguridad()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        Dim Informes As New Dictionary(Of Form, String) From {{Abrir(Of MantUsuario)(), "InfUsuarios"}, {Abrir(Of MantPerfil)(), "infPerfil"},
            {Abrir(Of MantPerfOpciones)(), "infPerfilOpcion"}, {Abrir(Of MantUsuarioOpciones)(), "infUsuarioOpcion"}}
        For Each F As Form In Informes.Keys
            ' Every maintenance form is expected to have the same toolbar layout, with an Imprimir
            ' item inside Botonera on pnlBotonera.
            Dim Imprimir As ToolStripItem = CType(F.Controls("pnlBotonera").Controls("Botonera"), ToolStrip).Items("Imprimir")
            Assert.Empty(Mensajes(Sub() Imprimir.PerformClick()))
            Dim Visor As VisorReporte = Menu.MdiChildren.OfType(Of VisorReporte)().Last()
            Assert.Equal(Informes(F), Visor.crvReportes.ReportSource.GetType().Name)
            ' Each viewer is closed so the next iteration's Last finds the newly opened one.
            Visor.Close()
        Next
        Salir(Menu)
    End Sub

    <Fact>
    Public Sub BusquedaDeEmpresasYDeSistemas()
        Dim Menu As MenuPrincipal = Ingresar("admin", "admin")
        Dim E As BEmpresas = Abrir(Of BEmpresas)()
        E.txtBuscar.Text = "del Sur"
        E.btnBuscar.PerformClick()
        Elegir(E.grdBuscar, "76123456-0")
        ' Double-clicking a result places the chosen key in strRetorno and disposes the search
        ' form.
        Assert.Equal("76123456-0", strRetorno)
        Assert.True(E.IsDisposed)

        Dim S As BSistema = Abrir(Of BSistema)()
        S.txtBuscar.Text = "Leche"
        S.btnBuscar.PerformClick()
        ' Leche matches a single system, AlmeRio.
        Assert.Equal(1, S.grdBuscar.Rows.Count)
        Elegir(S.grdBuscar, "AlmeRio")
        Assert.Equal("AlmeRio", strRetorno)
        Assert.True(S.IsDisposed)
        Salir(Menu)
    End Sub
End Class
