''' <summary>
''' Lets the user review and edit per-cooperado production lines for a plant, working on a table the
''' caller places in the public dt before the form loads. On load that table is bound to the main
''' grid. The user enters a plant code and a cooperado code, each checked when leaving its box, and
''' Buscar copies that pair's lines into the entry grid, where cell edits recompute the totals.
''' Agregar replaces the pair's lines in the bound table with the entry rows. Confirmar copies
''' whatever is left in the main grid into a fresh dt and closes, so the caller reads the result
''' from dt. The two codes and the cached name and RUT are state shared by validation, cell editing
''' and Agregar.
''' </summary>
Public Class ProduccionManual

    Private newRowNeeded As Boolean
    Public dt As New DataTable 'tabla set hacia el Acopio o hacia produccion(copia de acopio ya cargado)
    ''' <summary>
    ''' The three lookup objects get their connection string in Load, and the Validating handlers
    ''' depend on it.
    ''' </summary>
    Private _clsPlanta As New clsLeche.Plantas
    Private _clsCoperado As New clsLeche.Productores
    Private _clsProduccion As New clsLeche.Produccion

    ''' <summary>
    ''' Cached by txtCooperado_Validating, with the RUT stored as RUT and check digit joined by a
    ''' dash (RUT 123 and DV 4 give "123-4"). CellEndEdit stamps both values into every edited row.
    ''' </summary>
    Private rutCoperado As String = "", NombreCoperado As String = ""
    ''######################## CONTROL DE FORMULARIOS
    Private Sub ProduccionManual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Cargar_Variables()
            Call ConfiguraFRM(Me, True, False, False, False)

            ' Runs before binding because it sets the main grid's DataSource to Nothing and clears
            ' it. Calling it after binding would drop the caller's table.
            Call limpiar_campos()
            dgvManual.AutoGenerateColumns = False

            _clsPlanta.strConexion = str_Conexion
            _clsCoperado.strConexion = str_Conexion
            _clsProduccion.strConexion = str_Conexion

            ' The grid keeps this reference, and Agregar later adds rows to it through
            ' dgvManual.DataSource.
            dgvManual.DataSource = dt
            ' From here on dt is Nothing until Confirmar builds a new table, so a caller that
            ' closes the form through Cancelar finds dt set to Nothing.
            dt = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub limpiar_campos()
        txtCooperado.Text = ""
        txtPlanta.Text = ""

        dgvManual.DataSource = Nothing
        ' Rows can only be cleared once the grid is unbound, because a bound grid rejects
        ' Rows.Clear.
        dgvManual.Rows.Clear()
        dgvManualIngreso.DataSource = Nothing
        dgvManualIngreso.Rows.Clear()

        txtCooperado.Enabled = True
        txtPlanta.Enabled = True
        dgvManualIngreso.Enabled = False

    End Sub
    Private Sub btnCancelarIngreso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarIngreso.Click
        Call limpiarManual()
    End Sub
    ''' <summary>
    ''' Resets only the entry side: the main grid keeps its rows, and Buscar is re-enabled so
    ''' another pair can be loaded. Cancelar ingreso uses this to discard entry edits without
    ''' touching the bound table.
    ''' </summary>
    Private Sub limpiarManual()
        txtCooperado.Text = ""
        txtPlanta.Text = ""

        txtCooperado.Enabled = True
        txtPlanta.Enabled = True
        dgvManualIngreso.Enabled = False

        dgvManualIngreso.DataSource = Nothing
        dgvManualIngreso.Rows.Clear()

        btnBuscar.Enabled = True
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
    Private Sub btnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmar.Click
        Try
            ' Copies every row still shown in the main grid into a new table left in dt for the
            ' caller. Rows deleted by Agregar no longer show in the bound view, so they are not
            ' copied. On an exception the message is shown and the form stays open.
            dt = New DataTable
            crearTablaVacia()

            For i As Integer = 0 To dgvManual.Rows.Count - 1

                dt.Rows.Add(dgvManual.Rows(i).Cells("ManPlanta").Value, dgvManual.Rows(i).Cells("ManCoperado").Value, dgvManual.Rows(i).Cells("ManNombre").Value, dgvManual.Rows(i).Cells("ManRut").Value, dgvManual.Rows(i).Cells("ManPrecio").Value, dgvManual.Rows(i).Cells("ManLts").Value, dgvManual.Rows(i).Cells("ManNeto").Value, dgvManual.Rows(i).Cells("ManIVA").Value, dgvManual.Rows(i).Cells("ManTotal").Value, dgvManual.Rows(i).Cells("ManAnticipo").Value, dgvManual.Rows(i).Cells("ManAPagar").Value, dgvManual.Rows(i).Cells("ManID").Value)

            Next

            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''METODOS CONTROL DE LA INTERFAZ
    Private Sub crearTablaVacia()
        ' Columns added by name only are String columns, so values such as Total are stored as
        ' text. The column order must match the Rows.Add argument order in btnConfirmar_Click.
        dt.Columns.Add("Planta")
        dt.Columns.Add("Coperado")
        dt.Columns.Add("Nombre")
        dt.Columns.Add("Rut")
        dt.Columns.Add("Precio")
        dt.Columns.Add("Lts")
        dt.Columns.Add("Neto")
        dt.Columns.Add("IVA")
        dt.Columns.Add("Total")
        dt.Columns.Add("Anticipo")
        dt.Columns.Add("APagar")
        dt.Columns.Add("ManID")
    End Sub
    ''CONTROL DE DATOS
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        ' Replaces the current pair's lines: first every main-grid row with the same cooperado and
        ' plant is deleted, then every entry row is added.
        Try
            ' i moves only past rows that are kept, because a deletion shifts the next row into
            ' the same position, while the loop still runs once per original row. With rows A
            ' (match) and B (no match), the first pass deletes A and B moves to position 0. The
            ' second pass checks B at 0 and sets i to 1.
            Dim i As Integer
            i = 0

            'Recorremos la grilla general para eliminar los registros ya existentes
            For index As Integer = 0 To dgvManual.Rows.Count - 1
                'Cuando encuentra un coperado en la planta
                'modificamos los datos en lugar de insertarlos
                If dgvManual.Rows(i).Cells("ManCoperado").Value = txtCooperado.Text And dgvManual.Rows(i).Cells("ManPlanta").Value = txtPlanta.Text Then
                    ' Deleting through the DataRowView takes the row out of the grid's default
                    ' view at once.
                    CType(dgvManual.Rows(i).DataBoundItem, DataRowView).Delete()
                Else
                    i = i + 1
                End If
            Next index

            'Se agregar los nuevos o modifica los existentes
            For j As Integer = 0 To dgvManualIngreso.Rows.Count - 2

                ' Count - 2 skips the empty new-row placeholder at the end of the entry grid. If
                ' only the placeholder is present, nothing is added. The late-bound Rows.Add needs
                ' dgvManual to be bound to the table handed in through dt, with columns in this
                ' order. A new line has no id yet and goes in as 0, which Grabar inserts.
                dgvManual.DataSource.Rows.Add(dgvManualIngreso.Rows(j).Cells("Planta").Value, dgvManualIngreso.Rows(j).Cells("Coperado").Value, dgvManualIngreso.Rows(j).Cells("Nombre").Value, dgvManualIngreso.Rows(j).Cells("Rut").Value, dgvManualIngreso.Rows(j).Cells("Precio").Value, dgvManualIngreso.Rows(j).Cells("Lts").Value, dgvManualIngreso.Rows(j).Cells("Neto").Value, dgvManualIngreso.Rows(j).Cells("IVA").Value, dgvManualIngreso.Rows(j).Cells("Total").Value, dgvManualIngreso.Rows(j).Cells("Anticipo").Value, dgvManualIngreso.Rows(j).Cells("APagar").Value, If(dgvManualIngreso.Rows(j).Cells("ID").Value, 0))

            Next j

            ' Reached only after both loops finish, so on an exception the entry grid keeps its
            ' rows and the codes stay locked.
            Call limpiarManual()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Needs both codes. Every main-grid line for that cooperado and plant is copied into the
    ''' unbound entry grid in its column order, and then the codes are locked. That keeps the edited
    ''' lines and the cached name and RUT tied to one pair until Agregar or Cancelar ingreso unlocks
    ''' them. With no match, the entry grid starts empty for new lines.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Try
            If txtCooperado.Text = "" Or txtPlanta.Text = "" Then Throw New Exception("Debe ingresar codigo Cooperado y codigo de Planta.")

            For i As Integer = 0 To dgvManual.Rows.Count - 1

                If dgvManual.Rows(i).Cells("ManCoperado").Value = txtCooperado.Text And dgvManual.Rows(i).Cells("ManPlanta").Value = txtPlanta.Text Then
                    dgvManualIngreso.Rows.Add(dgvManual.Rows(i).Cells("ManPlanta").Value, dgvManual.Rows(i).Cells("ManCoperado").Value, dgvManual.Rows(i).Cells("ManNombre").Value, dgvManual.Rows(i).Cells("ManRut").Value, dgvManual.Rows(i).Cells("ManPrecio").Value, dgvManual.Rows(i).Cells("ManLts").Value, dgvManual.Rows(i).Cells("ManNeto").Value, dgvManual.Rows(i).Cells("ManIVA").Value, dgvManual.Rows(i).Cells("ManTotal").Value, dgvManual.Rows(i).Cells("ManAnticipo").Value, dgvManual.Rows(i).Cells("ManAPagar").Value, dgvManual.Rows(i).Cells("ManID").Value)

                End If
            Next
            dgvManualIngreso.Enabled = True
            txtCooperado.Enabled = False
            txtPlanta.Enabled = False
            btnBuscar.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub dgvManualIngreso_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvManualIngreso.CellEndEdit
        'al editar planta o coperado, rut, nombre , neto o iva se hace un control de datos
        dgvManualIngreso.Rows(e.RowIndex).Cells("Planta").Value = txtPlanta.Text
        dgvManualIngreso.Rows(e.RowIndex).Cells("Coperado").Value = txtCooperado.Text
        dgvManualIngreso.Rows(e.RowIndex).Cells("Rut").Value = rutCoperado
        dgvManualIngreso.Rows(e.RowIndex).Cells("Nombre").Value = NombreCoperado


        ' Total is IVA plus Neto rounded to 2 places, with a non-numeric or empty operand first
        ' set to 0. Neto 1000 and IVA 190 give Total 1190. If Neto is "x", it becomes 0 and Total
        ' equals IVA.
        If dgvManualIngreso.Columns(e.ColumnIndex).Name = "Neto" Or dgvManualIngreso.Columns(e.ColumnIndex).Name = "IVA" Then
            If Not IsNumeric(dgvManualIngreso.Rows(e.RowIndex).Cells("Neto").Value) Then dgvManualIngreso.Rows(e.RowIndex).Cells("Neto").Value = 0
            If Not IsNumeric(dgvManualIngreso.Rows(e.RowIndex).Cells("IVA").Value) Then dgvManualIngreso.Rows(e.RowIndex).Cells("IVA").Value = 0

            If dgvManualIngreso.Rows(e.RowIndex).Cells("Neto").Value.ToString <> "" And dgvManualIngreso.Rows(e.RowIndex).Cells("IVA").Value.ToString <> "" Then
                dgvManualIngreso.Rows(e.RowIndex).Cells("Total").Value = Math.Round(Convert.ToDecimal(dgvManualIngreso.Rows(e.RowIndex).Cells("IVA").Value) + Convert.ToDecimal(dgvManualIngreso.Rows(e.RowIndex).Cells("Neto").Value), 2)
            End If
        End If

        ' APagar is Total minus Anticipo, with the same zeroing. Total 1190 and Anticipo 500 give
        ' APagar 690. Editing Neto or IVA updates Total, but APagar changes only when Total or
        ' Anticipo is edited.
        If dgvManualIngreso.Columns(e.ColumnIndex).Name = "Total" Or dgvManualIngreso.Columns(e.ColumnIndex).Name = "Anticipo" Then
            If Not IsNumeric(dgvManualIngreso.Rows(e.RowIndex).Cells("Total").Value) Then dgvManualIngreso.Rows(e.RowIndex).Cells("Total").Value = 0
            If Not IsNumeric(dgvManualIngreso.Rows(e.RowIndex).Cells("Anticipo").Value) Then dgvManualIngreso.Rows(e.RowIndex).Cells("Anticipo").Value = 0
            If dgvManualIngreso.Rows(e.RowIndex).Cells("Total").Value.ToString <> "" And dgvManualIngreso.Rows(e.RowIndex).Cells("Anticipo").Value.ToString <> "" Then
                dgvManualIngreso.Rows(e.RowIndex).Cells("APagar").Value = Math.Round(Convert.ToDecimal(dgvManualIngreso.Rows(e.RowIndex).Cells("Total").Value) - Convert.ToDecimal(dgvManualIngreso.Rows(e.RowIndex).Cells("Anticipo").Value), 2)
            End If

        End If
    End Sub
    Private Sub dgvManualIngreso_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvManualIngreso.RowsAdded


    End Sub
    Private Sub txtPlanta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPlanta.KeyPress
        'Solo numeros
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Empty text passes, so the box can be left blank. Otherwise the plant must exist and, if a
    ''' cooperado is already entered, be linked to it. On failure the message is shown and e.Cancel
    ''' keeps focus in the box.
    ''' </summary>
    Private Sub txtPlanta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPlanta.Validating
        Try
            If txtPlanta.Text <> "" Then
                _clsPlanta.DTO.PLAT_CODIGO = txtPlanta.Text
                _clsPlanta.Buscar()
                If _clsPlanta.Existe Then
                    If txtCooperado.Text = "" Then
                        Exit Sub
                    Else
                        _clsProduccion.ValidarCoopePlanta(txtPlanta.Text, txtCooperado.Text)
                        If _clsProduccion.ExistePlanta Then
                            Exit Sub
                        Else
                            Throw New Exception("Cooperado no esta asociado a la planta seleccionada.")
                        End If
                    End If

                Else
                    Throw New Exception("Codigo planta no existe ingresar un codigo valido.")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            e.Cancel = True

        End Try
    End Sub
    Private Sub txtCooperado_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCooperado.KeyPress
        'Solo numeros
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub
    ''' <summary>
    ''' Looks up the cooperado and, when a plant is entered, checks the link. The name and RUT are
    ''' cached for CellEndEdit only on success, so a failed link check leaves the previous cached
    ''' values in place. Empty text passes without a lookup.
    ''' </summary>
    Private Sub txtCooperado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCooperado.Validating
        Try
            If txtCooperado.Text <> "" Then

                _clsCoperado.DTO.PROD_CODIGO = txtCooperado.Text
                _clsCoperado.Buscar()
                If _clsCoperado.Existe Then
                    If txtPlanta.Text = "" Then
                        NombreCoperado = _clsCoperado.DTO.PROD_RAZON_SOCIAL
                        rutCoperado = _clsCoperado.DTO.PROD_RUT & "-" & _clsCoperado.DTO.PROD_DV
                    Else
                        _clsProduccion.ValidarCoopePlanta(txtPlanta.Text, txtCooperado.Text)
                        If _clsProduccion.ExistePlanta Then
                            NombreCoperado = _clsCoperado.DTO.PROD_RAZON_SOCIAL
                            rutCoperado = _clsCoperado.DTO.PROD_RUT & "-" & _clsCoperado.DTO.PROD_DV
                        Else
                            Throw New Exception("Cooperado no esta asociado a la planta seleccionada.")
                        End If
                    End If
                Else
                    NombreCoperado = ""
                    ' rutCoperado is a String, so this stores "0".
                    rutCoperado = 0
                    ' The Catch sets Cancel again, so the Throw mainly routes the message through
                    ' the shared MsgBox.
                    e.Cancel = True
                    Throw New Exception("Codigo cooperado invalido ingresar codigo valido.")
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub txtPlanta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlanta.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
