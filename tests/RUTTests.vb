Imports clsValviria

''' <summary>
''' Each test builds its own RUT object, so the only thing one assertion inherits from the previous
''' one is the value set on that same object.
''' </summary>
Public Class RUTTests
    <Fact>
    Public Sub CheckDigitFromModulus11()
        Dim r As New RUT
        r.RUT = 12345678
        ' The expected digits follow the modulus-11 rule: digits right to left are weighted 2 to 7
        ' cyclically. For 12345678 that is 8×2+7×3+6×4+5×5+4×6+3×7+2×2+1×3 = 138, and 138 mod 11 =
        ' 6, so 11−6 = 5.
        Assert.Equal("5", r.getDigito())
        r.RUT = 10000013
        ' 10000013 weighs to 12, leaving a remainder of 1; 11−1 = 10 is written as K.
        Assert.Equal("K", r.getDigito())
        r.RUT = 11111111
        ' With all digits 1, the weights 2+3+4+5+6+7+2+3 = 32 remain, 32 mod 11 = 10, so 11−10 =
        ' 1.
        Assert.Equal("1", r.getDigito())
    End Sub

    <Fact>
    Public Sub FormatsFromAnyInput()
        Dim r As New RUT
        ' Assigning one formatted form fills the number, the digit and the other forms.
        r.Rut_Con_Guion = "12.345.678-5"
        Assert.Equal("123456785", r.Rut_Sin_Formato)
        Assert.Equal("12345678-5", r.Rut_Con_Guion)
        Assert.Equal(12345678L, r.RUT)
        Assert.Equal("5", r.DV_Rut)
        ' A lower-case k is accepted and comes back upper-case.
        r.Rut_Sin_Formato = "10000013k"
        Assert.Equal("10000013-K", r.Rut_Con_Guion)
        'The dots of Rut_Con_Formato are the current culture's group separator: Chilean settings
        '(Mono runs in the invariant culture, with commas, when LANG names none).
        Dim Cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-CL")
        Try
            r.Rut_Sin_Formato = "123456785"
            Assert.Equal("12.345.678-5", r.Rut_Con_Formato)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

    <Fact>
    Public Sub WrongRutRaisesItsError()
        Dim r As New RUT
        ' The thrown message appends the input in parentheses, while RutException keeps the bare
        ' text.
        Dim ex = Assert.Throws(Of Exception)(Sub() r.RutValidar("12345678-6"))
        Assert.Equal("El dígito verificador no corresponde.(12345678-6)", ex.Message)
        Assert.Equal("El dígito verificador no corresponde.", r.RutException)
        Assert.Throws(Of Exception)(Sub() r.RutValidar("12A45678-5"))
        Assert.Equal("El RUT no está bien formado.", r.RutException)
        Assert.Throws(Of Exception)(Sub() r.RutValidar("1234567890-1"))
        Assert.Equal("La cantidad de dígitos del RUT no es valido.", r.RutException)
    End Sub

    <Fact>
    Public Sub ValidarRutReportsWithoutRaising()
        Dim r As New RUT
        Dim err As String = ""
        ' ValidarRut reports through the ByRef string and returns False instead of throwing.
        Assert.False(r.ValidarRut("12345678-X", err))
        Assert.Equal("El RUT no está bien formado (Digito).", err)
        err = ""
        Assert.True(r.ValidarRut("12.345.678-5", err))
        Assert.Equal("", err)
    End Sub
End Class
