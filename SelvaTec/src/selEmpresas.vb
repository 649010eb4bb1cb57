''' <summary>
''' Gathers options for a company report, turns them into a record-selection formula, a sort field
''' and section visibility on an infEmpresas report, and shows it in a VisorReporte window under the
''' parent MDI form. Limpiar_Campos sets the defaults at load and on cancel. The summary/detail
''' options enable or disable the branch and system checkboxes, and clearing both checkboxes drops
''' the form back to summary. Imprimir reads every control only when it is clicked.
''' </summary>
Public Class selEmpresas

    Private Sub selEmpresas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key code 13 is Enter, which moves focus like Tab, or backwards when Shift is held.
        If e.KeyCode = 13 Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub selEmpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfiguraFRM(Me, False, True)
        ConfiguraBotonera(Me.Botonera)
        Me.Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' Defaults are summary mode with both detail checkboxes cleared and disabled, alphabetical
    ''' order, current companies only, an empty range and focus on the summary option.
    ''' </summary>
    Public Sub Limpiar_Campos()
        Me.optResumen.Checked = True
        Me.chkSucursal.Checked = False
        Me.chkSistema.Checked = False
        Me.chkSucursal.Enabled = False
        Me.chkSistema.Enabled = False
        Me.chkAlfabetico.Checked = True
        Me.chkCodigo.Checked = False
        Me.optVigentes.Checked = True
        Me.txtDesde.Text = ""
        Me.txtHasta.Text = ""
        Me.optResumen.Focus()
    End Sub

    ''' <summary>
    ''' Unchecking does not check the other box, so both can end up unchecked, and Imprimir then
    ''' sorts by code through its Else branch.
    ''' </summary>
    Private Sub chkAlfabetico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlfabetico.Click
        If Me.chkAlfabetico.Checked Then
            Me.chkCodigo.Checked = False
        End If
    End Sub

    Private Sub chkCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCodigo.Click
        If Me.chkCodigo.Checked Then
            Me.chkAlfabetico.Checked = False
        End If
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Me.Limpiar_Campos()
    End Sub

    Private Sub optResumen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optResumen.Click
        Me.chkSucursal.Checked = False
        Me.chkSistema.Checked = False
        Me.chkSucursal.Enabled = False
        Me.chkSistema.Enabled = False
    End Sub

    ''' <summary>
    ''' Detail mode starts with both detail sections turned on.
    ''' </summary>
    Private Sub optDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDetalle.Click
        Me.chkSucursal.Enabled = True
        Me.chkSistema.Enabled = True
        Me.chkSucursal.Checked = True
        Me.chkSistema.Checked = True
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Dim ofInformes As VisorReporte
        Dim onInformeE As infEmpresas
        Dim sSql As String = ""

        Me.Cursor = Cursors.WaitCursor

        Try
            onInformeE = New infEmpresas
            Cargar_Informes(onInformeE)

            'La Vigencia siempre debe estar seleccionada 

            If Me.optVigentes.Checked = True Then
                ' Every clause ends in " AND " so clauses can be appended freely, and the trailing
                ' one is cut off before use.
                sSql = "{EMPRESA.EMPR_VIGENCIA}=" & Chr(34) & "V" & Chr(34) & " AND "
            End If

            'Seleccion 
            If Me.txtDesde.Text <> "" Or Me.txtHasta.Text <> "" Then
                ' Quotes are doubled so a typed quote cannot end the formula's string literal. An
                ' empty Desde gives >="", which puts no lower limit on the text comparison.
                sSql = sSql & "{EMPRESA.EMPR_ID_EMPRESA}>=" & Chr(34) & Replace(Me.txtDesde.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34) & " AND "
                ' An empty Hasta is replaced by a long run of "z" as the upper bound, so a range
                ' such as "A" to "" becomes >="A" and <="zzz…".
                sSql = sSql & "{EMPRESA.EMPR_ID_EMPRESA}<=" & Chr(34) & IIf(Me.txtHasta.Text = "", "zzzzzzzzzzzzzzzzzzzzzzzzz", Replace(Me.txtHasta.Text, Chr(34), Chr(34) & Chr(34))) & Chr(34) & " AND "
            End If

            If sSql <> "" Then
                ' The last five characters are dropped, so the vigentes clause alone becomes
                ' {EMPRESA.EMPR_VIGENCIA}="V". With no clauses, the report's own formula is left
                ' unchanged.
                onInformeE.RecordSelectionFormula = Mid(sSql, 1, Len(sSql) - 5)
            End If

            '-Orden 
            If chkAlfabetico.Checked Then
                onInformeE.DataDefinition.SortFields(0).Field = onInformeE.Database.Tables(0).Fields("EMPR_RAZON_SOCIAL")
            Else
                onInformeE.DataDefinition.SortFields(0).Field = onInformeE.Database.Tables(0).Fields("EMPR_ID_EMPRESA")
            End If

            '-Detalle
            If chkSucursal.Checked Then
                ' The branch section is printed only when its checkbox is ticked; otherwise it is
                ' suppressed.
                onInformeE.ReportDefinition.Sections("DetEmpSucursal").SectionFormat.EnableSuppress = False
            Else
                onInformeE.ReportDefinition.Sections("DetEmpSucursal").SectionFormat.EnableSuppress = True
            End If

            If chkSistema.Checked Then
                onInformeE.ReportDefinition.Sections("DetEmpSistemas").SectionFormat.EnableSuppress = False
            Else
                onInformeE.ReportDefinition.Sections("DetEmpSistemas").SectionFormat.EnableSuppress = True
            End If

            ofInformes = New VisorReporte
            ofInformes.crvReportes.ReportSource = onInformeE
            ofInformes.Text = "Reporte de Empresas"

            ofInformes.MdiParent = Me.ParentForm
            ofInformes.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The exception is caught above, so the cursor is restored after both success and failure.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub optDetalle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDetalle.CheckedChanged

    End Sub

    Private Sub chkSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSistema.Click
        ' Setting optResumen.Checked in code does not raise its Click handler, so both checkboxes
        ' are disabled here directly.
        If Me.chkSucursal.Checked = False And Me.chkSistema.Checked = False Then
            Me.optResumen.Checked = True
            Me.chkSistema.Enabled = False
            Me.chkSucursal.Enabled = False
        End If
    End Sub

    Private Sub chkSucursal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSucursal.Click
        If Me.chkSucursal.Checked = False And Me.chkSistema.Checked = False Then
            Me.optResumen.Checked = True
            Me.chkSistema.Enabled = False
            Me.chkSucursal.Enabled = False
        End If
    End Sub
End Class
