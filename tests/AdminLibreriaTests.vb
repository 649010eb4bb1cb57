Imports System.Web.UI.WebControls
Imports clsAdmin

''' <summary>clsAdmin's public calls that no form of the tree uses, each called as its caller would: a new object
''' per call, the properties set, the call, then what the caller reads.</summary>
Public Class AdminLibreriaTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Instalacion.Preparar runs before
    ''' every test method.
    ''' </summary>
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    ''' <summary>
    ''' Gives one "Value=Text" string per item, in list order; an item with an empty value shows as
    ''' "=Text", as in "=-- vacio --".
    ''' </summary>
    Private Shared Function Items(ByVal cbo As DropDownList) As String()
        Return cbo.Items.Cast(Of ListItem)().Select(Function(i) i.Value & "=" & i.Text).ToArray()
    End Function

    ''' <summary>The company form's grids: branches read from cells 0-4 and 10-17, systems from cells 0-14.</summary>
    Private Shared Function Grilla(ByVal columnas As Integer, ByVal ParamArray filas()() As Object) As DataGridView
        ' Without AllowUserToAddRows = False, the grid would end with its blank new-row, which a
        ' reader of the rows would count as one more. Each array fills cells c0, c1, ... by
        ' position.
        Dim g As New DataGridView With {.AllowUserToAddRows = False}
        For i As Integer = 0 To columnas - 1
            g.Columns.Add("c" & i, "c" & i)
        Next
        For Each f As Object() In filas
            g.Rows.Add(f)
        Next
        Return g
    End Function

    <Fact>
    Public Sub EmpresaSeGrabaBuscaYElimina()
        Dim E As New Empresa With {.strConexion = Conexion, .IDEmpresa = "99111222-3", .IDLegal = "991112223", .RazonSocial = "T8 Quesos SA",
            .Direccion = "Ruta 5 km 10", .Giro = "Quesos", .IDPais = "CL", .IDCiudad = 1, .Region = 13, .Provincia = 1, .Comuna = 1, .Vigente = True}
        ' The two branches differ in cell 2 (True, then False), and after Buscar their Vigencia is
        ' expected as "S", then "N".
        E.grdSucursal = Grilla(18, New Object() {1, "991112223", True, "Planta", "Ruta 5", "", "", "", "", "", "22", "", "", "CL", 1, 13, 1, 1},
                                   New Object() {2, "991112223", False, "Bodega", "Ruta 6", "", "", "", "", "", "", "", "", "CL", 1, 13, 1, 1})
        ' Cells 4 to 6 get the dates as text, formatted by Date.ToString in the current culture.
        ' The first of them is read back as 2026-01-05, and cell 12 comes back as BDPrue.
        E.grdSistema = Grilla(15, New Object() {"AlmeRio", True, "Leche", "1.0", New Date(2026, 1, 5).ToString(), New Date(2026, 2, 6).ToString(),
                                                New Date(2026, 3, 7).ToString(), "srv", "GDMaster", "u", "p", "srv2", "GDPrueba", "u2", "p2"})
        E.Grabar()
        ' The class reports failure through msgError rather than by throwing, so an empty msgError
        ' is the success check throughout.
        Assert.Equal("", E.msgError)

        ' A new object that holds only the key, so whatever Buscar fills in must have come from
        ' the database and not from E.
        Dim B As New Empresa With {.strConexion = Conexion, .IDEmpresa = "99111222-3"}
        B.Buscar()
        Assert.True(B.Existe)
        Assert.Equal({"T8 Quesos SA", "Ruta 5 km 10", "Quesos"}, {B.RazonSocial, B.Direccion, B.Giro})
        Assert.Equal({"S", "N"}, B.TableSucursales.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Vigencia"))))
        Assert.Equal({"AlmeRio", "GDPrueba"}, {CStr(B.TableSistema.Rows(0)("IDSistema")), CStr(B.TableSistema.Rows(0)("BDPrue"))})
        ' DATE_FORMAT turns the stored date into fixed text, so the check does not depend on the
        ' culture or the driver's date type.
        Assert.Equal("2026-01-05", Consulta("SELECT DATE_FORMAT(SIEM_FECHA_CREACION, '%Y-%m-%d') FROM SISTEMA_EMPRESA WHERE EMPR_ID_EMPRESA = ?", "99111222-3").Rows(0)(0))

        ' The billing variant saves the same way; the branch left out of the grid goes.
        E.RazonSocial = "T8 Quesos Dos SA"
        ' Only the first branch is left in the grid. The single SUCURSAL row found afterwards
        ' shows that a save drops branches missing from it.
        E.grdSucursal.Rows.RemoveAt(1)
        E.Grabar_Crea_BD()
        Assert.Equal("", E.msgError)
        Assert.Equal("T8 Quesos Dos SA", Consulta("SELECT EMPR_RAZON_SOCIAL FROM EMPRESA WHERE EMPR_ID_EMPRESA = ?", "99111222-3").Rows(0)(0))
        Assert.Equal(1, Consulta("SELECT * FROM SUCURSAL WHERE EMPR_ID_EMPRESA = ?", "99111222-3").Rows.Count)

        E.Eliminar()
        Assert.Equal("", E.msgError)
        ' Deleting the company also removes its branches. A second delete on the same key reports
        ' that the company no longer exists.
        Assert.Equal(0, Consulta("SELECT * FROM SUCURSAL WHERE EMPR_ID_EMPRESA = ?", "99111222-3").Rows.Count)
        E.Eliminar()
        Assert.Equal("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>La Empresa no existe.", E.msgError)
        Dim V As New Empresa With {.strConexion = Conexion, .IDEmpresa = "99111222-3"}
        V.Grabar()
        ' V has nothing but the key, so validation fails. Only the start of the message is
        ' checked.
        Assert.StartsWith("- Debe ingresar la Identificación Legal de la Empresa.", V.msgError)
    End Sub

    <Fact>
    Public Sub SistemaSeGrabaBuscaYElimina()
        Dim S As New Sistemas With {.strConexion = Conexion, .Codigo = "T8Prueba", .Descripcion = "T8 Sistema", .Version = "2.1",
            .ServidorPruebas = "dev", .ServidorProduccion = "prod", .FechaCreacion = New Date(2026, 1, 5), .FechaUltVersion = New Date(2026, 2, 6),
            .FechaUltActualizacion = New Date(2026, 3, 7), .Imagen = "t8/sistema.gif"}
        ' Options are added between Genera_XML and Grabar. The second Agregar_Opcion_XML changes
        ' only the ID, description and program, so the module, observation and FUC values carry
        ' over from the first.
        S.Genera_XML()
        S.IDOpcion = "0100000000" : S.DescripcionOpcion = "Carpeta" : S.ModuloOpcion = "T8Prueba" : S.ProgramaOpcion = "" : S.ObservacionOpcion = ""
        S.FUCOpcion = New Date(2026, 1, 5).ToString()
        S.Agregar_Opcion_XML()
        S.IDOpcion = "0101000000" : S.DescripcionOpcion = "Formulario" : S.ProgramaOpcion = "MantT8"
        S.Agregar_Opcion_XML()
        S.Grabar()
        Assert.Equal("", S.msgError)
        ' Only the second option has a program, so exactly one row comes back, holding "MantT8".
        Assert.Equal({"MantT8"}, Consulta("SELECT OPMO_PROGRAMA FROM OPCION_MODULO WHERE SIST_ID_SISTEMA = ? AND OPMO_PROGRAMA <> ''", "T8Prueba").Rows(0).ItemArray)

        ' The code is given in lower case, yet Buscar finds the system and Codigo comes back as
        ' the stored "T8Prueba".
        Dim B As New Sistemas With {.strConexion = Conexion, .Codigo = "t8prueba"}
        B.Buscar()
        Assert.True(B.Existe)
        Assert.Equal({"T8Prueba", "T8 Sistema", "2.1", "t8/sistema.gif"}, {B.Codigo, B.Descripcion, B.Version, B.Imagen})
        Assert.Equal(New Date(2026, 1, 5), B.FechaCreacion)

        Dim L As New Sistemas With {.strConexion = Conexion}
        Dim T As DataTable = L.Buscar_Sistemas_Usuario("admin", "", 0, "").Tables(0)
        ' OrderBy makes the check independent of the order the query returns.
        Assert.Equal({"AlmeRio", "SelvaTec"}, T.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("SIST_ID_SISTEMA"))).OrderBy(Function(x) x))
        L = New Sistemas With {.strConexion = Conexion}
        T = L.Buscar_Sistemas_Usuario("admin", "76123456-0", 1, "AlmeRio").Tables(0)
        ' Single throws unless exactly one row matches the company and system.
        Assert.Equal("GDMaster", CStr(T.Rows.Cast(Of DataRow)().Single()("SIEM_DATA_PRODUCCION")))
        Dim cbo As New ComboBox
        Dim ds As New DataSet
        L = New Sistemas With {.strConexion = Conexion}
        L.Llenar_cboSistemaWForms_MasUno(cbo, ds, "", "Todos")
        Assert.Equal({"", "Todos"}, {CStr(ds.Tables(0).Rows(0)("SIST_ID_SISTEMA")), CStr(ds.Tables(0).Rows(0)("SIST_DESCRIPCION"))})
        Assert.Equal(ds.Tables(0), cbo.DataSource)

        B.Eliminar()
        Assert.Equal("", B.msgError)
        Assert.Equal(0, Consulta("SELECT * FROM OPCION_MODULO WHERE SIST_ID_SISTEMA = ?", "T8Prueba").Rows.Count)
        Dim V As New Sistemas With {.strConexion = Conexion, .Codigo = "T8Otro"}
        V.Grabar()
        Assert.StartsWith("- Debe ingresar la Descripción del Sistema.", V.msgError)
    End Sub

    <Fact>
    Public Sub AccionesDeUnaOpcion()
        ' A user saved by the web (no access grid), with its own rights on Perfiles.
        Dim U As New USuarios With {.strConexion = Conexion, .Origen = "WEB", .Codigo = "t8acciones", .Nombre = "Luis", .RUT = 11111111, .DV = "1",
            .IDEmpresa = "76123456-0", .IDSucursal = 1, .IDPerfil = 1, .Password = "", .ConfPWD = "", .Vigencia = True, .FechaDesde = Now, .FechaHasta = Now.AddYears(1)}
        U.Grabar()
        Assert.Equal("", U.msgError)
        Dim G As New OpcUser With {.strConexion = Conexion}
        G.Inicilizar_XML()
        ' The S/N flags after the two dates start N, N, S, S, N. They match the False, False,
        ' True, True, False that Acciones_Opcion gives for MantPerfil below.
        G.Agregar_Fila("0201000000", "S", "01/01/1900", "01/01/1900", "N", "N", "S", "S", "N", "N", "N", "N")
        G.Grabar("t8acciones", "SelvaTec")
        Assert.Equal("", G.msgError)

        Dim OU As New OpcUser With {.strConexion = Conexion}
        OU.Acciones_Opcion("t8acciones", "SelvaTec", "MantPerfil")
        Assert.Equal({False, False, True, True, False}, {OU.opcGrabar, OU.opcEliminar, OU.opcBuscar, OU.opcImprimir, OU.opcCancelar})
        Dim OP As New OpcPerfil With {.strConexion = Conexion}
        OP.Acciones_Opcion("t8acciones", "SelvaTec", "MantPerfOpciones")
        ' Grabar True and Buscar False match the Grabar "S" and Buscar "N" of the MantPerfOpciones
        ' row in the menu test.
        Assert.Equal({True, True, False, True, True, False}, {OP.opcGrabar, OP.opcEliminar, OP.opcBuscar, OP.opcImprimir, OP.opcCancelar, OP.opcOtro01})
        OP = New OpcPerfil With {.strConexion = Conexion}
        OP.Acciones_Opcion("t8acciones", "SelvaTec", "NoExiste")
        ' A program with no option gives no rights.
        Assert.False(OP.opcGrabar Or OP.opcBuscar Or OP.opcCancelar)

        ' 16/06/2026 gets an indicator saved here and 17/06/2026 does not; the rights then turn
        ' all on and all off.
        Dim I As New MantIndicador With {.strConexion = Conexion, .fecha = "16/06/2026", .Dolar = "900", .Euro = "1000", .Ipsa = "6000"}
        I.Grabar()
        Dim C As New ClsMantenedorIndicadores With {.strConexion = Conexion}
        C.Acciones_Opcion("16/06/2026")
        Assert.Equal({True, True, True, True}, {C.opcGrabar, C.opcEliminar, C.opcBuscar, C.opcCancelar})
        C = New ClsMantenedorIndicadores With {.strConexion = Conexion}
        C.Acciones_Opcion("17/06/2026")
        Assert.Equal({False, False, False, False}, {C.opcGrabar, C.opcEliminar, C.opcBuscar, C.opcCancelar})
    End Sub

    <Fact>
    Public Sub IndicadoresDeUnDia()
        Dim I As New MantIndicador With {.strConexion = Conexion, .fecha = "15/06/2026", .Dolar = "950.5", .Euro = "1020.25", .Ipsa = "6500"}
        I.Grabar()
        Assert.Equal("", I.msgError)
        Dim B As New MantIndicador With {.strConexion = Conexion, .fecha = "15/06/2026"}
        B.Buscar()
        Assert.True(B.Existe)
        Assert.Equal({950.5D, 1020.25D, 6500D}, {CDec(B.Dolar), CDec(B.Euro), CDec(B.Ipsa)})
        Dim M As New MantIndicador With {.strConexion = Conexion, .fecha = "15/06/2026"}
        ' Dolar, Euro and Ipsa for the day come back as three rows.
        M.BuscarMasivo()
        Assert.Equal(3, M.dsManIndicador.Tables(0).Rows.Count)

        M.Eliminar()
        Assert.True(M.msgError = "")
        ' The day is looked up as '2026-06-15', so the dd/MM/yyyy fecha is stored as that date.
        Assert.Equal(0, Consulta("SELECT * FROM INDICADOR WHERE INDI_FECHA = '2026-06-15'").Rows.Count)
        M.Eliminar()
        Assert.Equal("No existen indicadores para esa Fecha.", M.msgError)
        M.fecha = ""
        M.Eliminar()
        Assert.Equal("Debe ingresar Fecha", M.msgError)
        I.fecha = "31/02/2026"
        I.Grabar()
        Assert.Equal("Debe ingresar una Fecha válida.", I.msgError)
        I.Ipsa = ""
        I.Grabar()
        ' fecha is still the invalid 31/02/2026 here, yet the message names only the empty Ipsa:
        ' the empty-field message comes without the date one.
        Assert.Equal("- Debe ingresar Ipsa" & vbCrLf, I.msgError)
    End Sub

    <Fact>
    Public Sub MenuWebDelUsuario()
        Dim M As New clsAdmin.Menu With {.strConexion = Conexion}
        Dim T As DataTable = M.Buscar_Menu_Usuario("SelvaTec", "admin", "", 0).Tables(0)
        Assert.Equal(15, T.Rows.Count)
        Dim R As DataRow = T.Rows.Cast(Of DataRow)().Single(Function(x) CStr(x("URL")) = "MantPerfOpciones")
        ' The values are compared as text, so the numeric Nivel is checked as "2".
        Assert.Equal({"0203000000", "0200000000", "2", "S", "N", "SelvaTec"},
                     {CStr(R("MenuId")), CStr(R("PadreId")), CStr(R("Nivel")), CStr(R("Grabar")), CStr(R("Buscar")), CStr(R("opmo_Modulo"))})
    End Sub

    <Fact>
    Public Sub SucursalesParaFormularios()
        Dim S As New Sucursal With {.strConexion = Conexion, .IDEmpresa = "76123456-0"}
        S.BuscarMasivo()
        Assert.True(S.Existe)
        Dim cbo As New ComboBox
        S = New Sucursal With {.strConexion = Conexion, .IDEmpresa = "76123456-0"}
        S.Llenar_cboSucursalWinForms(cbo)
        ' This filler puts the text and the id in one item string: the description, 200 spaces,
        ' then "|" and the id.
        Assert.Equal({"Casa Matriz" & Space(200) & "|1"}, cbo.Items.Cast(Of String)())
        Dim ds As New DataSet
        ' The lambdas capture the variable S, not its value, so the new Sucursal assigned to S
        ' before each call is the one the filler uses.
        Dim llenadores() As Action(Of ComboBox) = {Sub(c) S.Llenar_cboSucursalWForms(c), Sub(c) S.Llenar_cboSucursalWForms(c, ds)}
        For Each llenar As Action(Of ComboBox) In llenadores
            cbo = New ComboBox
            S = New Sucursal With {.strConexion = Conexion, .IDEmpresa = "76123456-0"}
            llenar(cbo)
            Cerrada(S)
            Assert.Equal({"SUCU_DESCRIPCION", "SUCU_ID_SUCURSAL"}, {cbo.DisplayMember, cbo.ValueMember})
            Assert.Equal("Casa Matriz", CStr(CType(cbo.DataSource, DataTable).Rows(0)("SUCU_DESCRIPCION")))
        Next
        Dim col As New DataGridViewComboBoxColumn
        S = New Sucursal With {.strConexion = Conexion, .IDEmpresa = "76123456-0"}
        ' With True, a "-- vacio --" row comes first, which puts the branch with id 1 in the
        ' second row.
        S.Llenar_cboSucursalIDWForms(col, ds, True)
        ' On success this filler leaves msgError as Nothing, not "", so the check is Null.
        Assert.Null(S.msgError)
        Cerrada(S)
        Assert.Equal(ds.Tables(0), col.DataSource)
        Assert.Equal("-- vacio --", ds.Tables(0).Rows(0)("SUCU_DESCRIPCION"))
        Assert.Equal(1, CInt(ds.Tables(0).Rows(1)("SUCU_ID_SUCURSAL")))
    End Sub

    <Fact>
    Public Sub ListasDePaginasWeb()
        Dim cbo As New DropDownList
        Dim E As New Empresa With {.strConexion = Conexion}
        E.Llenar_cboWeb(cbo, "admin", True)
        Assert.Equal({"=-- vacio --", "76123456-0=Lecheria del Sur SpA"}, Items(cbo))
        cbo = New DropDownList
        E = New Empresa With {.strConexion = Conexion}
        ' With False and "N", not even the blank item is added, so the list is empty.
        E.Llenar_cboWeb(cbo, "admin", False, "N")
        Assert.Empty(Items(cbo))
        cbo = New DropDownList
        E = New Empresa With {.strConexion = Conexion}
        E.Llenar_cboEmpresa(cbo)
        ' This company list gives its blank item the value "0", where Llenar_cboWeb gives it an
        ' empty value.
        Assert.Equal("0=-- vacio --", Items(cbo)(0))
        Assert.Contains("76123456-0=Lecheria del Sur SpA", Items(cbo))
        cbo = New DropDownList
        E = New Empresa With {.strConexion = Conexion}
        E.Llenar_cboWeb_CambioEmpresa(cbo, "admin", "AlmeRio", False, "V")
        Assert.Equal({"76123456-0=Lecheria del Sur SpA"}, Items(cbo))
        cbo = New DropDownList
        Dim P As New Perfiles With {.strConexion = Conexion}
        P.Llenar_cboPerfil(cbo)
        Assert.Contains("1=Administrador", Items(cbo))
        cbo = New DropDownList
        Dim T As New Sistemas With {.strConexion = Conexion}
        T.Llenar_cboSistemas(cbo)
        Assert.Contains("SelvaTec=SelvaTec - Administración", Items(cbo))
        cbo = New DropDownList
        Dim S As New Sucursal With {.strConexion = Conexion}
        S.Llenar_cboSucursal(cbo, "76123456-0")
        Assert.Equal({"0=-- vacio --", "1=Casa Matriz"}, Items(cbo))
        cbo = New DropDownList
        S.Llenar_cboSucursal(cbo, "76123456-0")
        Assert.Equal({"0=-- vacio --", "1=Casa Matriz"}, Items(cbo))
        ' The same object fills the next list: each filler lists the rows once.
        cbo = New DropDownList
        S.Llenar_cboWeb(cbo, "admin", "76123456-0", False)
        Assert.Equal({"1=Casa Matriz"}, Items(cbo))
        cbo = New DropDownList
        S = New Sucursal With {.strConexion = Conexion}
        S.Llenar_cboWebCODSII(cbo, "admin", "76123456-0", True)
        ' Here the blank item's value is "--" and the branch's value is empty, unlike the lists
        ' above, whose values are the branch ids.
        Assert.Equal({"--=-- vacio --", "=Casa Matriz"}, Items(cbo))
    End Sub
End Class
