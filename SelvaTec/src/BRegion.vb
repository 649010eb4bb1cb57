''' <summary>
''' Region search dialog. Mostrar_Datos clears _clsRegion's dataset, then sets Orden, Forma and
''' BuscarTXT and runs BuscarMasivo. It binds the first table only when msgError is empty and Existe
''' is true. The chosen region code is handed back twice: in strRetorno and in the regRetorno
''' registry setting under SelvaTec/GRALES. Load blanks both, so a dialog closed without a choice
''' returns nothing. Only column 0 is returned, with no "|" part.
''' </summary>
Public Class BRegion

    Private _clsRegion As New clsAdmin.Regiones

    Private g_Orden As String             'Indica campo de búsqueda y orden del registro
    Private g_forma As String
    ''' <summary>
    ''' Enter moves focus like Tab, and backwards when Shift is held.
    ''' </summary>
    Private Sub BRegion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = 13 Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub
    Private Sub BRegion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _clsRegion.strConexion = str_Conexion
        ConfiguraFRM(Me, True, False)

        ' Both fields are set to "A" here and nothing in this form changes them, so every search
        ' sends the same pair.
        g_Orden = "A"
        g_forma = "A"
        strRetorno = ""
        ' Blank the saved return value first, so closing the dialog without a choice leaves an
        ' empty string instead of an earlier pick.
        Call SaveSetting("SelvaTec", "GRALES", "regRetorno", "")

        txtBuscar.Text = ""
        Mostrar_Datos()

    End Sub
    Public Sub Mostrar_Datos()
        _clsRegion.dsDataSet.Clear()
        _clsRegion.Orden = g_Orden
        _clsRegion.Forma = g_forma
        _clsRegion.BuscarTXT = txtBuscar.Text
        _clsRegion.BuscarMasivo()

        ' A non-empty msgError skips binding without any message, and the grid keeps its old rows.
        If _clsRegion.msgError = "" Then
            If _clsRegion.Existe Then
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsRegion.dsDataSet.Tables(0)
                _clsRegion.dsDataSet.Dispose()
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
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected Then
            ' Column 0 is the code column (REGI_ID_REGION), which is the value handed back.
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            Call SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Enter takes the current row even when it is not selected, while the double-click needs
        ' both.
        If e.KeyCode = 13 AndAlso grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            Call SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        End If
    End Sub

End Class
