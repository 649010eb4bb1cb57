Imports System.Globalization
Imports System.Threading

''' <summary>What the milk-collection tests share: a modal dialog answered from the test, a grid
''' cell edited as the user ends its edit.</summary>
Friend Module AyudasLeche
    ''' <summary>Runs accion, which shows a modal dialog, and hands the dialog to enDialogo.</summary>
    Function ConDialogo(ByVal accion As Action, ByVal enDialogo As Action(Of Form), Optional ByVal boton As String = "") As List(Of String)
        ' A Windows Forms timer ticks on the UI thread's message loop, and a modal dialog runs its
        ' own loop, so the ticks keep firing while accion is blocked in ShowDialog. That is what
        ' lets the test reach the dialog without a second thread.
        Dim Reloj As New System.Windows.Forms.Timer With {.Interval = 100}
        ' Makes enDialogo run at most once, even though the timer keeps ticking until it is
        ' disposed.
        Dim Hecho As Boolean = False
        AddHandler Reloj.Tick, Sub()
                                   ' Message boxes are skipped by their type name, so a box raised
                                   ' inside accion is never handed to enDialogo. The first other
                                   ' modal, visible form is taken as the dialog.
                                   Dim Dialogo As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.GetType().Name <> "MessageBoxForm")
                                   ' Until the dialog is open, each tick finds nothing and simply
                                   ' waits for the next one, 100 ms later.
                                   If Hecho OrElse Dialogo Is Nothing Then Exit Sub
                                   ' The flag is set before enDialogo runs. A button click or
                                   ' nested dialog inside enDialogo pumps messages, and a tick
                                   ' arriving then must not hand the same dialog over a second
                                   ' time.
                                   Hecho = True
                                   enDialogo(Dialogo)
                               End Sub
        ' The timer is started before accion, so it is already running when accion blocks in
        ' ShowDialog.
        Reloj.Start()
        Try
            ' Whatever Mensajes collects while accion runs is returned, including anything raised
            ' from inside enDialogo. The boton argument is passed through unchanged.
            Return Mensajes(accion, boton)
        Finally
            ' Disposing in Finally stops the timer even when accion throws. Without it, a later
            ' test's dialog could be handed to this enDialogo.
            Reloj.Dispose()
        End Try
    End Function

    ''' <summary>Double-clicks the row of a B* search dialog whose code column holds Codigo.</summary>
    Sub Elegir(ByVal Dialogo As Form, ByVal Codigo As String)
        Dim Grilla As DataGridView = Dialogo.Controls.Find("grdBuscar", True)(0)
        ' The code column is index 1, and the match is on text. So a bank is chosen as "097", its
        ' padded form, while a CAD is chosen as "97". First throws if no row matches, and the test
        ' fails there rather than choosing the wrong row.
        Grilla.CurrentCell = Grilla.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = Codigo).Cells(1)
        ' The chosen cell is made current first, so the double-click raised through the grid's
        ' protected OnDoubleClick acts on that row.
        Evento(Grilla, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>A cell the user edits: its new value, then the grid's CellEndEdit.</summary>
    Function Editar(ByVal Grilla As DataGridView, ByVal Fila As Integer, ByVal Columna As String, ByVal Valor As Object) As List(Of String)
        ' The value is written straight into the cell, without an editing control. The form's own
        ' logic only runs when CellEndEdit is raised on the next line.
        Grilla.Rows(Fila).Cells(Columna).Value = Valor
        ' The event arguments carry the column's index and the row, as a real end of edit would.
        ' What the handler shows is returned, e.g. the single rejection text each case of
        ' ProductoresRechazanCodigoRutYAsociadosNoValidos expects.
        Return Mensajes(Sub() Evento(Grilla, "OnCellEndEdit", New DataGridViewCellEventArgs(Grilla.Columns(Columna).Index, Fila)))
    End Function

    ''' <summary>One value of the test database.</summary>
    Function Valor(ByVal sql As String, ByVal ParamArray valores() As Object) As String
        ' The valores fill the query's ? placeholders in order, as the callers' single-parameter
        ' queries show.
        Dim Tabla As DataTable = Consulta(sql, valores)
        ' Both no rows and a NULL first cell give Nothing. So a GROUP_CONCAT over no rows reads as
        ' Nothing, as Assert.Null expects. Invariant culture keeps decimals as "3.00" even while a
        ' test runs under es-CL.
        Return If(Tabla.Rows.Count = 0 OrElse IsDBNull(Tabla.Rows(0)(0)), Nothing, Convert.ToString(Tabla.Rows(0)(0), CultureInfo.InvariantCulture))
    End Function
End Module

''' <summary>AlmeRio's master data from SelvaTec's menu (banks, CAD, producers) and clsLeche's
''' maintenance that no form uses (plants, bank-account types, control periods).</summary>
Public Class LecheMaestrosTests
    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so Preparar runs before each test in this class.
    ''' </summary>
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    ''' <summary>
    ''' One bank, code 97, goes through its whole life: created, found through the search dialog,
    ''' changed, reloaded by its code, then deleted after the confirmation is answered Yes.
    ''' </summary>
    <Fact>
    Public Sub BancosGrabaBuscaCambiaYElimina()
        Dim Forma As AlmeRio.MantBancos = Abrir("MantBancos")
        Forma.txtCodigo.Text = "97"
        Assert.Empty(Salir(Forma.txtCodigo))
        ' Leaving the box pads the code to three digits. That is why every later query and the
        ' search use '097'.
        Assert.Equal("097", Forma.txtCodigo.Text)
        Forma.txtDescripcion.Text = "Banco de Prueba"
        Forma.txtAbreviacion.Text = "PRUEBA"
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        ' The test never touches chkVigente, so the trailing 1 is what a new bank is saved with by
        ' default.
        Assert.Equal("Banco de Prueba|PRUEBA|1", Valor("SELECT CONCAT_WS('|', BANC_DESCRIPCION, BANC_ABREVIACION, BANC_VIGENCIA) FROM BANCOS WHERE BANC_CODIGO = '097'"))

        ' The search dialog must load the saved row back into the form. The description box shows
        ' that it did.
        Assert.Empty(ConDialogo(Sub() Forma.Buscar.PerformClick(), Sub(d) Elegir(d, "097")))
        Assert.Equal("Banco de Prueba", Forma.txtDescripcion.Text)
        Forma.txtDescripcion.Text = "Banco de Prueba Dos"
        Forma.chkVigente.Checked = False
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        ' Unchecking chkVigente is saved as 0, beside the new description.
        Assert.Equal("Banco de Prueba Dos|0", Valor("SELECT CONCAT_WS('|', BANC_DESCRIPCION, BANC_VIGENCIA) FROM BANCOS WHERE BANC_CODIGO = '097'"))

        Forma.txtCodigo.Text = "97"
        Salir(Forma.txtCodigo)
        ' Typing the code again and leaving the box reloads the bank from the database. The
        ' unchecked box proves the 0 was read back.
        Assert.False(Forma.chkVigente.Checked)
        ' "Yes" answers the confirmation. The question is the only message expected, so the delete
        ' itself shows nothing.
        Assert.Equal({"¿Seguro que desea eliminar Banco?"}, Mensajes(Sub() Forma.Eliminar.PerformClick(), "Yes"))
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM BANCOS WHERE BANC_CODIGO = '097'"))
        Forma.Dispose()
    End Sub

    ''' <summary>
    ''' A CAD, code 97, is saved first as a fixed-value charge, then changed to a credit on a
    ''' percentage, then deleted.
    ''' </summary>
    <Fact>
    Public Sub CadGrabaBuscaCambiaYElimina()
        Dim Forma As AlmeRio.MantCad = Abrir("MantCad")
        Forma.txtCodigo.Text = "97"
        Salir(Forma.txtCodigo)
        Forma.txtDescripcion.Text = "Descuento de prueba"
        Forma.txtAbreviacion.Text = "DESC PRU"
        Forma.chkCargo.Checked = True
        Forma.txtValor.Text = "1234"
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        ' With Cargo and a fixed value, MCAD_TIPO is 1 and MCAD_IND_TIPO_CALCULO is 1. MCAD_VALOR
        ' holds 1234 and the percentage is 0.00. The row records the session user as the one who
        ' entered it.
        Assert.Equal("Descuento de prueba|1|1|1234|0.00|" & SelvaTec.grl_IdUsuario, Valor("SELECT CONCAT_WS('|', MCAD_DESCRIPCION, MCAD_TIPO, MCAD_IND_TIPO_CALCULO, MCAD_VALOR, MCAD_PORCENTAJE, USER_CUENTA_INGRESO) FROM MAESTRO_CAD WHERE MCAD_CODIGO = 97"))

        Assert.Empty(ConDialogo(Sub() Forma.Buscar.PerformClick(), Sub(d) Elegir(d, "97")))
        ' chkValorFijo was never checked by the test; it shows after the load because the saved
        ' calculation type is 1.
        Assert.True(Forma.chkCargo.Checked AndAlso Forma.chkValorFijo.Checked)
        Assert.Equal("1234", Forma.txtValor.Text)
        Forma.chkAbono.Checked = True
        Forma.chkMontoNetoProd.Checked = True
        Forma.txtPorcentaje.Text = "3"
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        ' Abono turns into type 2 and chkMontoNetoProd into calculation type 3. The value drops to
        ' 0 and the percentage 3 is stored as 3.00.
        Assert.Equal("2|3|0|3.00", Valor("SELECT CONCAT_WS('|', MCAD_TIPO, MCAD_IND_TIPO_CALCULO, MCAD_VALOR, MCAD_PORCENTAJE) FROM MAESTRO_CAD WHERE MCAD_CODIGO = 97"))

        Forma.txtCodigo.Text = "97"
        Salir(Forma.txtCodigo)
        Assert.True(Forma.chkAbono.Checked AndAlso Forma.chkMontoNetoProd.Checked)
        Assert.Equal({"¿Seguro que desea eliminar CAD?"}, Mensajes(Sub() Forma.Eliminar.PerformClick(), "Yes"))
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM MAESTRO_CAD WHERE MCAD_CODIGO = 97"))
        Forma.Dispose()
    End Sub

    <Fact>
    Public Sub BancosYCadRechazanDatosIncompletos()
        Dim Bancos As AlmeRio.MantBancos = Abrir("MantBancos")
        Bancos.txtCodigo.Text = "0"
        ' A code of 0 is refused as soon as the box is left.
        Assert.Equal({"Favor, reingrese codigo."}, Salir(Bancos.txtCodigo))
        Bancos.txtCodigo.Text = "98"
        Salir(Bancos.txtCodigo)
        ' Both missing fields come in one message. Each line ends in CRLF, including the last one.
        Assert.Equal({"- Debe ingresar descripción" & vbCrLf & "- Debe ingresar abreviación" & vbCrLf}, Mensajes(Sub() Bancos.Grabar.PerformClick()))
        Bancos.Dispose()

        Dim Cad As AlmeRio.MantCad = Abrir("MantCad")
        Cad.txtCodigo.Text = "98"
        Salir(Cad.txtCodigo)
        Cad.txtDescripcion.Text = "Sin valor"
        Cad.txtAbreviacion.Text = "SIN"
        ' Each click stops at the first rule that fails, so the three messages come one at a time.
        ' The first says a fixed value is needed. After chkLitrosProd it asks for a percentage.
        ' After Abono is unchecked, no CAD type is chosen.
        Assert.Equal({"Debe ingresar valor."}, Mensajes(Sub() Cad.Grabar.PerformClick()))
        Cad.chkLitrosProd.Checked = True
        Assert.Equal({"Debe ingresar Porcentaje."}, Mensajes(Sub() Cad.Grabar.PerformClick()))
        Cad.chkAbono.Checked = False
        Assert.Equal({"Debe Seleccionar el tipo de CAD."}, Mensajes(Sub() Cad.Grabar.PerformClick()))
        ' One query adds both counts, so a single 0 proves that neither code 098 nor 98 was saved.
        Assert.Equal("0", Valor("SELECT (SELECT COUNT(*) FROM BANCOS WHERE BANC_CODIGO = '098') + (SELECT COUNT(*) FROM MAESTRO_CAD WHERE MCAD_CODIGO = 98)"))
        Cad.Dispose()
    End Sub

    Private Function Cuentas(ByVal Codigo As Integer) As String
        ' Accounts are listed as number/type/bank, in order of their ids. It gives Nothing when
        ' the producer has no account or no longer exists.
        Return Valor("SELECT GROUP_CONCAT(CONCAT(c.CTBA_NRO_CUENTA, '/', c.TPCB_ID, '/', c.BANC_ID) ORDER BY c.CTBA_ID) FROM CUENTAS_BANCARIAS c JOIN PRODUCTORES p ON p.PROD_ID = c.PROD_ID WHERE p.PROD_CODIGO = ?", Codigo)
    End Function

    Private Function Relacionados(ByVal Codigo As Integer) As String
        ' The codes of the producers related to the given one, in ascending order and
        ' comma-separated.
        Return Valor("SELECT GROUP_CONCAT(r.PROD_CODIGO ORDER BY r.PROD_CODIGO) FROM PRODUCTORES_RELACIONADOS x JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID JOIN PRODUCTORES r ON r.PROD_ID = x.PROD_ID_RELACIONADO WHERE p.PROD_CODIGO = ?", Codigo)
    End Function

    Private Function Plantas(ByVal Codigo As Integer) As String
        ' The codes of the plants the producer belongs to, in ascending order; Nothing when there
        ' are none.
        Return Valor("SELECT GROUP_CONCAT(pl.PLAT_CODIGO ORDER BY pl.PLAT_CODIGO) FROM PRODUCTORES_PLANTAS x JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID WHERE p.PROD_CODIGO = ?", Codigo)
    End Function

    <Fact>
    Public Sub ProductoresGrabaPlantasCuentasYAsociados()
        Dim Cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The form runs under es-CL. The culture the thread had before is put back in Finally,
        ' even when an assertion fails.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-CL")
        Try
            Dim Forma As AlmeRio.Productores = Abrir("Productores")
            For Each Campo As String In {"_clsCiudad", "_clsComuna", "_ClsBancos"}
                Cerrada(Forma, Campo)
            Next
            Forma.txtCodigo.Text = "110097"
            Assert.Empty(Salir(Forma.txtCodigo))
            Forma.txtRut.Text = "11111111-1"
            Assert.Empty(Salir(Forma.txtRut))
            ' Leaving the RUT box formats it with thousands dots. Only the number and the check
            ' digit are stored, as 11111111 and 1 in the assertion below.
            Assert.Equal("11.111.111-1", Forma.txtRut.Text)
            Forma.txtRazonSocial.Text = "Productor de Prueba"
            Forma.txtDireccion.Text = "Camino Viejo 1"
            Forma.txtFono.Text = "641234567"
            Forma.txtMail.Text = "prueba@correo.example"
            Forma.cboCiudad.SelectedIndex = Forma.cboCiudad.FindStringExact("Concepción")
            Forma.cboComuna.SelectedIndex = Forma.cboComuna.FindStringExact("Viña del Mar")
            ' Item 2 of the plant list is plant 103, the only code Plantas returns after the first
            ' save.
            Forma.chkLiboxPlantas.SetItemChecked(2, True)
            Forma.chkAComision.Checked = False
            ' What the grids hold once the user has typed a row (Mono's own grid editing: see the report).
            Forma.dgvBancarios.Rows.Add("987654", 2, 3)
            Forma.dgvProductores.Rows.Add()
            Assert.Empty(Editar(Forma.dgvProductores, 0, "CODIGO_RELACIONADO", "120002"))
            Forma.dgvProductores.Rows.Add()
            ' An associate entered by RUT is looked up, and its name fills PROD_RAZON_SOCIAL.
            ' After saving it is stored as producer 110004, the first code in Relacionados.
            Assert.Empty(Editar(Forma.dgvProductores, 1, "RUT_RELACIONADO", "15222333-1"))
            Assert.Equal("Pedro Munoz Barrientos", Forma.dgvProductores.Rows(1).Cells("PROD_RAZON_SOCIAL").Value)
            Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
            ' The 2 and 3 are the comuna and ciudad chosen by name above. The 0 comes from
            ' chkAComision being unchecked.
            Assert.Equal("11111111|1|Productor de Prueba|2|3|0|" & SelvaTec.grl_IdUsuario, Valor("SELECT CONCAT_WS('|', PROD_RUT, PROD_DV, PROD_RAZON_SOCIAL, PROD_COMUNA, PROD_CIUDAD, PROD_APL_COMISION, USER_CUENTA_INGRESO) FROM PRODUCTORES WHERE PROD_CODIGO = 110097"))
            Assert.Equal("103", Plantas(110097))
            Assert.Equal("987654/2/3", Cuentas(110097))
            Assert.Equal("110004,120002", Relacionados(110097))

            ' Found through its search dialog; leaving the code box again (Mono keeps the focus
            ' there) looks the producer up once more.
            Assert.Empty(ConDialogo(Sub() Forma.Buscar.PerformClick(), Sub(d)
                                                                          CType(d, AlmeRio.BProductores).txtBuscar.Text = "de Prueba"
                                                                          CType(d, AlmeRio.BProductores).btnBuscar.PerformClick()
                                                                          Elegir(d, "110097")
                                                                      End Sub))
            Salir(Forma.txtCodigo)
            ' After a reload the RUT is shown without the dots that leaving the box added.
            Assert.Equal("11111111-1", Forma.txtRut.Text)
            Assert.Equal("Concepción", Forma.cboCiudad.Text)
            Assert.Equal("Viña del Mar", Forma.cboComuna.Text)
            Assert.True(Forma.chkLiboxPlantas.GetItemChecked(2))
            Assert.False(Forma.chkAComision.Checked)
            Assert.Equal("987654", Forma.dgvBancarios.Rows(0).Cells("CTBA_NRO_CUENTA").Value)
            Assert.Equal(3, Forma.dgvProductores.Rows.Count)

            Forma.txtRazonSocial.Text = "Productor de Prueba Dos"
            ' Item 0 is plant 101, so the plants become "101,103".
            Forma.chkLiboxPlantas.SetItemChecked(0, True)
            ' A third associate is added through its own search dialog, not through the grid.
            Assert.Empty(ConDialogo(Sub() Forma.cmdBuscarClteRem.PerformClick(), Sub(d) Elegir(d, "120001")))
            Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
            Assert.Equal("Productor de Prueba Dos|0", Valor("SELECT CONCAT_WS('|', PROD_RAZON_SOCIAL, PROD_APL_COMISION) FROM PRODUCTORES WHERE PROD_CODIGO = 110097"))
            Assert.Equal("101,103", Plantas(110097))
            ' Saving again leaves the single account as it was, with no second copy.
            Assert.Equal("987654/2/3", Cuentas(110097))
            Assert.Equal("110004,120001,120002", Relacionados(110097))

            Forma.txtCodigo.Text = "110097"
            Salir(Forma.txtCodigo)
            Assert.Equal({"¿Seguro que desea eliminar Productor?"}, Mensajes(Sub() Forma.Eliminar.PerformClick(), "Yes"))
            Assert.Equal("0", Valor("SELECT COUNT(*) FROM PRODUCTORES WHERE PROD_CODIGO = 110097"))
            Assert.Null(Cuentas(110097))
            Forma.Dispose()
        Finally
            Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

    <Fact>
    Public Sub ProductoresRechazanCodigoRutYAsociadosNoValidos()
        Dim Cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-CL")
        Try
            Dim Forma As AlmeRio.Productores = Abrir("Productores")
            Forma.txtCodigo.Text = "130001"
            ' Codes must begin with 11 or 12. A code beginning with 13 is refused, and the box is
            ' cleared.
            Assert.Equal({"Codigo no valido debe comenzar con 11 o 12."}, Salir(Forma.txtCodigo))
            Assert.Equal("", Forma.txtCodigo.Text)

            Forma.txtCodigo.Text = "120098"
            Salir(Forma.txtCodigo)
            ' For a code beginning with 12, the plant list and the bank grid are disabled and
            ' chkLiq is unchecked.
            Assert.False(Forma.chkLiboxPlantas.Enabled OrElse Forma.dgvBancarios.Enabled OrElse Forma.chkLiq.Checked)
            Forma.txtRut.Text = "12345678-0"
            ' The usual modulo-11 check digit for 12345678 is 5. Its digits from the right are
            ' weighted 2,3,4,5,6,7,2,3 for a sum of 138; 138 mod 11 is 6, and 11 - 6 = 5. So 0 is
            ' refused, while 12345678-5 is accepted further down.
            Assert.Equal({"El dígito verificador no corresponde.(12345678-0)"}, Salir(Forma.txtRut))
            ' Cancel clears the form before the next producer is typed.
            Mensajes(Sub() Forma.Cancelar.PerformClick())

            Forma.txtCodigo.Text = "110098"
            Salir(Forma.txtCodigo)
            Forma.txtRut.Text = "11111111-1"
            Salir(Forma.txtRut)
            Dim Asociados As DataGridView = Forma.dgvProductores
            ' Each case is a column, a value and the one message expected. The list covers the
            ' producer itself by code, a code that is refused, an unknown code, its own RUT, a RUT
            ' with the right check digit that is still refused, and an unknown RUT.
            For Each Caso As String() In {({"CODIGO_RELACIONADO", "110098", "- No se puede asociar a un mismo Clientes o Deudores Asociados."}),
                                           ({"CODIGO_RELACIONADO", "110001", "- No valido Clientes o Deudores Asociados."}),
                                           ({"CODIGO_RELACIONADO", "129999", "- No existe Clientes o Deudores Asociados."}),
                                           ({"RUT_RELACIONADO", "11111111-1", "- No se puede asociar a un mismo Clientes o Deudores Asociados."}),
                                           ({"RUT_RELACIONADO", "12345678-5", "- Codigo de Clientes o Deudores Asociados no Valido."}),
                                           ({"RUT_RELACIONADO", "22222222-2", "- No existe Clientes o Deudores Asociados."})}
                Asociados.Rows.Add()
                Assert.Equal({Caso(2)}, Editar(Asociados, 0, Caso(0), Caso(1)))
                ' After each refusal the grid is back to one row, so every case edits row 0 again.
                Assert.Equal(1, Asociados.Rows.Count)
            Next
            Forma.Dispose()
        Finally
            Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

    <Fact>
    Public Sub PlantasGrabaBuscaListaYElimina()
        ' strConexion is set before any call, since every call below reaches the database.
        Dim Planta As New clsLeche.Plantas With {.strConexion = Conexion()}
        With Planta.DTO
            .PLAT_CODIGO = 997 : .PLAT_RUT = 76111222 : .PLAT_DV = "3" : .PLAT_NOMBRE = "Planta de Prueba" : .PLAT_ABREVIACION = "PRUEBA"
            .PLAT_DIRECCIOM = "Calle 1" : .PLAT_COMUNA = 2 : .PLAT_CIUDAD = 3 : .PLAT_IND_COMISION = 1 : .PLAT_PORCENTAJE_COMISION = 2.5D
            .PLAT_VIGENCIA = 0 : .USER_CUENTA_INGRESO = "ADMIN" : .USER_CUENTA_ULTMOD = "ADMIN"
            ' A single contact is saved with the plant in CONTACTOS_PLANTA, keyed by the new
            ' plant's PLAT_ID.
            .Contactos = {New clsLeche.dtoPlantasReg With {.COPL_NOMBRE = "Ana Soto", .COPL_CARGO = "Jefa", .COPL_MAIL = "ana@planta.example", .COPL_TELEFONO = "1"}}
        End With
        Planta.Grabar()
        Assert.Equal("Ana Soto", Valor("SELECT c.COPL_NOMBRE FROM CONTACTOS_PLANTA c JOIN PLANTAS p ON p.PLAT_ID = c.PLAT_ID WHERE p.PLAT_CODIGO = 997"))

        Dim Otra As New clsLeche.Plantas With {.strConexion = Conexion()}
        Otra.DTO.PLAT_CODIGO = 997
        ' Only the code is set, and Buscar fills the rest of the DTO and sets Existe.
        Otra.Buscar()
        Assert.True(Otra.Existe)
        Assert.Equal({"Planta de Prueba", "Calle 1", "ADMIN"}, {Otra.DTO.PLAT_NOMBRE, Otra.DTO.PLAT_DIRECCIOM, Otra.DTO.USER_CUENTA_INGRESO})
        Assert.Equal(2.5D, Otra.DTO.PLAT_PORCENTAJE_COMISION)
        Otra.DTO.PLAT_NOMBRE = "Planta de Prueba Dos"
        Otra.Grabar()
        ' Saving the found plant again keeps exactly one contact, neither lost nor doubled.
        Assert.Equal("Planta de Prueba Dos|1", Valor("SELECT CONCAT_WS('|', p.PLAT_NOMBRE, COUNT(c.COPL_ID)) FROM PLANTAS p LEFT JOIN CONTACTOS_PLANTA c ON c.PLAT_ID = p.PLAT_ID WHERE p.PLAT_CODIGO = 997 GROUP BY p.PLAT_ID"))

        Otra.BuscarVigencia = "0"
        Otra.Orden = "C" : Otra.Forma = "D"
        Otra.BuscarMasivo()
        ' Vigencia "0" lists only plants that are not current; 997 was saved with vigencia 0.
        ' Order "C" with form "D" sorts by code descending, so 997 comes before 104. The codes are
        ' compared as decimals, whatever the column type.
        Assert.Equal({997D, 104D}, Otra.dsDataSet.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToDecimal(r("PLAT_CODIGO"))))
        Otra.Eliminar()
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM PLANTAS WHERE PLAT_CODIGO = 997"))

        Otra.DTO.PLAT_CODIGO = 101
        ' Plant 101 has data that depends on it, so the delete throws with this message instead of
        ' removing it.
        Assert.Equal("No se puede eliminar la planta: tiene productores, producción o facturas asociadas.", Assert.ThrowsAny(Of Exception)(Sub() Otra.Eliminar()).Message)
    End Sub

    <Fact>
    Public Sub TiposDeCuentaGrabaBuscaListaYElimina()
        Dim Tipo As New clsLeche.MantTpoCtaBco With {.strConexion = Conexion()}
        Tipo.DTO.TPCB_COPDIGO = 97 : Tipo.DTO.TPCB_DECRIPCION = "Cuenta de Prueba" : Tipo.DTO.TPCB_ABREVIACION = "PRUEBA" : Tipo.DTO.TPCB_VIGENCIA = 1
        Tipo.Grabar()
        Dim Otro As New clsLeche.MantTpoCtaBco With {.strConexion = Conexion()}
        Otro.DTO.TPCB_COPDIGO = 97
        Otro.Buscar()
        Assert.Equal({"Cuenta de Prueba", "PRUEBA"}, {Otro.DTO.TPCB_DECRIPCION, Otro.DTO.TPCB_ABREVIACION})
        Otro.DTO.TPCB_DECRIPCION = "Cuenta de Prueba Dos"
        Otro.Grabar()
        Otro.BuscarTXT = "de Prueba"
        Otro.BuscarMasivo()
        ' BuscarTXT filters on the description text. Single fails unless exactly one type matches.
        Assert.Equal("Cuenta de Prueba Dos", Otro.dsDataSet.Tables(0).Rows.Cast(Of DataRow)().Single()("TPCB_DECRIPCION"))
        Otro.Eliminar()
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM TIPO_CUENTA_BANCO WHERE TPCB_COPDIGO = 97"))

        Otro.DTO.TPCB_COPDIGO = 1
        ' Type 1 is used by producers' accounts, so it cannot be deleted.
        Assert.Equal("No se puede eliminar el tipo de cuenta: está en cuentas de productores.", Assert.ThrowsAny(Of Exception)(Sub() Otro.Eliminar()).Message)
    End Sub

    <Fact>
    Public Sub PeriodosGrabaCambiaCierraYElimina()
        ' A new object saves and closes with no lookup before.
        Dim Periodo As New clsLeche.ControlPeriodo With {.strConexion = Conexion()}
        ' COPE_ID 0 marks a new period. The date is given as dd/MM/yyyy text and read back as
        ' yyyy-MM-dd through DATE().
        Periodo.DTO.COPE_ID = 0 : Periodo.DTO.COPE_PERIODO = "2031-07" : Periodo.DTO.COPE_NROQUINCENA = 1 : Periodo.DTO.COPE_FECHA = "01/07/2031" : Periodo.DTO.COPE_ESTADO = 0
        Periodo.Grabar()
        ' Grabar writes the new id back into the DTO; the test keeps it as Folio.
        Dim Folio As Decimal = Periodo.DTO.COPE_ID
        Assert.Equal("2031-07|1|2031-07-01|0", Valor("SELECT CONCAT_WS('|', COPE_PERIODO, COPE_NROQUINCENA, DATE(COPE_FECHA), COPE_ESTADO) FROM CONTROL_PERIODOS WHERE COPE_ID = ?", Folio))

        ' Buscar takes a period, a fortnight and an id. This period has only fortnight 1, so the
        ' search for fortnight 2 finds nothing.
        Periodo.Buscar("2031-07", 2, 0)
        Assert.False(Periodo.Existe)
        ' An empty period with fortnight 0 makes the id alone select the row.
        Periodo.Buscar("", 0, CInt(Folio))
        Assert.Equal("2031-07", Periodo.DTO.COPE_PERIODO)
        Periodo.DTO.COPE_NROQUINCENA = 2
        Periodo.Grabar()
        ' A found period is updated in place and keeps its id.
        Assert.Equal(Folio, Periodo.DTO.COPE_ID)
        ' Cierre shares the same DTO object, so it closes the row just saved. The state becomes 1,
        ' with fortnight 2 kept.
        Dim Cierre As New clsLeche.ControlPeriodo With {.strConexion = Conexion(), .DTO = Periodo.DTO}
        Cierre.cerrar()
        Assert.Equal("2|1", Valor("SELECT CONCAT_WS('|', COPE_NROQUINCENA, COPE_ESTADO) FROM CONTROL_PERIODOS WHERE COPE_ID = ?", Folio))
        Periodo.Eliminar()
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM CONTROL_PERIODOS WHERE COPE_ID = ?", Folio))

        Periodo.Buscar("", 0, 1)
        ' Period 1 has data attached to it, so deleting it is refused.
        Assert.Equal("No se puede eliminar el período: tiene producción, facturas o liquidaciones.", Assert.ThrowsAny(Of Exception)(Sub() Periodo.Eliminar()).Message)
        Periodo.DTO.COPE_PERIODO = "2031-7"
        ' EndsWith allows for text in front of the message.
        Assert.EndsWith("El período debe tener el formato yyyy-MM.", Assert.ThrowsAny(Of Exception)(Sub() Periodo.Grabar()).Message)
    End Sub
End Class
