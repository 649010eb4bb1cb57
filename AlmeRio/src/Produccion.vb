' Windows form for one production period: it finds the period, shows its rows in two grids, and
' then saves or deletes them through a single clsLeche.Produccion object. The form load sets that
' object's connection string. Buscar must succeed before anything else, because it stores IDCoPe
' and enables the import, manual-edit, save and delete buttons. The import button fills dgvCarga
' from a spreadsheet, and the manual button edits dgvManual in a secondary dialog. Grabar and
' Eliminar pack both grids into one fresh DTO and call the business object, and then
' limpiar_campos returns the form to its search-only state.
Imports clsLeche

Public Class Produccion
    ''' <summary>
    ''' One business object is shared by the search, save and delete handlers; its DTO is replaced
    ''' before each save or delete.
    ''' </summary>
    Private _clsProduccion As New clsLeche.Produccion
    ''' <summary>
    ''' Holds the period id from the last successful Buscar, and Grabar and Eliminar copy it into
    ''' their new DTO. limpiar_campos does not reset it; instead the buttons that read it stay
    ''' disabled until the next successful search.
    ''' </summary>
    Private IDCoPe As Integer

    Private Sub Produccion_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()

            ConfiguraFRM(Me, False, False, False, False)
            bImprimir = "N"
            ConfiguraBotonera(Botonera)

            ' The connection string has to be on _clsProduccion before any Buscar, Grabar or
            ' Eliminar call reaches it.
            _clsProduccion.strConexion = str_Conexion

            limpiar_campos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form back in its search state: the three key fields are empty and editable, both
    ''' grids are empty, and the import, manual, save and delete buttons are off, so only a new
    ''' successful Buscar turns them on again.
    ''' </summary>
    Private Sub limpiar_campos()
        txtNroPeriodo.Text = ""
        txtPeriodo.Text = ""
        txtQuincena.Text = ""

        ' The DataSource is dropped first because a bound DataGridView does not allow Rows.Clear.
        dgvCarga.DataSource = Nothing
        dgvCarga.Rows.Clear()

        dgvManual.DataSource = Nothing
        dgvManual.Rows.Clear()

        txtNroPeriodo.Enabled = True
        txtPeriodo.Enabled = True
        txtQuincena.Enabled = True

        btnCarga.Enabled = False
        btnManual.Enabled = False

        Grabar.Enabled = False
        Eliminar.Enabled = False

    End Sub

    Private Sub btnCarga_Click(sender As System.Object, e As System.EventArgs) Handles btnCarga.Click
        Try
            Dim _open As New OpenFileDialog
            _open.Title = "Carga Produccion"
            _open.Filter = "Todos los archivos (*.*)|*.*"

            If _open.ShowDialog() = DialogResult.OK Then
                ' The extension is the text after the last dot, upper-cased with a dot in front,
                ' so "prod.xlsx" becomes ".XLSX". A name with no dot yields the whole path, which
                ' then takes the non-Excel-12 branch in CargarProduccion.
                CargarProduccion(_open.FileName, "." & UCase(_open.FileName.Split(".").Last()))
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Produccion_Leche sheet through OLE DB and binds the rows to dgvCarga, with columns
    ''' renamed to the names that Grabar and Eliminar read back (Planta, Coperado, APagar, IVA, Lts,
    ''' Neto, Precio, Total, Anticipo). Rows whose Quincena cell is empty are left out.
    ''' </summary>
    Private Sub CargarProduccion(FileName As String, _sExt As String)

        Try
            Dim ConexionStr As New OleDb.OleDbConnectionStringBuilder
            ConexionStr.DataSource = FileName

            ' .XLSX and .XLS files open with the ACE 12 provider as Excel 12.0; any other
            ' extension opens with Jet 4.0 as Excel 8.0. HDR=Yes makes the first sheet row the
            ' header, so the bracketed names in the query must match that header text.
            If _sExt = ".XLSX" Or _sExt = ".XLS" Then
                ConexionStr.Provider = "Microsoft.ACE.OLEDB.12.0"
                ConexionStr.Add("Extended Properties", "Excel 12.0;HDR=Yes;")
            Else
                ConexionStr.Provider = "Microsoft.Jet.OLEDB.4.0"
                ConexionStr.Add("Extended Properties", "Excel 8.0;HDR=Yes;")
            End If

            Using _conexion As New OleDb.OleDbConnection With {.ConnectionString = ConexionStr.ConnectionString}
                _conexion.Open() ' Abrir

                Dim _dt As New DataTable
                Dim _comand As OleDb.OleDbCommand = New OleDb.OleDbCommand With {.CommandText = "SELECT [Quincena]      as Quincena , " & _
                                                                                                "[Cod Planta]          as Planta , " & _
                                                                                                "[Cod Cooperado]       as Coperado , " & _
                                                                                                "[Nombre]              as Nombre , " & _
                                                                                                "[Rut]                 as Rut , " & _
                                                                                                "[Precio]              as Precio , " & _
                                                                                                "[Lts]                 as Lts , " & _
                                                                                                "[Neto]                as Neto , " & _
                                                                                                "[Iva]                 as IVA , " & _
                                                                                                "[Total]               as Total , " & _
                                                                                                "[Anticipo]            as Anticipo , " & _
                                                                                                "[Total A Pago]        as APagar " & _
                                                                                                "  FROM [Produccion_Leche$] " & _
                                                                                                "where not [Quincena] is null", .Connection = _conexion}

                ' limpiar el grid
                dgvCarga.DataSource = Nothing
                dgvCarga.Rows.Clear()

                ' asignar fuente de datos al grid
                _dt.Load(_comand.ExecuteReader)
                ' The reader is fully loaded into the DataTable while the connection is still
                ' open, so the grid keeps its data after the Using block closes the file.
                dgvCarga.DataSource = _dt

            End Using

        Catch ex As Exception
            ' Only the message is passed on, and btnCarga_Click's handler shows it.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub txtNroPeriodo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroPeriodo.KeyPress
        ' Digits, backspace (8) and Enter (13) pass through; any other key is replaced with
        ' Chr(0), so it never reaches the text box.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPeriodo_Click(sender As System.Object, e As System.EventArgs) Handles txtPeriodo.Click
        ' Removes the hyphen that validation inserts, so the user edits the plain yyyyMM digits
        ' again.
        txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
    End Sub

    Private Sub txtPeriodo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodo.KeyPress
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtQuincena_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuincena.KeyPress
        ' The fortnight field accepts only the digits 1 and 2, plus backspace and Enter.
        If InStr(1, "12" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPeriodo_Validated(sender As Object, e As System.EventArgs) Handles txtPeriodo.Validated

    End Sub

    ''' <summary>
    ''' Turns six digits into "yyyy-MM" and checks the result as a date. For example, "202403"
    ''' becomes "2024-03" and is kept, while "20243" fails the length test. A valid period clears
    ''' and locks the period number, because the two are alternative keys for Buscar. An empty field
    ''' unlocks the number again.
    ''' </summary>
    Private Sub txtPeriodo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPeriodo.Validating
        Try
            If txtPeriodo.Text <> "" Then
                txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
                If txtPeriodo.Text.Length <> 6 Then Throw New Exception("Formato incorrecto. (yyyyMM)")
                txtPeriodo.Text = txtPeriodo.Text.Substring(0, 4) & "-" & txtPeriodo.Text.Substring(4, 2)
                If Not IsDate(txtPeriodo.Text) Then Throw New Exception("Formato incorrecto. (yyyyMM)")

                txtNroPeriodo.Text = ""
                txtNroPeriodo.Enabled = False
            Else
                txtNroPeriodo.Enabled = True
            End If

        Catch ex As Exception
            ' Cancelling keeps the focus in the field until the value is corrected or erased.
            e.Cancel = True
            ' Removes the hyphen added above, so a failed "2024-13" is shown again as "202413" for
            ' correction.
            txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Entering a period number clears and locks the period and fortnight fields, and clearing the
    ''' number unlocks them; this mirrors the period field's own validation.
    ''' </summary>
    Private Sub txtNroPeriodo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNroPeriodo.Validating
        Try
            If txtNroPeriodo.Text <> "" Then
                txtPeriodo.Text = ""
                txtPeriodo.Enabled = False

                txtQuincena.Text = ""
                txtQuincena.Enabled = False
            Else
                txtPeriodo.Enabled = True

                txtQuincena.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles Cancelar.Click
        limpiar_campos()
    End Sub

    Private Sub Buscar_Click(sender As System.Object, e As System.EventArgs) Handles Buscar.Click
        Try
            ' Needs either a period number, or both a period and a fortnight. For example, an
            ' empty number with period "2024-03" and no fortnight is rejected here.
            If txtNroPeriodo.Text = "" And (txtPeriodo.Text = "" Or txtQuincena.Text = "") Then Throw New Exception("Debe ingresera el periodo y quincena o el nro de periodo.")

            ' Empty fortnight and number fields are passed as 0, and the period text is passed as
            ' shown, including the hyphen that validation added.
            _clsProduccion.Buscar(txtPeriodo.Text, IIf(txtQuincena.Text = "", 0, txtQuincena.Text), IIf(txtNroPeriodo.Text = "", 0, txtNroPeriodo.Text))
            If _clsProduccion.Existe Then
                ' Stores the found id for the later save or delete, then refills all three key
                ' fields from the result, so the form shows the full key whichever way the search
                ' was made.
                IDCoPe = Convert.ToInt32(_clsProduccion.DTO.COPE_ID)

                txtNroPeriodo.Text = _clsProduccion.DTO.COPE_ID
                ' By its use here, table 0 of the result holds the period header, and tables 1 and
                ' 2 feed the imported and manual grids.
                txtPeriodo.Text = _clsProduccion.dsDataSet.Tables(0).Rows(0).Item("COPE_PERIODO")
                txtQuincena.Text = _clsProduccion.dsDataSet.Tables(0).Rows(0).Item("COPE_NROQUINCENA")

                ' With column generation off, only the grid's predefined columns are shown, and
                ' Grabar reads its cells by those column names.
                dgvCarga.AutoGenerateColumns = False 'el grid no genera columnas
                dgvCarga.DataSource = _clsProduccion.dsDataSet.Tables(1)

                dgvManual.AutoGenerateColumns = False 'el grid no genera columnas
                dgvManual.DataSource = _clsProduccion.dsDataSet.Tables(2)

                btnCarga.Enabled = True
                btnManual.Enabled = True
                Grabar.Enabled = True

                ' The period key is locked while the period is loaded; Cancelar unlocks it through
                ' limpiar_campos.
                txtPeriodo.Enabled = False
                txtQuincena.Enabled = False

                ' Delete is offered only when at least one of the two grids has rows.
                If _clsProduccion.dsDataSet.Tables(1).Rows.Count > 0 Or _clsProduccion.dsDataSet.Tables(2).Rows.Count > 0 Then
                    Eliminar.Enabled = True
                Else
                    Eliminar.Enabled = False
                End If
            Else
                ' On a miss, the import and manual buttons are switched off, and the message is
                ' shown by the catch below.
                btnCarga.Enabled = False
                btnManual.Enabled = False

                Throw New Exception("Periodo solicitado no existe, ingresar un periodo valido.")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DTO with the stored period id and appends one record per grid row, imported
    ''' rows first and manual rows after. For example, 3 imported rows and 2 manual rows give a
    ''' five-record array: indices 0–2 have PRO_INGRESO 0 and indices 3–4 have PRO_INGRESO 1.
    ''' </summary>
    Private Sub Grabar_Click(sender As System.Object, e As System.EventArgs) Handles Grabar.Click
        Try
            _clsProduccion.DTO = New clsLeche.dtoProduccionLeche
            _clsProduccion.DTO.COPE_ID = IDCoPe

            ' Starts the array empty when the new DTO has none, so that the first Length read
            ' inside the loops works.
            If _clsProduccion.DTO.reg Is Nothing Then
                _clsProduccion.DTO.reg = New dtoProduccionLecheReg() {}
            End If

            ' carga los datos de la produccion
            For row As Integer = 0 To dgvCarga.Rows.Count - 1
                Dim index As Integer
                Dim sz As Integer

                ' Resize the master DTO array to make room for the new addition DTO
                sz = _clsProduccion.DTO.reg.Length + 1
                index = sz - 1
                Array.Resize(_clsProduccion.DTO.reg, sz)

                ' Create the new master DTO and assign its properties from
                ' the grid row
                _clsProduccion.DTO.reg(index) = New clsLeche.dtoProduccionLecheReg
                _clsProduccion.DTO.reg(index).PRO_ID = dgvCarga.Rows(row).Cells("ID").Value
                ' Only the plant and cooperative codes come from the grid; both id fields are sent
                ' as 0.
                _clsProduccion.DTO.reg(index).PLAT_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PLAT_COD = dgvCarga.Rows(row).Cells("Planta").Value
                _clsProduccion.DTO.reg(index).PRO_APAGAR = dgvCarga.Rows(row).Cells("APagar").Value
                _clsProduccion.DTO.reg(index).PRO_IVA = dgvCarga.Rows(row).Cells("IVA").Value
                _clsProduccion.DTO.reg(index).PRO_LITROS = dgvCarga.Rows(row).Cells("Lts").Value
                _clsProduccion.DTO.reg(index).PRO_NETO = dgvCarga.Rows(row).Cells("Neto").Value
                _clsProduccion.DTO.reg(index).PRO_PRECIO = dgvCarga.Rows(row).Cells("Precio").Value
                _clsProduccion.DTO.reg(index).PRO_TOTAL = dgvCarga.Rows(row).Cells("Total").Value
                _clsProduccion.DTO.reg(index).PROD_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PRO_ANTICIPO = dgvCarga.Rows(row).Cells("Anticipo").Value
                _clsProduccion.DTO.reg(index).PROD_COD = dgvCarga.Rows(row).Cells("Coperado").Value
                ' PRO_INGRESO is 0 for rows from the imported grid and 1 for rows from the manual
                ' grid, which is how the two sources are told apart in the one array.
                _clsProduccion.DTO.reg(index).PRO_INGRESO = CDec(0)
            Next

            ' carga los datos de manuales
            For row As Integer = 0 To dgvManual.Rows.Count - 1
                Dim index As Integer
                Dim sz As Integer

                ' Resize the master DTO array to make room for the new addition DTO
                sz = _clsProduccion.DTO.reg.Length + 1
                index = sz - 1
                Array.Resize(_clsProduccion.DTO.reg, sz)

                ' Create the new master DTO and assign its properties from
                ' the grid row
                _clsProduccion.DTO.reg(index) = New clsLeche.dtoProduccionLecheReg
                _clsProduccion.DTO.reg(index).PRO_ID = dgvManual.Rows(row).Cells("ManID").Value
                _clsProduccion.DTO.reg(index).PLAT_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PLAT_COD = dgvManual.Rows(row).Cells("ManPlanta").Value
                ' In manual rows, an amount cell whose text is empty is sent as 0; imported-grid
                ' values are copied as they stand.
                _clsProduccion.DTO.reg(index).PRO_APAGAR = IIf(dgvManual.Rows(row).Cells("ManAPagar").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManAPagar").Value)
                _clsProduccion.DTO.reg(index).PRO_IVA = IIf(dgvManual.Rows(row).Cells("ManIVA").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManIVA").Value)
                _clsProduccion.DTO.reg(index).PRO_LITROS = IIf(dgvManual.Rows(row).Cells("ManLts").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManLts").Value)
                _clsProduccion.DTO.reg(index).PRO_NETO = IIf(dgvManual.Rows(row).Cells("ManNeto").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManNeto").Value)
                _clsProduccion.DTO.reg(index).PRO_PRECIO = IIf(dgvManual.Rows(row).Cells("ManPrecio").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManPrecio").Value)
                _clsProduccion.DTO.reg(index).PRO_TOTAL = IIf(dgvManual.Rows(row).Cells("ManTotal").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManTotal").Value)
                _clsProduccion.DTO.reg(index).PROD_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PRO_ANTICIPO = IIf(dgvManual.Rows(row).Cells("ManAnticipo").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManAnticipo").Value)
                _clsProduccion.DTO.reg(index).PROD_COD = dgvManual.Rows(row).Cells("ManCoperado").Value
                _clsProduccion.DTO.reg(index).PRO_INGRESO = CDec(1)
            Next

            ' After a save, the form is reset, so the period must be searched again to see or
            ' change it.
            _clsProduccion.Grabar()
            limpiar_campos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnManual_Click(sender As System.Object, e As System.EventArgs) Handles btnManual.Click
        Try
            Dim _ProduMan As New AlmeRio.ProduccionManual
            ' The dialog receives the DataTable currently bound to the manual grid, and it is read
            ' back after the dialog closes.
            _ProduMan.dt = dgvManual.DataSource

            _ProduMan.ShowDialog()
            ' The grid is rebound only when the dialog leaves a table in dt; a Nothing result
            ' keeps the current binding.
            If Not IsNothing(_ProduMan.dt) Then
                ' The old binding is dropped before Rows.Clear, which a bound grid would refuse.
                dgvManual.DataSource = Nothing
                dgvManual.Rows.Clear()

                dgvManual.DataSource = _ProduMan.dt
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Packs the grids exactly as Grabar does, with the same id, row order and PRO_INGRESO marks,
    ''' so Eliminar receives the period id together with every row currently shown.
    ''' </summary>
    Private Sub Eliminar_Click(sender As System.Object, e As System.EventArgs) Handles Eliminar.Click
        Try
            _clsProduccion.DTO = New clsLeche.dtoProduccionLeche
            _clsProduccion.DTO.COPE_ID = IDCoPe

            If _clsProduccion.DTO.reg Is Nothing Then
                _clsProduccion.DTO.reg = New dtoProduccionLecheReg() {}
            End If

            ' carga los datos de la produccion
            For row As Integer = 0 To dgvCarga.Rows.Count - 1
                Dim index As Integer
                Dim sz As Integer

                ' Resize the master DTO array to make room for the new addition DTO
                sz = _clsProduccion.DTO.reg.Length + 1
                index = sz - 1
                Array.Resize(_clsProduccion.DTO.reg, sz)

                ' Create the new master DTO and assign its properties from
                ' the grid row
                _clsProduccion.DTO.reg(index) = New clsLeche.dtoProduccionLecheReg
                _clsProduccion.DTO.reg(index).PRO_ID = dgvCarga.Rows(row).Cells("ID").Value
                _clsProduccion.DTO.reg(index).PLAT_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PLAT_COD = dgvCarga.Rows(row).Cells("Planta").Value
                _clsProduccion.DTO.reg(index).PRO_APAGAR = dgvCarga.Rows(row).Cells("APagar").Value
                _clsProduccion.DTO.reg(index).PRO_IVA = dgvCarga.Rows(row).Cells("IVA").Value
                _clsProduccion.DTO.reg(index).PRO_LITROS = dgvCarga.Rows(row).Cells("Lts").Value
                _clsProduccion.DTO.reg(index).PRO_NETO = dgvCarga.Rows(row).Cells("Neto").Value
                _clsProduccion.DTO.reg(index).PRO_PRECIO = dgvCarga.Rows(row).Cells("Precio").Value
                _clsProduccion.DTO.reg(index).PRO_TOTAL = dgvCarga.Rows(row).Cells("Total").Value
                _clsProduccion.DTO.reg(index).PROD_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PRO_ANTICIPO = dgvCarga.Rows(row).Cells("Anticipo").Value
                _clsProduccion.DTO.reg(index).PROD_COD = dgvCarga.Rows(row).Cells("Coperado").Value
                _clsProduccion.DTO.reg(index).PRO_INGRESO = CDec(0)
            Next

            ' carga los datos de manuales
            For row As Integer = 0 To dgvManual.Rows.Count - 1
                Dim index As Integer
                Dim sz As Integer

                ' Resize the master DTO array to make room for the new addition DTO
                sz = _clsProduccion.DTO.reg.Length + 1
                index = sz - 1
                Array.Resize(_clsProduccion.DTO.reg, sz)

                ' Create the new master DTO and assign its properties from
                ' the grid row
                _clsProduccion.DTO.reg(index) = New clsLeche.dtoProduccionLecheReg
                _clsProduccion.DTO.reg(index).PRO_ID = dgvManual.Rows(row).Cells("ManID").Value
                _clsProduccion.DTO.reg(index).PLAT_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PLAT_COD = dgvManual.Rows(row).Cells("ManPlanta").Value
                _clsProduccion.DTO.reg(index).PRO_APAGAR = IIf(dgvManual.Rows(row).Cells("ManAPagar").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManAPagar").Value)
                _clsProduccion.DTO.reg(index).PRO_IVA = IIf(dgvManual.Rows(row).Cells("ManIVA").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManIVA").Value)
                _clsProduccion.DTO.reg(index).PRO_LITROS = IIf(dgvManual.Rows(row).Cells("ManLts").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManLts").Value)
                _clsProduccion.DTO.reg(index).PRO_NETO = IIf(dgvManual.Rows(row).Cells("ManNeto").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManNeto").Value)
                _clsProduccion.DTO.reg(index).PRO_PRECIO = IIf(dgvManual.Rows(row).Cells("ManPrecio").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManPrecio").Value)
                _clsProduccion.DTO.reg(index).PRO_TOTAL = IIf(dgvManual.Rows(row).Cells("ManTotal").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManTotal").Value)
                _clsProduccion.DTO.reg(index).PROD_ID = CDec(0)
                _clsProduccion.DTO.reg(index).PRO_ANTICIPO = IIf(dgvManual.Rows(row).Cells("ManAnticipo").Value.ToString = "", 0, dgvManual.Rows(row).Cells("ManAnticipo").Value)
                _clsProduccion.DTO.reg(index).PROD_COD = dgvManual.Rows(row).Cells("ManCoperado").Value
                _clsProduccion.DTO.reg(index).PRO_INGRESO = CDec(1)
            Next

            ' Delete is followed by the same reset as a save, which disables all action buttons
            ' until the next search.
            _clsProduccion.Eliminar()
            limpiar_campos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
