Imports System.IO
Public Class Cuentas

    ''' <summary>
    ''' Holds the four tables read from Cuentas.xml. Load binds the grids to it, and Grabar updates
    ''' it and writes it back to the same path.
    ''' </summary>
    Dim dsCuenta As New DataSet

    Private Sub Cuentas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Try
            Call Cargar_Variables()
            Call ConfiguraFRM(Me, True, False, False, False)
            bImprimir = "N"
            bEliminar = "N"
            bBuscar = "N"
            bGrabar = "S"
            Call ConfiguraBotonera(Botonera)
            ' If the file is missing or malformed, ReadXml throws and the Catch shows the message.
            ' Binding is skipped, so the grids stay empty.
            dsCuenta.ReadXml(CurDir() & "\Cuentas.xml")
            ' With automatic columns off, each grid shows only its designer-defined columns. The
            ' column names used below (DebeA, TipoA and so on) must exist in those designer
            ' columns.
            dgvCuentasCuotas.AutoGenerateColumns = False
            ' Grids are bound by table position, not by name, so the order of tables in the XML
            ' decides which grid shows which table.
            dgvCuentasCuotas.DataSource = dsCuenta.Tables(0)
            dgvVaucherCAD.AutoGenerateColumns = False
            dgvVaucherCAD.DataSource = dsCuenta.Tables(1)
            dgvVaucherLibroCompra.AutoGenerateColumns = False
            dgvVaucherLibroCompra.DataSource = dsCuenta.Tables(2)
            dgvVaucherLiquidacion.AutoGenerateColumns = False
            dgvVaucherLiquidacion.DataSource = dsCuenta.Tables(3)
            ' Sorting is turned off in every grid so grid row i always matches table row i. Grabar
            ' depends on this when it copies values back row by row.
            For i = 0 To dgvCuentasCuotas.Columns.Count - 1
                dgvCuentasCuotas.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            For i = 0 To dgvVaucherCAD.Columns.Count - 1
                dgvVaucherCAD.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            For i = 0 To dgvVaucherLibroCompra.Columns.Count - 1
                dgvVaucherLibroCompra.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            For i = 0 To dgvVaucherLiquidacion.Columns.Count - 1
                dgvVaucherLiquidacion.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            If File.Exists(CurDir() & "\Cuentas.xml") Then
                Dim objStreamReader As StreamReader
                objStreamReader = New StreamReader(CurDir() & "\Cuentas.xml")
                Dim fichero As String
                fichero = objStreamReader.ReadToEnd
                objStreamReader.Close()
                objStreamReader.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Allows the DebeA cell to be edited only when TipoA is "D" or "A", and HaberA only when TipoA
    ''' is "H" or "A". Any other TipoA value makes the cell read-only and cancels the edit. For
    ''' example, a row with TipoA = "H" can change HaberA but not DebeA.
    ''' </summary>
    Private Sub dgvCuentasCuotas_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvCuentasCuotas.CellBeginEdit
        Try
            If dgvCuentasCuotas.Columns(e.ColumnIndex).Name = "DebeA" Then
                If (dgvCuentasCuotas.Rows(e.RowIndex).Cells("TipoA").Value = "D" Or dgvCuentasCuotas.Rows(e.RowIndex).Cells("TipoA").Value = "A") Then
                    dgvCuentasCuotas.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvCuentasCuotas.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    ' Cancelling stops the edit that has already begun. Setting ReadOnly also
                    ' keeps the cell locked for later attempts.
                    e.Cancel = True
                End If
            End If
            If dgvCuentasCuotas.Columns(e.ColumnIndex).Name = "HaberA" Then
                If (dgvCuentasCuotas.Rows(e.RowIndex).Cells("TipoA").Value = "H" Or dgvCuentasCuotas.Rows(e.RowIndex).Cells("TipoA").Value = "A") Then
                    dgvCuentasCuotas.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvCuentasCuotas.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the Cuotas grid, applied to the CAD grid's DebeB and HaberB cells, driven by
    ''' TipoB.
    ''' </summary>
    Private Sub dgvVaucherCAD_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvVaucherCAD.CellBeginEdit
        Try
            If dgvVaucherCAD.Columns(e.ColumnIndex).Name = "DebeB" Then
                If (dgvVaucherCAD.Rows(e.RowIndex).Cells("TipoB").Value = "D" Or dgvVaucherCAD.Rows(e.RowIndex).Cells("TipoB").Value = "A") Then
                    dgvVaucherCAD.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherCAD.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
            If dgvVaucherCAD.Columns(e.ColumnIndex).Name = "HaberB" Then
                If (dgvVaucherCAD.Rows(e.RowIndex).Cells("TipoB").Value = "H" Or dgvVaucherCAD.Rows(e.RowIndex).Cells("TipoB").Value = "A") Then
                    dgvVaucherCAD.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherCAD.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule applied to the LibroCompra grid's DebeC and HaberC cells, driven by TipoC.
    ''' </summary>
    Private Sub dgvVaucherLibroCompra_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvVaucherLibroCompra.CellBeginEdit
        Try
            If dgvVaucherLibroCompra.Columns(e.ColumnIndex).Name = "DebeC" Then
                If (dgvVaucherLibroCompra.Rows(e.RowIndex).Cells("TipoC").Value = "D" Or dgvVaucherLibroCompra.Rows(e.RowIndex).Cells("TipoC").Value = "A") Then
                    dgvVaucherLibroCompra.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherLibroCompra.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
            If dgvVaucherLibroCompra.Columns(e.ColumnIndex).Name = "HaberC" Then
                If (dgvVaucherLibroCompra.Rows(e.RowIndex).Cells("TipoC").Value = "H" Or dgvVaucherLibroCompra.Rows(e.RowIndex).Cells("TipoC").Value = "A") Then
                    dgvVaucherLibroCompra.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherLibroCompra.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule applied to the Liquidacion grid's DebeD and HaberD cells, driven by TipoD.
    ''' </summary>
    Private Sub dgvVaucherLiquidacion_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvVaucherLiquidacion.CellBeginEdit
        Try
            If dgvVaucherLiquidacion.Columns(e.ColumnIndex).Name = "DebeD" Then
                If (dgvVaucherLiquidacion.Rows(e.RowIndex).Cells("TipoD").Value = "D" Or dgvVaucherLiquidacion.Rows(e.RowIndex).Cells("TipoD").Value = "A") Then
                    dgvVaucherLiquidacion.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherLiquidacion.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
            If dgvVaucherLiquidacion.Columns(e.ColumnIndex).Name = "HaberD" Then
                If (dgvVaucherLiquidacion.Rows(e.RowIndex).Cells("TipoD").Value = "H" Or dgvVaucherLiquidacion.Rows(e.RowIndex).Cells("TipoD").Value = "A") Then
                    dgvVaucherLiquidacion.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                Else
                    dgvVaucherLiquidacion.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each grid's Debe and Haber cells, converted to text, into the matching table row,
    ''' then saves the whole DataSet and closes the form.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Dim i As Integer
        Try
            ' Rows are matched by index i. This relies on each grid showing its table's rows in
            ' their original order, which is why sorting is disabled in Load.
            For i = 0 To dgvCuentasCuotas.RowCount - 1
                ' If a cell's Value is Nothing, ToString throws. The Catch then shows the message
                ' before WriteXml runs, so the file is not changed and the form stays open.
                dsCuenta.Tables("Cuotas").Rows(i).Item("Debe") = dgvCuentasCuotas.Rows(i).Cells("DebeA").Value.ToString
                dsCuenta.Tables("Cuotas").Rows(i).Item("Haber") = dgvCuentasCuotas.Rows(i).Cells("HaberA").Value.ToString
            Next
            For i = 0 To dgvVaucherCAD.RowCount - 1
                dsCuenta.Tables("CAD").Rows(i).Item("Debe") = dgvVaucherCAD.Rows(i).Cells("DebeB").Value.ToString
                dsCuenta.Tables("CAD").Rows(i).Item("Haber") = dgvVaucherCAD.Rows(i).Cells("HaberB").Value.ToString
            Next
            For i = 0 To dgvVaucherLibroCompra.RowCount - 1
                dsCuenta.Tables("LibroCompra").Rows(i).Item("Debe") = dgvVaucherLibroCompra.Rows(i).Cells("DebeC").Value.ToString
                dsCuenta.Tables("LibroCompra").Rows(i).Item("Haber") = dgvVaucherLibroCompra.Rows(i).Cells("HaberC").Value.ToString
            Next
            For i = 0 To dgvVaucherLiquidacion.RowCount - 1
                dsCuenta.Tables("Liquidacion").Rows(i).Item("Debe") = dgvVaucherLiquidacion.Rows(i).Cells("DebeD").Value.ToString
                dsCuenta.Tables("Liquidacion").Rows(i).Item("Haber") = dgvVaucherLiquidacion.Rows(i).Cells("HaberD").Value.ToString
            Next
            ' WriteXml runs only after all four loops succeed. It writes back to the same file
            ' that Load read.
            dsCuenta.WriteXml(CurDir() & "\Cuentas.xml")
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only for the Cuotas grid, mirrors the two account cells. Whichever of DebeA or HaberA was
    ''' just edited is copied into the other. For example, entering 4011 in HaberA also sets DebeA
    ''' to 4011.
    ''' </summary>
    Private Sub dgvCuentasCuotas_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCuentasCuotas.CellEndEdit
        Try
            If dgvCuentasCuotas.Columns(e.ColumnIndex).Name = "HaberA" Then
                dgvCuentasCuotas.Rows(e.RowIndex).Cells("DebeA").Value = dgvCuentasCuotas.Rows(e.RowIndex).Cells("HaberA").Value
            End If
            If dgvCuentasCuotas.Columns(e.ColumnIndex).Name = "DebeA" Then
                dgvCuentasCuotas.Rows(e.RowIndex).Cells("HaberA").Value = dgvCuentasCuotas.Rows(e.RowIndex).Cells("DebeA").Value
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
