''' <summary>
''' Lists records from the search object in a grid and hands one back to the caller. On load it
''' clears the return value and runs an unfiltered search; the search button reruns it using the
''' text in txtBuscar. Double-clicking a row, or pressing Enter in the grid, takes the row's first
''' cell and stores it in strRetorno and in the "regRetorno" setting. The form then closes.
''' </summary>
Public Class BPais

    Private _clsPais As New clsAdmin.Paises

    ''' <summary>
    ''' Both g_Orden and g_forma are set to "A" on load and are passed to the search object as Orden
    ''' and Forma on every query.
    ''' </summary>
    Private g_Orden As String             'Indica campo de búsqueda y orden del registro
    Private g_forma As String
    Private Sub BPais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyCode 13 is Enter, which moves focus to the next control, or to the previous one with
        ' Shift held.
        If e.KeyCode = 13 Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub
    Private Sub BPais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _clsPais.strConexion = str_Conexion
        ConfiguraFRM(Me, True, False)

        g_Orden = "A"
        g_forma = "A"
        ' Both return channels are cleared, so closing without a choice leaves them empty.
        strRetorno = ""
        Call SaveSetting("SelvaTec", "GRALES", "regRetorno", "")

        txtBuscar.Text = ""
        Mostrar_Datos()

    End Sub
    Public Sub Mostrar_Datos()
        _clsPais.dsDataset.Clear()
        _clsPais.Orden = g_Orden
        _clsPais.Forma = g_forma
        _clsPais.BuscarTXT = txtBuscar.Text
        _clsPais.BuscarMasivo()

        If _clsPais.msgError = "" Then
            ' On an error or no match, the grid's DataSource is not reassigned.
            If _clsPais.Existe Then
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsPais.dsDataset.Tables(0)
                _clsPais.dsDataset.Dispose()
            End If
        End If


    End Sub
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Cursor = Cursors.WaitCursor
        Call Mostrar_Datos()
        Call grdBuscar.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        ' A double-click returns a value only when the current row is also selected.
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            Call SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Unlike a double-click, Enter returns the current row even if it is not selected.
        If e.KeyCode = 13 AndAlso grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            Call SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        End If
    End Sub

End Class
