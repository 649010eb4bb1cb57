' Lets the user look up a commune by region, province and text, then return the chosen row to the
' caller. Choosing a region refills the province list. Each search sends the combo codes and text
' to the commune query and shows the rows in the grid. Double-click or Enter on a row joins cells
' 4, 5 and 2 with "|", stores the result in the shared strRetorno and the "regRetorno" setting,
' then closes the form. Load clears both first, so closing without a choice leaves them empty.
Imports clsAdmin

Public Class BComuna
    Dim g_Orden As String
    Dim g_forma As String

    Private _clsProvincias As New clsAdmin.Provincias
    Private _clsRegiones As New clsAdmin.Regiones
    Private _clsComunas As New clsAdmin.Comunas

    Private Sub BComuna_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter acts like Tab: it moves focus forward, or backward with Shift, and does not reach
        ' the focused control.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub BComuna_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Each of the three query objects needs the connection string before its first call, so
        ' this must stay ahead of the fills and the search.
        _clsProvincias.strConexion = str_Conexion
        _clsRegiones.strConexion = str_Conexion
        _clsComunas.strConexion = str_Conexion

        _clsRegiones.Llenar_cboRegionWinForms(cboRegion)

        ' Clearing the region selection can raise cboRegion_SelectedIndexChanged, which refills
        ' provinces using code 0.
        cboRegion.SelectedIndex = -1

        Call ConfiguraFRM(Me, True, False)
        Me.g_Orden = "A"
        Me.g_forma = "A"
        strRetorno = ""
        SaveSetting("SelvaTec", "GRALES", "regRetorno", "")

        cboRegion.SelectedIndex = -1
        cboProvincia.SelectedIndex = -1
        txtDescripcion.Text = ""

        Call Mostrar_Datos()
        cboRegion.Focus()
    End Sub
    Sub Mostrar_Datos()
        ' Clears earlier results so rows from the last search are not mixed with the new ones.
        _clsComunas.dsDataSet.Clear()
        _clsComunas.Orden = Me.g_Orden
        _clsComunas.Forma = Me.g_forma

        ' An unselected combo sends 0 in place of a code.
        _clsComunas.IDRegion = IIf(Me.cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(Me.cboRegion))
        _clsComunas.IDProvincia = IIf(Me.cboProvincia.SelectedIndex = -1, 0, Rescata_Codigo_Combo(Me.cboProvincia))
        _clsComunas.BuscarTXT = Me.txtDescripcion.Text

        _clsComunas.BuscarMasivo()

        ' The grid is rebound only when the query reports no error and found rows; otherwise it
        ' keeps its old rows.
        If _clsComunas.msgError = "" Then
            If _clsComunas.Existe = True Then
                Me.grdBuscar.AutoGenerateColumns = False
                Me.grdBuscar.DataSource = _clsComunas.dsDataSet.Tables(0)
                _clsComunas.dsDataSet.Dispose()
            End If
        End If
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Me.Cursor = Cursors.WaitCursor
        Call Mostrar_Datos()
        Me.grdBuscar.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        ' Double-click returns a row only if the current row is also selected.
        If grdBuscar.SelectedRows.Count > 0 Then
            If Me.grdBuscar.CurrentRow.Selected = True Then
                ' Cells 4, 5 and 2 are joined in that order, giving "cell4|cell5|cell2".
                strRetorno = CStr(Me.grdBuscar.CurrentRow.Cells(4).Value) & "|" & CStr(Me.grdBuscar.CurrentRow.Cells(5).Value) & "|" & CStr(Me.grdBuscar.CurrentRow.Cells(2).Value)
                SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Unlike double-click, Enter returns the current row even when it is not selected.
        If e.KeyCode = Keys.Enter AndAlso Me.grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(Me.grdBuscar.CurrentRow.Cells(4).Value) & "|" & CStr(Me.grdBuscar.CurrentRow.Cells(5).Value) & "|" & CStr(Me.grdBuscar.CurrentRow.Cells(2).Value)
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        End If
    End Sub

    Private Sub cboRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRegion.SelectedIndexChanged
        ' Reloads provinces for the chosen region, or for code 0 when none is selected.
        _clsProvincias.Llenar_cboProvinciaWinForms(cboProvincia, IIf(Me.cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(Me.cboRegion)))
    End Sub

End Class
