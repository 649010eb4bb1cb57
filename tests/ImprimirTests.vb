''' <summary>Imprimir: the report in its viewer, with the logged-in company's header.</summary>
Public Class ImprimirTests
    ''' <summary>
    ''' Instalacion.Preparar builds the database only on the first call of the run, because it exits
    ''' once _lista is set, so every test class can call it from its constructor.
    ''' </summary>
    Public Sub New()
        Instalacion.Preparar()
    End Sub

    Private Function Visor() As String
        ' The viewer that the click just opened is the last open form with this type name. Last
        ' throws if no viewer opened, which fails the test.
        Dim Vista As Form = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.GetType().Name = "VisorReporte")
        ' Reads the text of the first child inside crvReportes, which holds the report name, the
        ' header fields and the selection formula that the asserts below look for.
        Dim Texto As String = Vista.Controls.Find("crvReportes", True)(0).Controls(0).Text
        ' Disposing the viewer here means a later call to Visor cannot pick up this report by
        ' mistake.
        Vista.Dispose()
        Return Texto
    End Function

    <Fact>
    Public Sub ImprimirSelvaTecMuestraEncabezado()
        Dim Forma As Form = Abrir("MantPais")
        Assert.Empty(Mensajes(Sub() CType(Forma, SelvaTec.MantPais).Imprimir.PerformClick()))
        Dim Texto As String = Visor()
        Assert.Contains("Informe: infPais", Texto)
        Assert.Contains("Razon_Social = Lecheria del Sur SpA", Texto)
        Assert.Contains("Direccion = Los Aromos 123", Texto)
        Assert.Contains("Giro = Lecheria", Texto)
        Forma.Dispose()
    End Sub

    <Fact>
    Public Sub ImprimirAlmeRioMuestraFormula()
        Dim Forma As Form = Abrir("infLibCompra")
        ' The Imprimir button sits in a ToolStrip nested one level below the form, so the search
        ' walks the form's controls, then their ToolStrips, then their items.
        Dim Boton As ToolStripItem = Forma.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of ToolStrip)()).SelectMany(Function(t) t.Items.OfType(Of ToolStripItem)()).First(Function(i) i.Name = "Imprimir")
        Mensajes(Sub() Boton.PerformClick())
        Dim Texto As String = Visor()
        Assert.Contains("Informe: LibroCompras", Texto)
        Assert.Contains("Razon_Social = Lecheria del Sur SpA", Texto)
        ' Only the start of the period value ('2026-') is asserted, not the full period.
        Assert.Contains("Fórmula de selección: {CONTROL_PERIODOS.COPE_PERIODO}='2026-", Texto)
        Forma.Dispose()
    End Sub
End Class
