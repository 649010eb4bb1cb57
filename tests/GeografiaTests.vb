Imports SelvaTec

''' <summary>Countries, regions, provinces, cities and communes: the forms opened from the main
''' menu and driven like a user (type, leave the field, press the toolbar, pick in the search
''' dialog), and the clsAdmin fillers as a WinForms or web caller uses them.</summary>
Public Class GeografiaTests
    ''' <summary>
    ''' xUnit creates a new instance of the class for each Fact, so Instalacion.Preparar runs before
    ''' every test here, not once per class.
    ''' </summary>
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    ' --- driving the program ---

    Private Shared Function F2(ByVal c As Control) As Action
        ' Builds an action to run later instead of raising the key at once, so Elegir can run it
        ' inside Dialogo, where the search dialog that F2 opens is caught. It passes the name of
        ' the protected OnKeyDown handler and an F2 KeyEventArgs to Evento.
        Return Sub() Evento(c, "OnKeyDown", New KeyEventArgs(Keys.F2))
    End Function

    ''' <summary>Runs accion; in the search dialog T it opens, types filtro into the text box,
    ''' presses Buscar and double-clicks the first row. Returns the messages shown.</summary>
    Private Shared Function Elegir(Of T As Form)(ByVal accion As Action, ByVal filtro As String) As List(Of String)
        ' The commune dialog calls its filter box txtDescripcion and the other dialogs call theirs
        ' txtBuscar, hence the type check. Controls.Find searches nested containers because of
        ' True, and indexing (0) throws if a name is absent. Rows(0) throws when the filter
        ' matches nothing, so a wrong filter fails the test here. Row 0 is made both current and
        ' selected before the double-click.
        Return Mensajes(Sub() Dialogo(Of T)(accion, Sub(d)
                                                         d.Controls.Find(If(TypeOf d Is BComuna, "txtDescripcion", "txtBuscar"), True)(0).Text = filtro
                                                         CType(d.Controls.Find("btnBuscar", True)(0), Button).PerformClick()
                                                         Dim grd = CType(d.Controls.Find("grdBuscar", True)(0), DataGridView)
                                                         grd.CurrentCell = grd.Rows(0).Cells(0)
                                                         grd.Rows(0).Selected = True
                                                         Evento(grd, "OnDoubleClick", EventArgs.Empty)
                                                     End Sub))
    End Function

    ''' <summary>Selects the combo item whose text (before any "|") is descripcion.</summary>
    Private Shared Sub Seleccionar(ByVal cbo As ComboBox, ByVal descripcion As String)
        ' First throws InvalidOperationException when no item matches, so a misspelled description
        ' fails at once and does not silently keep the previous selection. GetItemText respects
        ' DisplayMember on bound combos, and the split drops the "|" suffix, so an item such as
        ' "Puente Alto|1" compares as "Puente Alto".
        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).First(Function(i) cbo.GetItemText(cbo.Items(i)).Split("|"c)(0).Trim() = descripcion)
    End Sub

    ''' <summary>
    ''' Applies the same rule as Seleccionar to the combo's shown text. The commune checks use it so
    ''' the region and province names compare without whatever follows "|".
    ''' </summary>
    Private Shared Function Texto(ByVal cbo As ComboBox) As String
        Return cbo.Text.Split("|"c)(0).Trim()
    End Function

    ''' <summary>
    ''' The caller passes the table name and its where clause, and "select count(*) from " is put in
    ''' front. The ? placeholders are positional and filled in order from valores by Consulta. CInt
    ''' converts whatever numeric type the provider returns in the first cell.
    ''' </summary>
    Private Shared Function Cuenta(ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Return CInt(Consulta("select count(*) from " & sql, valores).Rows(0)(0))
    End Function

    ''' <summary>Imprimir opens the viewer in the menu with the report and its 4 header parameters.</summary>
    Private Shared Sub Imprime(ByVal boton As ToolStripButton, ByVal informe As String)
        ' Printing must show no message before the viewer is looked for.
        Assert.Empty(Mensajes(Sub() boton.PerformClick()))
        ' Last picks the most recently opened viewer when several are MDI children of the main
        ' menu.
        Dim Visor As VisorReporte = MenuIngresado().MdiChildren.OfType(Of VisorReporte)().Last()
        ' The report text is read from the first child control of crvReportes, and the header
        ' assertions that follow compare it with the grl_ globals.
        Dim Hoja As String = Visor.crvReportes.Controls(0).Text
        Assert.Contains("Informe: " & informe, Hoja)
        Assert.Contains("Razon_Social = Lecheria del Sur SpA", Hoja)
        Assert.Contains("Direccion = " & grl_Direccion & ", " & grl_Comuna, Hoja)
        Assert.Contains("Ciudad_Pais = " & grl_Ciudad & ", " & grl_Pais, Hoja)
        Assert.Contains("Giro = Lecheria", Hoja)
        Visor.Close()
        ' Both the viewer and the maintenance form that owns the toolbar button are closed, so the
        ' next test finds no leftover MDI children.
        boton.Owner.FindForm().Close()
    End Sub

    ' --- countries ---

    <Fact>
    Public Sub Pais_GrabaNuevoBuscaPorCodigoCambiaYCancela()
        Dim f = Abrir(Of MantPais)()
        f.txtCodigo.Text = "AR"
        ' An existing country is loaded and then cancelled, so the lookup of QA that follows runs
        ' on fields that were filled before.
        Salir(f.txtCodigo)
        f.Cancelar.PerformClick()
        f.txtCodigo.Text = "QA"
        ' Salir returns the messages shown while leaving the field. An empty list for an unknown
        ' code means a new record is started without a prompt.
        Assert.Empty(Salir(f.txtCodigo))
        ' A code not found clears the customs code of the country looked up before, as it does the description.
        Assert.Equal({"", "0"}, {f.txtDescripcion.Text, f.txtCodAduana.Text})
        ' Eliminar stays disabled while the code is not yet in the table.
        Assert.False(f.Eliminar.Enabled)
        f.txtDescripcion.Text = "Qatarlandia"
        f.txtCodAduana.Text = "321"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        ' A successful save empties the code box. The row is then checked with all three values,
        ' and the customs code is compared as the number 321.
        Assert.Equal("", f.txtCodigo.Text)
        Assert.Equal(1, Cuenta("PAIS where PAIS_ID_PAIS = ? and PAIS_DESCRIPCION = ? and PAIS_CODADUANA = ?", "QA", "Qatarlandia", 321))

        f.txtCodigo.Text = "QA"
        ' The same code now finds the row, fills the fields and enables Eliminar. The following
        ' Grabar updates that row, so the count stays 1 with the new description, and the
        ' apostrophe shows that a quote reaches the table intact.
        Assert.Empty(Salir(f.txtCodigo))
        Assert.Equal({"Qatarlandia", "321"}, {f.txtDescripcion.Text, f.txtCodAduana.Text})
        Assert.True(f.Eliminar.Enabled)
        f.txtDescripcion.Text = "Qatar d'Oriente"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal(1, Cuenta("PAIS where PAIS_ID_PAIS = ? and PAIS_DESCRIPCION = ?", "QA", "Qatar d'Oriente"))

        f.txtCodigo.Text = "CL"
        Salir(f.txtCodigo)
        ' Cancelar on a loaded country shows no message, empties the three fields and leaves the
        ' code box enabled for a new entry.
        Assert.Empty(Mensajes(Sub() f.Cancelar.PerformClick()))
        Assert.Equal({"", "", ""}, {f.txtCodigo.Text, f.txtDescripcion.Text, f.txtCodAduana.Text})
        Assert.True(f.txtCodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Pais_BuscaEnDialogoPorBotonYF2YElimina()
        ' The row is written through clsAdmin before the form opens, so the dialog has a known
        ' description to find.
        Dim p As New clsAdmin.Paises With {.strConexion = str_Conexion, .IDPais = "QB", .Descripcion = "Quebecia", .CodigoAduna = 5}
        p.Grabar()
        Dim f = Abrir(Of MantPais)()
        ' The toolbar Buscar and F2 in the code box open the same dialog. Each route must fill the
        ' form from the chosen row and show nothing.
        Assert.Empty(Elegir(Of BPais)(Sub() f.Buscar.PerformClick(), "Quebecia"))
        Assert.Equal({"QB", "Quebecia", "5"}, {f.txtCodigo.Text, f.txtDescripcion.Text, f.txtCodAduana.Text})
        f.Cancelar.PerformClick()
        Assert.Empty(Elegir(Of BPais)(F2(f.txtCodigo), "Quebecia"))
        Assert.Equal("QB", f.txtCodigo.Text)
        ' Passing "Yes" answers the confirmation. The list holding only the question means no
        ' error followed, and the code box is emptied afterwards.
        Assert.Equal({"¿Seguro que desea eliminar este País?"}, Mensajes(Sub() f.Eliminar.PerformClick(), "Yes"))
        Assert.Equal("", f.txtCodigo.Text)
        Assert.Equal(0, Cuenta("PAIS where PAIS_ID_PAIS = ?", "QB"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Pais_Imprime()
        ' The report name expected in the viewer text is infPais.
        Imprime(Abrir(Of MantPais)().Imprimir, "infPais")
    End Sub

    ' --- regions ---

    <Fact>
    Public Sub Region_GrabaNuevoBuscaPorCodigoCambiaYCancela()
        Dim f = Abrir(Of MantRegiones)()
        ' Region codes are numeric, so "61" is stored and counted as the integer 61.
        f.txtCodigo.Text = "61"
        Assert.Empty(Salir(f.txtCodigo))
        Assert.False(f.Eliminar.Enabled)
        f.txtDescripcion.Text = "Región LXI"
        f.txtNombre.Text = "Región de Prueba"
        f.txtCapital.Text = "Villa Prueba"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal("", f.txtCodigo.Text)
        ' A region has three text fields besides the code. The count checks the name and the
        ' capital; the description is checked on the reload below.
        Assert.Equal(1, Cuenta("REGION where REGI_ID_REGION = ? and REGI_NOMBRE = ? and REGI_CAPITAL = ?", 61, "Región de Prueba", "Villa Prueba"))

        f.txtCodigo.Text = "61"
        Assert.Empty(Salir(f.txtCodigo))
        Assert.Equal({"Región LXI", "Región de Prueba", "Villa Prueba"}, {f.txtDescripcion.Text, f.txtNombre.Text, f.txtCapital.Text})
        Assert.True(f.Eliminar.Enabled)
        ' Only the capital changes, and the count with the new capital and the same code proves
        ' the save updated the row.
        f.txtCapital.Text = "Puerto Prueba"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal(1, Cuenta("REGION where REGI_ID_REGION = ? and REGI_CAPITAL = ?", 61, "Puerto Prueba"))

        f.txtCodigo.Text = "5"
        Salir(f.txtCodigo)
        ' Region 5 exists. Cancelling after loading it clears all four boxes and re-enables the
        ' code box.
        f.Cancelar.PerformClick()
        Assert.Equal({"", "", "", ""}, {f.txtCodigo.Text, f.txtDescripcion.Text, f.txtNombre.Text, f.txtCapital.Text})
        Assert.True(f.txtCodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Region_BuscaEnDialogoPorBotonYF2YElimina()
        ' Region 62 is saved directly, and the dialog finds it by its description, "Región LXII".
        Dim r As New clsAdmin.Regiones With {.strConexion = str_Conexion, .IDRegion = 62, .Descripcion = "Región LXII", .Nombre = "Región Dos", .Capital = "Villa Dos"}
        r.Grabar()
        Dim f = Abrir(Of MantRegiones)()
        Assert.Empty(Elegir(Of BRegion)(Sub() f.Buscar.PerformClick(), "Región LXII"))
        ' The form shows the numeric code as the text "62".
        Assert.Equal({"62", "Región Dos"}, {f.txtCodigo.Text, f.txtNombre.Text})
        f.Cancelar.PerformClick()
        Assert.Empty(Elegir(Of BRegion)(F2(f.txtCodigo), "Región LXII"))
        Assert.Equal("62", f.txtCodigo.Text)
        Assert.Equal({"¿Seguro que desea eliminar esta Región?"}, Mensajes(Sub() f.Eliminar.PerformClick(), "Yes"))
        Assert.Equal(0, Cuenta("REGION where REGI_ID_REGION = ?", 62))
        f.Close()
    End Sub

    <Fact>
    Public Sub Region_Imprime()
        Imprime(Abrir(Of MantRegiones)().Imprimir, "infRegion")
    End Sub

    ' --- provinces ---

    <Fact>
    Public Sub Provincia_GrabaNuevoBuscaPorCodigoCambiaYCancela()
        Dim f = Abrir(Of MantProvincias)()
        ' A province's key is its region plus its own code. The region name picked here is stored
        ' as REGI_ID_REGION 8, as the count below shows.
        Seleccionar(f.cboRegion, "Región VIII")
        f.TxtCodigoProvincia.Text = "61"
        Assert.Empty(Salir(f.TxtCodigoProvincia))
        Assert.False(f.Eliminar.Enabled)
        f.TxtDescripcion.Text = "Arauco"
        f.TxtCapital.Text = "Lebu"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal("", f.TxtCodigoProvincia.Text)
        Assert.Equal(1, Cuenta("PROVINCIA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ? and PROV_DESCRIPCION = ? and PROV_CAPITAL = ?", 8, 61, "Arauco", "Lebu"))

        ' The region is picked again before the second lookup, so the two-part key is complete
        ' whatever the save left in the combo.
        Seleccionar(f.cboRegion, "Región VIII")
        f.TxtCodigoProvincia.Text = "61"
        Assert.Empty(Salir(f.TxtCodigoProvincia))
        Assert.Equal({"Arauco", "Lebu"}, {f.TxtDescripcion.Text, f.TxtCapital.Text})
        Assert.True(f.Eliminar.Enabled)
        f.TxtCapital.Text = "Cañete"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal(1, Cuenta("PROVINCIA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ? and PROV_CAPITAL = ?", 8, 61, "Cañete"))

        Seleccionar(f.cboRegion, "Región V")
        f.TxtCodigoProvincia.Text = "1"
        Salir(f.TxtCodigoProvincia)
        f.Cancelar.PerformClick()
        Assert.Equal({"", "", ""}, {f.TxtCodigoProvincia.Text, f.TxtDescripcion.Text, f.TxtCapital.Text})
        ' The combo and the code box must both be enabled after Cancelar. And evaluates both
        ' booleans, which gives the same result here.
        Assert.True(f.cboRegion.Enabled And f.TxtCodigoProvincia.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Provincia_BuscaEnDialogoPorBotonYF2YElimina()
        ' A province in region 10 is saved directly. Choosing it in the dialog must also set the
        ' region combo, because the key spans both fields.
        Dim p As New clsAdmin.Provincias With {.strConexion = str_Conexion, .IDRegion = 10, .IDProvincia = 62, .Descripcion = "Chiloé", .Capital = "Castro"}
        p.Grabar()
        Dim f = Abrir(Of MantProvincias)()
        Assert.Empty(Elegir(Of BProvincia)(Sub() f.Buscar.PerformClick(), "Chiloé"))
        Assert.Equal({"Región X", "62", "Castro"}, {f.cboRegion.Text, f.TxtCodigoProvincia.Text, f.TxtCapital.Text})
        f.Cancelar.PerformClick()
        Assert.Empty(Elegir(Of BProvincia)(F2(f.TxtCodigoProvincia), "Chiloé"))
        Assert.Equal({"Región X", "62"}, {f.cboRegion.Text, f.TxtCodigoProvincia.Text})
        Assert.Equal({"¿Seguro que desea eliminar esta Provincia?"}, Mensajes(Sub() f.Eliminar.PerformClick(), "Yes"))
        Assert.Equal(0, Cuenta("PROVINCIA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ?", 10, 62))
        f.Close()
    End Sub

    <Fact>
    Public Sub Provincia_Imprime()
        Imprime(Abrir(Of MantProvincias)().Imprimir, "infProvincia")
    End Sub

    ' --- cities ---

    <Fact>
    Public Sub Ciudad_GrabaNuevoBuscaPorCodigoCambiaYCancela()
        Dim f = Abrir(Of MantCiudad)()
        ' A city's key is its country plus its code. "Argentina" is stored as PAIS_ID_PAIS "AR".
        Seleccionar(f.cboPais, "Argentina")
        f.TxtCodigo.Text = "61"
        Assert.Empty(Salir(f.TxtCodigo))
        Assert.False(f.Eliminar.Enabled)
        f.TxtDescripcion.Text = "Rosario"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal("", f.TxtCodigo.Text)
        Assert.Equal(1, Cuenta("CIUDAD where PAIS_ID_PAIS = ? and CIUD_ID_CIUDAD = ? and CIUD_DESCRIPCION = ?", "AR", 61, "Rosario"))

        Seleccionar(f.cboPais, "Argentina")
        f.TxtCodigo.Text = "61"
        Assert.Empty(Salir(f.TxtCodigo))
        Assert.Equal("Rosario", f.TxtDescripcion.Text)
        Assert.True(f.Eliminar.Enabled)
        ' Changing the description of the loaded city updates the same row, so the count with the
        ' old key and the new text is 1.
        f.TxtDescripcion.Text = "Rosario de Santa Fe"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal(1, Cuenta("CIUDAD where PAIS_ID_PAIS = ? and CIUD_ID_CIUDAD = ? and CIUD_DESCRIPCION = ?", "AR", 61, "Rosario de Santa Fe"))

        Seleccionar(f.cboPais, "Chile")
        f.TxtCodigo.Text = "1"
        Salir(f.TxtCodigo)
        f.Cancelar.PerformClick()
        Assert.Equal({"", ""}, {f.TxtCodigo.Text, f.TxtDescripcion.Text})
        ' After Cancelar the country combo and the code box are both usable again.
        Assert.True(f.cboPais.Enabled And f.TxtCodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Ciudad_BuscaEnDialogoPorBotonYF2YElimina()
        Dim c As New clsAdmin.Ciudades With {.strConexion = str_Conexion, .IDPais = "CL", .IDCiudad = 62, .Descripcion = "Punta Arenas"}
        c.Grabar()
        Dim f = Abrir(Of MantCiudad)()
        Assert.Empty(Elegir(Of BCiudad)(Sub() f.Buscar.PerformClick(), "Punta Arenas"))
        ' The dialog choice sets the country combo, the code and the description together.
        Assert.Equal({"Chile", "62", "Punta Arenas"}, {f.cboPais.Text, f.TxtCodigo.Text, f.TxtDescripcion.Text})
        f.Cancelar.PerformClick()
        Assert.Empty(Elegir(Of BCiudad)(F2(f.TxtCodigo), "Punta Arenas"))
        Assert.Equal({"Chile", "62", "Punta Arenas"}, {f.cboPais.Text, f.TxtCodigo.Text, f.TxtDescripcion.Text})
        Assert.Equal({"¿Seguro que desea eliminar esta Ciudad?"}, Mensajes(Sub() f.Eliminar.PerformClick(), "Yes"))
        Assert.Equal(0, Cuenta("CIUDAD where PAIS_ID_PAIS = ? and CIUD_ID_CIUDAD = ?", "CL", 62))
        ' A country saved after the form opened is not in its combo: no other country is taken for it.
        Dim p As New clsAdmin.Paises With {.strConexion = str_Conexion, .IDPais = "QZ", .Descripcion = "Quzlandia", .CodigoAduna = 7}
        p.Grabar()
        c = New clsAdmin.Ciudades With {.strConexion = str_Conexion, .IDPais = "QZ", .IDCiudad = 63, .Descripcion = "Quzburgo"}
        c.Grabar()
        ' The combo was filled when the form opened, so it lacks QZ. Picking Quzburgo yields the
        ' country message instead of loading the city under another country.
        Assert.Equal({"Debe seleccionar un País."}, Elegir(Of BCiudad)(Sub() f.Buscar.PerformClick(), "Quzburgo"))
        ' The city is deleted before its country, because a country with cities cannot be deleted
        ' (see the message checked in EliminarLoQueNoEstaOLoQueTieneDependientes).
        c.Eliminar() : p.Eliminar()
        ' The code is emptied before closing, as after every failed lookup in this file.
        f.TxtCodigo.Text = ""
        f.Close()
    End Sub

    <Fact>
    Public Sub Ciudad_Imprime()
        Imprime(Abrir(Of MantCiudad)().Imprimir, "infCiudad")
    End Sub

    ' --- communes ---

    <Fact>
    Public Sub Comuna_GrabaNuevoBuscaPorCodigoCambiaYCancela()
        Dim f = Abrir(Of MantComunas)()
        Seleccionar(f.cboRegion, "Región X")
        ' Choosing Región X refills the province combo with only that region's provinces, sorted
        ' by name. The items are strings whose text before "|" is the name.
        Assert.Equal({"Llanquihue", "Osorno"}, f.cboProvincia.Items.Cast(Of Object).Select(Function(x) CStr(x).Split("|"c)(0).Trim()))
        ' Osorno is province 3 of region 10, as the count below uses.
        Seleccionar(f.cboProvincia, "Osorno")
        f.txtCodigo.Text = "61"
        Assert.Empty(Salir(f.txtCodigo))
        Assert.False(f.Eliminar.Enabled)
        f.txtDescripcion.Text = "Río Negro"
        ' CONARA and Tesoreria are numeric codes and are compared as the number 10305 in the
        ' table.
        f.txtCONARA.Text = "10305"
        f.txtTesoreria.Text = "10305"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal("", f.txtCodigo.Text)
        Assert.Equal(1, Cuenta("COMUNA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ? and COMU_ID_COMUNA = ? and COMU_DESCRIPCION = ? and COMU_CONARA_SII = ?", 10, 3, 61, "Río Negro", 10305))

        f.txtCodigo.Text = "61"
        ' Region and province are not picked again here. After Grabar the combos still hold Región
        ' X and Osorno, which the count with 10 and 3 confirms.
        Assert.Empty(Salir(f.txtCodigo))
        Assert.Equal({"Río Negro", "10305", "10305"}, {f.txtDescripcion.Text, f.txtCONARA.Text, f.txtTesoreria.Text})
        Assert.True(f.Eliminar.Enabled)
        f.txtTesoreria.Text = "10399"
        Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
        Assert.Equal(1, Cuenta("COMUNA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ? and COMU_ID_COMUNA = ? and COMU_TESORERIA = ?", 10, 3, 61, 10399))

        f.txtCodigo.Text = "1"
        Salir(f.txtCodigo)
        ' Commune 1 of Osorno is itself named Osorno, so the description shows the lookup really
        ' loaded a row before Cancelar cleared it.
        Assert.Equal("Osorno", f.txtDescripcion.Text)
        f.Cancelar.PerformClick()
        Assert.Equal({"", ""}, {f.txtCodigo.Text, f.txtDescripcion.Text})
        Assert.True(f.txtCodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Comuna_BuscaEnDialogoPorBotonYF2YElimina()
        ' Frutillar goes into province 1 of region 10, which the form later shows as Llanquihue.
        Dim c As New clsAdmin.Comunas With {.strConexion = str_Conexion, .IDRegion = 10, .IDProvincia = 1, .IDComuna = 62, .Descripcion = "Frutillar", .CONARA = 10105, .Tesoreria = 10105}
        c.Grabar()
        Dim f = Abrir(Of MantComunas)()
        Assert.Empty(Elegir(Of BComuna)(Sub() f.Buscar.PerformClick(), "Frutillar"))
        ' Texto strips the "|" part, so the combos compare by name only.
        Assert.Equal({"Región X", "Llanquihue", "62", "Frutillar"}, {Texto(f.cboRegion), Texto(f.cboProvincia), f.txtCodigo.Text, f.txtDescripcion.Text})
        f.Cancelar.PerformClick()
        Assert.Empty(Elegir(Of BComuna)(F2(f.txtCodigo), "Frutillar"))
        Assert.Equal({"Región X", "Llanquihue", "62"}, {Texto(f.cboRegion), Texto(f.cboProvincia), f.txtCodigo.Text})
        ' Only the number of messages is pinned here, one confirmation and nothing after it.
        Assert.Single(Mensajes(Sub() f.Eliminar.PerformClick(), "Yes"))
        Assert.Equal(0, Cuenta("COMUNA where REGI_ID_REGION = ? and PROV_ID_PROVINCIA = ? and COMU_ID_COMUNA = ?", 10, 1, 62))
        f.Close()
    End Sub

    <Fact>
    Public Sub Comuna_Imprime()
        Imprime(Abrir(Of MantComunas)().Imprimir, "infComuna")
    End Sub
    ' --- error paths ---

    <Fact>
    Public Sub CodigoVacioOFaltanteMuestraSuMensaje()
        Dim r = Abrir(Of MantRegiones)()
        ' "00" counts as a zero code and gets the same two-digit message as a missing code.
        r.txtCodigo.Text = "00"
        Assert.Equal({"Debe ingresar código de la Región (campo numerico de dos digitos enteros)."}, Salir(r.txtCodigo))
        r.txtCodigo.Text = ""
        r.Close()
        Dim p = Abrir(Of MantProvincias)()
        p.TxtCodigoProvincia.Text = "1"
        ' With no region chosen, the region message comes first, whatever code was typed.
        Assert.Equal({"Debe seleccionar una Región."}, Salir(p.TxtCodigoProvincia))
        Seleccionar(p.cboRegion, "Región X")
        p.TxtCodigoProvincia.Text = "0"
        Assert.Equal({"Debe ingresar código de la Provincia (campo numerico de dos digitos enteros)."}, Salir(p.TxtCodigoProvincia))
        p.TxtCodigoProvincia.Text = ""
        p.Close()
        Dim c = Abrir(Of MantCiudad)()
        c.TxtCodigo.Text = "1"
        Assert.Equal({"Debe seleccionar un País."}, Salir(c.TxtCodigo))
        Seleccionar(c.cboPais, "Chile")
        c.TxtCodigo.Text = "0"
        Assert.Equal({"Debe ingresar código de Ciudad (campo numerico de dos digitos enteros)."}, Salir(c.TxtCodigo))
        c.TxtCodigo.Text = ""
        c.Close()
        Dim m = Abrir(Of MantComunas)()
        m.txtCodigo.Text = "1"
        Assert.Equal({"Debe seleccionar una Región."}, Salir(m.txtCodigo))
        Seleccionar(m.cboRegion, "Región X")
        ' With a region but no province chosen, the province message is shown even though the code
        ' is unchanged.
        Assert.Equal({"Debe seleccionar una Provincia."}, Salir(m.txtCodigo))
        Seleccionar(m.cboProvincia, "Osorno")
        m.txtCodigo.Text = "0"
        ' The expected commune message starts with a line break, unlike the other forms' messages.
        Assert.Equal({vbCrLf & "Debe ingresar código de la Comuna (campo numerico de dos digitos enteros)."}, Salir(m.txtCodigo))
        m.txtCodigo.Text = ""
        m.Close()
        ' The class checks an empty country code in Buscar itself and reports through msgError
        ' without any form involved.
        Dim q As New clsAdmin.Paises With {.strConexion = str_Conexion, .IDPais = ""}
        q.Buscar()
        Assert.Equal("Debe ingresar código del País.", q.msgError)
    End Sub

    <Fact>
    Public Sub CamposFaltantesNoSeGraban()
        Dim p = Abrir(Of MantPais)()
        p.txtCodigo.Text = "QC"
        Salir(p.txtCodigo)
        ' Each missing field gives one "- " line ending in vbCrLf, all in one message. After the
        ' refusal the code stays in the box, which shows the form was not reset.
        Assert.Equal({"- Debe ingresar la Descripción del País" & vbCrLf}, Mensajes(Sub() p.Grabar.PerformClick()))
        Assert.Equal("QC", p.txtCodigo.Text)
        p.Cancelar.PerformClick() : p.Close()
        Dim r = Abrir(Of MantRegiones)()
        r.txtCodigo.Text = "63"
        Salir(r.txtCodigo)
        r.txtNombre.Text = "Sin descripción"
        ' Two fields are missing here, and Equal fixes their order: description first, then
        ' capital.
        Assert.Equal({"- Debe ingresar la Descripción de la Región" & vbCrLf & "- Debe ingresar la Capital de la Región" & vbCrLf}, Mensajes(Sub() r.Grabar.PerformClick()))
        r.Cancelar.PerformClick() : r.Close()
        Dim v = Abrir(Of MantProvincias)()
        Seleccionar(v.cboRegion, "Región X")
        v.TxtCodigoProvincia.Text = "63"
        Salir(v.TxtCodigoProvincia)
        v.TxtDescripcion.Text = "Sin capital"
        Assert.Equal({"- Debe ingresar la Capital de la Provincia" & vbCrLf}, Mensajes(Sub() v.Grabar.PerformClick()))
        v.Cancelar.PerformClick() : v.Close()
        Dim c = Abrir(Of MantCiudad)()
        Seleccionar(c.cboPais, "Perú")
        c.TxtCodigo.Text = "63"
        Salir(c.TxtCodigo)
        ' For cities and communes only the message count is checked, not its wording.
        Assert.Single(Mensajes(Sub() c.Grabar.PerformClick()))
        c.Cancelar.PerformClick() : c.Close()
        Dim m = Abrir(Of MantComunas)()
        Seleccionar(m.cboRegion, "Región X")
        Seleccionar(m.cboProvincia, "Osorno")
        m.txtCodigo.Text = "63"
        Salir(m.txtCodigo)
        Assert.Single(Mensajes(Sub() m.Grabar.PerformClick()))
        m.Cancelar.PerformClick() : m.Close()
        ' The sum of five counts is zero only if no table gained a row with code 63. Each count
        ' filters by code alone.
        Assert.Equal(0, Cuenta("PAIS where PAIS_ID_PAIS = ?", "QC") + Cuenta("REGION where REGI_ID_REGION = ?", 63) + Cuenta("PROVINCIA where PROV_ID_PROVINCIA = ?", 63) +
                     Cuenta("CIUDAD where CIUD_ID_CIUDAD = ?", 63) + Cuenta("COMUNA where COMU_ID_COMUNA = ?", 63))
    End Sub

    <Fact>
    Public Sub EliminarLoQueNoEstaOLoQueTieneDependientes()
        Dim p As New clsAdmin.Paises With {.strConexion = str_Conexion, .IDPais = "QD", .Descripcion = "Desaparecida"}
        ' The row exists while the form loads it and is then deleted behind the form's back, so
        ' Eliminar meets a vanished record.
        p.Grabar()
        Dim f = Abrir(Of MantPais)()
        f.txtCodigo.Text = "QD"
        Salir(f.txtCodigo)
        p.Eliminar()
        ' No answer is passed, yet the confirmation is followed by the existence check. The failed
        ' deletion leaves the code in the box.
        Assert.Equal({"¿Seguro que desea eliminar este País?", "El País no existe."}, Mensajes(Sub() f.Eliminar.PerformClick()))
        Assert.Equal("QD", f.txtCodigo.Text)
        f.Cancelar.PerformClick() : f.Close()

        ' x is Object, so the members are resolved late. One lambda thus serves every clsAdmin
        ' class that has strConexion, Eliminar and msgError.
        Dim Mensaje = Function(x As Object) As String
                          x.strConexion = str_Conexion
                          x.Eliminar()
                          Return x.msgError
                      End Function
        ' Each case below covers either a key that does not exist or a row that still has
        ' dependents: country CL, region 10, province 10/3 and city CL/1.
        Assert.Equal("El País tiene Ciudades o Empresas asociadas, no se puede eliminar.", Mensaje(New clsAdmin.Paises With {.IDPais = "CL"}))
        Assert.Equal("La Región no existe.", Mensaje(New clsAdmin.Regiones With {.IDRegion = 64}))
        Assert.Equal("La Región tiene Provincias asociadas, no se puede eliminar.", Mensaje(New clsAdmin.Regiones With {.IDRegion = 10}))
        Assert.Equal("La Provincia no existe.", Mensaje(New clsAdmin.Provincias With {.IDRegion = 10, .IDProvincia = 64}))
        Assert.Equal("La Provincia tiene Comunas asociadas, no se puede eliminar.", Mensaje(New clsAdmin.Provincias With {.IDRegion = 10, .IDProvincia = 3}))
        Assert.Equal("La Ciudad no existe.", Mensaje(New clsAdmin.Ciudades With {.IDPais = "AR", .IDCiudad = 64}))
        Assert.Equal("La Ciudad tiene Empresas asociadas, no se puede eliminar.", Mensaje(New clsAdmin.Ciudades With {.IDPais = "CL", .IDCiudad = 1}))
        Assert.Equal("La Comuna no existe.", Mensaje(New clsAdmin.Comunas With {.IDRegion = 10, .IDProvincia = 3, .IDComuna = 64}))
    End Sub

    <Fact>
    Public Sub EliminarSinConexionLoDice()
        For Each x As Object In {New clsAdmin.Paises With {.IDPais = "CL"}, New clsAdmin.Regiones With {.IDRegion = 10}, New clsAdmin.Provincias With {.IDRegion = 10, .IDProvincia = 3},
                                 New clsAdmin.Ciudades With {.IDPais = "CL", .IDCiudad = 1}, New clsAdmin.Comunas With {.IDRegion = 10, .IDProvincia = 3, .IDComuna = 1}, New clsAdmin.Perfiles With {.IDPerfil = 1}}
            ' An invalid provider makes the connection fail. The provider name must appear in
            ' msgError, so the error is reported there and not raised to the caller.
            x.strConexion = "Provider=Ninguno"
            x.Eliminar()
            Assert.Contains("Ninguno", x.msgError)
        Next
    End Sub

    <Fact>
    Public Sub EliminarTrasUnGrabarRechazadoElimina()
        ' The form keeps its class object: a save refused for a missing field, then Eliminar.
        Dim Rechaza = Function(x As Object) As String
                          x.strConexion = str_Conexion
                          ' The first Grabar stores the row. The second, with an empty
                          ' description, is refused and leaves msgError set. The Eliminar on the
                          ' same object must still delete the row and reset msgError to "".
                          x.Descripcion = "Existente"
                          x.Grabar()
                          x.Descripcion = ""
                          x.Grabar()
                          Assert.NotEqual("", x.msgError)
                          x.Eliminar()
                          Return x.msgError
                      End Function
        Assert.Equal("", Rechaza(New clsAdmin.Paises With {.IDPais = "QE"}))
        ' Regions are given a name and a capital, and provinces a capital, so the description is
        ' the only field missing when the second save is refused.
        Assert.Equal("", Rechaza(New clsAdmin.Regiones With {.IDRegion = 65, .Nombre = "N", .Capital = "C"}))
        Assert.Equal("", Rechaza(New clsAdmin.Provincias With {.IDRegion = 10, .IDProvincia = 65, .Capital = "C"}))
        Assert.Equal("", Rechaza(New clsAdmin.Ciudades With {.IDPais = "PE", .IDCiudad = 65}))
        Assert.Equal("", Rechaza(New clsAdmin.Comunas With {.IDRegion = 10, .IDProvincia = 3, .IDComuna = 65}))
        ' All five rows with code 65 must be gone after the deletions.
        Assert.Equal(0, Cuenta("PAIS where PAIS_ID_PAIS = ?", "QE") + Cuenta("REGION where REGI_ID_REGION = ?", 65) + Cuenta("PROVINCIA where PROV_ID_PROVINCIA = ?", 65) +
                     Cuenta("CIUDAD where CIUD_ID_CIUDAD = ?", 65) + Cuenta("COMUNA where COMU_ID_COMUNA = ?", 65))
    End Sub

    ''' <summary>A second Buscar on the same object reads its own row, also after a filler loaded the list.</summary>
    <Fact>
    Public Sub SegundaBusquedaLeeSuPropiaFila()
        Dim c As New clsAdmin.Ciudades With {.strConexion = str_Conexion, .IDPais = "PE", .IDCiudad = 1}
        c.Buscar()
        c.IDCiudad = 2
        ' After code 1 is read, changing the code to 2 must make the second Buscar return Arequipa
        ' and not reuse the first row.
        c.Buscar()
        Assert.Equal("Arequipa", c.Descripcion)
        Dim r As New clsAdmin.Regiones With {.strConexion = str_Conexion}
        ' The filler loads the list into the same object first. A later Buscar must still read
        ' region 10 by itself.
        r.Llenar_cboRegion(New System.Web.UI.WebControls.DropDownList)
        r.IDRegion = 10
        r.Buscar()
        Assert.Equal("Región X", r.Descripcion)
        Dim m As New clsAdmin.Comunas With {.strConexion = str_Conexion, .IDRegion = 13, .IDProvincia = 1, .IDComuna = 14}
        m.Buscar()
        m.IDComuna = 99
        m.Buscar()
        ' Commune 14 is found, then code 99 is not. Existe becomes False and Descripcion is
        ' emptied instead of keeping the earlier commune's text.
        Assert.Equal({"False", ""}, {CStr(m.Existe), m.Descripcion})
    End Sub

    ' --- fillers no form uses ---

    Private Shared Function Lista(ByVal d As System.Web.UI.WebControls.DropDownList) As String()
        ' Each web item becomes "Text=Value", so "Chile=CL" pins both the shown name and the key.
        Return d.Items.Cast(Of System.Web.UI.WebControls.ListItem).Select(Function(i) i.Text & "=" & i.Value).ToArray()
    End Function

    <Fact>
    Public Sub LlenadoresWebParaUnaPagina()
        ' A fresh DropDownList is made on every call. If(x.msgError, "") treats Nothing as no
        ' error.
        Dim Llena = Function(x As Object, llenar As Action(Of Object, System.Web.UI.WebControls.DropDownList)) As String()
                        Dim d As New System.Web.UI.WebControls.DropDownList
                        x.strConexion = str_Conexion
                        llenar(x, d)
                        Assert.Equal("", If(x.msgError, ""))
                        Return Lista(d)
                    End Function
        Dim l = Llena(New clsAdmin.Paises, Sub(x, d) x.Llenar_cboPais(d))
        ' The web fillers start with "-- vacio --" valued "0".
        Assert.Equal("-- vacio --=0", l(0)) : Assert.Contains("Chile=CL", l)
        ' The same object fills a second list: only that list's rows.
        Dim Ciudad As New clsAdmin.Ciudades
        l = Llena(Ciudad, Sub(x, d) x.Llenar_cboCiudad(d, "AR"))
        Assert.Equal("-- vacio --=0", l(0)) : Assert.Contains("Mendoza=2", l) : Assert.DoesNotContain("Lima=1", l)
        l = Llena(Ciudad, Sub(x, d) x.Llenar_cboCiudadWeb(d, "PE", New DataSet, "T"))
        Assert.Equal("Todos=", l(0)) : Assert.Contains("Lima=1", l) : Assert.DoesNotContain("Mendoza=2", l)
        l = Llena(New clsAdmin.Ciudades, Sub(x, d) x.Llenar_cboCiudadPais(d))
        ' The combined list's value is the country code plus a three-digit city code: Arequipa,
        ' city 2 of PE, gives "PE002".
        Assert.Equal("-- vacio --=0", l(0)) : Assert.Contains("Arequipa=PE002", l)
        Dim Region As New clsAdmin.Regiones
        Llena(Region, Sub(x, d) x.Llenar_cboRegion(d))
        ' The same object fills the list twice. Single proves Región X appears once, so the second
        ' fill does not add to rows left by the first.
        l = Llena(Region, Sub(x, d) x.Llenar_cboRegion(d))
        Assert.Equal("-- vacio --=0", l(0)) : Assert.Single(l, "Región X=10")
        l = Llena(New clsAdmin.Provincias, Sub(x, d) x.Llenar_cboProvincias(d, 13))
        ' The provinces of region 13 are sorted by name after the placeholder.
        Assert.Equal({"-- vacio --=0", "Cordillera=2", "Santiago=1"}, l)
        Dim Comuna As New clsAdmin.Comunas
        l = Llena(Comuna, Sub(x, d) x.Llenar_cboComunas(d, 13, 1))
        Assert.Equal({"-- vacio --=0", "Las Condes=14", "Providencia=23", "Santiago=1"}, l)
        l = Llena(Comuna, Sub(x, d) x.Llenar_cboComunas(d, 13, 2))
        ' The second province's list on the same object holds only its own commune.
        Assert.Equal({"-- vacio --=0", "Puente Alto=1"}, l)
        l = Llena(New clsAdmin.Comunas, Sub(x, d) x.Llenar_cboCONARA(d))
        Assert.Equal("-- vacio --=0", l(0)) : Assert.Contains("Purranque=100303", l)
    End Sub

    <Fact>
    Public Sub LlenadoresWinFormsConVacio()
        ' The combo sits on a shown form because a WinForms ComboBox produces items from a
        ' DataSource only once it has a binding context.
        Dim Forma As New Form
        Dim cbo As New ComboBox
        Forma.Controls.Add(cbo)
        Forma.Show()
        Dim Llena = Function(x As Object, llenar As Action(Of Object)) As String()
                        x.strConexion = str_Conexion
                        llenar(x)
                        Assert.Equal("", If(x.msgError, ""))
                        Cerrada(x)
                        ' Runs of 200 spaces are removed from the shown text. When the combo is
                        ' bound, "=" and the ValueMember column of the row are appended; unbound
                        ' items stay as bare text such as "Puente Alto|1".
                        Return Enumerable.Range(0, cbo.Items.Count).Select(Function(i) cbo.GetItemText(cbo.Items(i)).Replace(Space(200), "") &
                            If(cbo.DataSource Is Nothing, "", "=" & Convert.ToString(CType(cbo.Items(i), DataRowView)(cbo.ValueMember)))).ToArray()
                    End Function
        Dim l = Llena(New clsAdmin.Paises, Sub(x) x.Llenar_cboPaisWForms(cbo, True))
        ' With True this overload puts a blank item with an empty value first.
        Assert.Equal(" =", l(0)) : Assert.Contains("Chile=CL", l)
        l = Llena(New clsAdmin.Paises, Sub(x) x.Llenar_cboPaisWForms(cbo, New DataSet, True))
        ' The DataSet overload uses "-- vacio --" as its first item.
        Assert.Equal("-- vacio --=", l(0)) : Assert.Contains("Perú=PE", l)
        l = Llena(New clsAdmin.Ciudades, Sub(x) x.Llenar_cboCiudadWForms(cbo, "PE"))
        ' Without the flag no empty item is added, and the cities come sorted by name.
        Assert.Equal({"Arequipa=2", "Lima=1"}, l)
        l = Llena(New clsAdmin.Ciudades, Sub(x) x.Llenar_cboCiudadWForms(cbo, "PE", New DataSet))
        Assert.Equal({"Arequipa=2", "Lima=1"}, l)
        l = Llena(New clsAdmin.Ciudades, Sub(x) x.Llenar_cboCiudadPais(cbo, New DataSet, True))
        ' Here the value combines country and city, so Lima is "PE001".
        Assert.Equal("-- vacio --=", l(0)) : Assert.Contains("Lima=PE001", l)
        l = Llena(New clsAdmin.Ciudades, Sub(x) x.Llenar_cboCiudadWForms(cbo, New DataSet, True))
        ' In this list Lima's value is 9, not the 1 of the per-country list.
        Assert.Equal("-- vacio --=", l(0)) : Assert.Contains("Lima=9", l)
        ' A region read first does not narrow the list.
        Dim Region As New clsAdmin.Regiones With {.strConexion = str_Conexion, .IDRegion = 10}
        Region.Buscar()
        l = Llena(Region, Sub(x) x.Llenar_cboRegionWForms(cbo))
        Assert.Contains("Región X=10", l) : Assert.Contains("Región Metropolitana=13", l)
        l = Llena(New clsAdmin.Provincias, Sub(x) x.Llenar_cboProvinciaWForms(cbo, 13))
        Assert.Equal({"Cordillera=2", "Santiago=1"}, l)
        l = Llena(New clsAdmin.Provincias, Sub(x) x.Llenar_cboProvinciaWForms(cbo, 13, New DataSet))
        Assert.Equal({"Cordillera=2", "Santiago=1"}, l)
        l = Llena(New clsAdmin.Comunas, Sub(x) x.Llenar_cboComunaWForms(cbo, 13, 1))
        Assert.Equal({"Las Condes=14", "Providencia=23", "Santiago=1"}, l)
        l = Llena(New clsAdmin.Comunas, Sub(x) x.Llenar_cboComunaWForms(cbo, 13, 2, New DataSet))
        Assert.Equal({"Puente Alto=1"}, l)
        l = Llena(New clsAdmin.Comunas, Sub(x) x.Llenar_cboCONARA(cbo, New DataSet, True))
        Assert.Equal("-- vacio --=", l(0)) : Assert.Contains("Puente Alto=130201", l)
        l = Llena(New clsAdmin.Comunas, Sub(x) x.Llenar_cboComunaWForms(cbo, New DataSet, True))
        Assert.Equal("-- vacio --=", l(0)) : Assert.Contains("Puente Alto=10", l)
        ' Items cannot be changed while a DataSource is set, so the binding is removed and the
        ' list emptied before the unbound filler runs.
        cbo.DataSource = Nothing
        cbo.Items.Clear()
        Dim Comuna As New clsAdmin.Comunas
        l = Llena(Comuna, Sub(x) x.Llenar_cboComunaWinForms(cbo, 13, 2))
        Assert.Equal({"Puente Alto|1"}, l)
        ' Filled again, e.g. after the province changes: only the new province's comunas.
        l = Llena(Comuna, Sub(x) x.Llenar_cboComunaWinForms(cbo, 13, 1))
        Assert.Equal({"Las Condes|14", "Providencia|23", "Santiago|1"}, l)
        ' Closing the form disposes the combo with it.
        Forma.Close()
    End Sub
End Class
